Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports System
Imports System.ComponentModel
Imports [Global]

Namespace FundRaisingInfo

	''' <summary>
	''' A single customer's funding-interest record, a row in the FND_CUSTOMER_FUNDING_INTEREST
	''' table. It is meant to be created through its collection.
	''' </summary>
	<Serializable(), _
	DescriptionAttribute("Fund Raising Customer Funding Interest")> _
	Public Class FundRaisingCustomerFundingInterest
		Inherits BusinessObject
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest

#Region "Constructors"

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterest" /> class.
		''' </summary>
		''' <remarks>
		''' Notice that this constructor is used internally by the business object system to create
		''' new instances of the object. Do not use this constructor to create new instances of objects
		''' in your code. Use the corresponding <see cref="FundRaisingCustomerFundingInterests" /> collection object
		''' to create new method or the factory method of the API (preferred method).
		''' </remarks>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterest" /> class
		''' and attaches it to the parent collection.
		''' </summary>
		''' <param name="Container">Parent collection object.</param>
		''' <remarks>
		''' Notice that this constructor is used internally by the business object system to create
		''' new instances of the object. Do not use this constructor to create new instances of objects
		''' in your code. Use the corresponding <see cref="FundRaisingCustomerFundingInterests" /> collection object
		''' to create new method or the factory method of the API (preferred method).
		''' </remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passing Nothing for the row gives a new, empty record attached to the container.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterest" /> class
		''' from a database row contained in a data reader.
		''' </summary>
		''' <param name="Container">Parent collection object.</param>
		''' <param name="Row">Data row being loaded.</param>
		''' <remarks>
		''' Notice that this constructor is used internally by the business object system to create
		''' new instances of the object during a fill operation. Do not use this constructor to create new instances of objects
		''' in your code. Use the corresponding <see cref="FundRaisingCustomerFundingInterests" /> collection object
		''' to create new method or the factory method of the API (preferred method).
		''' </remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterest" /> class
		''' from a business schema.
		''' </summary>
		''' <param name="Schema">Business schema.</param>
		''' <remarks>
		''' Notice that this constructor is used internally by the business object system to create
		''' new instances of the object during a fill operation. Do not use this constructor to create new instances of objects
		''' in your code. Use the corresponding <see cref="FundRaisingCustomerFundingInterests" /> collection object
		''' to create new method or the factory method of the API (preferred method).
		''' </remarks>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterest" />
		''' class with serialized data. This is used only internally by the system
		''' for object serialization.
		''' </summary>
		''' <param name="info">Serialization info.</param>
		''' <param name="context">Streaming context.</param>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		''' Returns type of the associated collection object.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' This links each item back to its collection type, whose schema describes the
				' item's columns.
				Return GetType(FundRaisingCustomerFundingInterests)
			End Get
		End Property

		''' <summary>
		''' Fund raising customer interest identification number.
		''' </summary>
		''' <value>This is the key property.</value>
		''' <returns>Value for FundRaisingCustomerInterestId</returns>
		Public Overridable Property FundRaisingCustomerInterestId() As Long Implements IFundRaisingCustomerFundingInterest.FundRaisingCustomerInterestId
			Get
				' If Getter returns Nothing, CType yields 0 here. The same applies to
				' SubCustomerId and ConcurrencyId, and dates become Date.MinValue.
				Return CType(Getter("FundRaisingCustomerInterestId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("FundRaisingCustomerInterestId", Value)
			End Set
		End Property

		''' <summary>
		''' Customer ID.
		''' </summary>
		''' <returns>Value for MasterCustomerId</returns>
		Public Overridable Property MasterCustomerId() As String Implements IFundRaisingCustomerFundingInterest.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Sub Customer Id.
		''' </summary>
		''' <returns>Value for SubCustomerId</returns>
		Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingCustomerFundingInterest.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' This property returns and sets the associated code object. You can use this property
		''' to get the assigned code object for any code property of the current business object.
		''' </summary>
		''' <value>ICode object representing the code for this object.</value>
		''' <returns>The associated code object representing the code list of valid funding interests.</returns>
		''' <remarks>
		''' This property represents a link to a code list of valid funding interests. Each code
		''' item is represented by an ICode object. ICode contains
		''' a Code and a Value, where Value represents the funding interest and
		''' Code represents the Code used to identify that funding interest in the database.
		''' </remarks>
		''' <seealso cref="CALNENIX.API.Core.ICode" />
		Public Overridable Property FundingInterestCode() As ICode Implements IFundRaisingCustomerFundingInterest.FundingInterestCode
			Get
				Return DirectCast(Getter("FundingInterestCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("FundingInterestCode", Value)
			End Set
		End Property

		''' <summary>
		''' This property returns and sets the associated code object value. You can use this property
		''' to get the assigned code object's string value for any code property of the current business object.
		''' </summary>
		''' <value>A string value representing the code value for this object.</value>
		''' <returns>The associated code object's string value representing the code value for this object.</returns>
		''' <remarks>
		''' When setting the value of this property the API will automatically
		''' create a new code object based on the value passed to this property. In order to successfully assign
		''' a code a valid code has to exist in the code table.
		''' </remarks>
		''' <seealso cref="CALNENIX.API.Core.ICode" />
		Public Property FundingInterestCodeString() As String
			Get
				' The extra True argument lets Getter's result be cast to String here; the plain
				' call is cast to ICode.
				Return CType(Getter("FundingInterestCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Requires FundingInterestCode to be set already, because the code list is reached
				' through it; if it is Nothing this line throws a NullReferenceException. The new
				' code object is assigned through the property, so it passes through Setter.
				FundingInterestCode = Me.FundingInterestCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Date when the record was added.
		''' </summary>
		''' <returns>Value for AddedOn</returns>
		Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingCustomerFundingInterest.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' User ID who added the record.
		''' </summary>
		''' <value>Maximum length: 20.</value>
		''' <returns>Value for AddedBy</returns>
		Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingCustomerFundingInterest.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		''' <summary>
		''' Date when the change was entered.
		''' </summary>
		''' <returns>Value for ChangedOn</returns>
		Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingCustomerFundingInterest.ChangedOn
			Get
				' ChangedOn is not required in the schema, so a record that was never changed can
				' read as Date.MinValue.
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' User ID who entered change.
		''' </summary>
		''' <value>Maximum length: 20.</value>
		''' <returns>Value for ChangedBy</returns>
		Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingCustomerFundingInterest.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		''' <summary>
		''' This column is used to control locking and multi-user environment database access.
		''' </summary>
		''' <returns>Value for ConcurrencyId</returns>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingCustomerFundingInterest.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' You can add comments using this property.
		''' </summary>
		''' <value>Maximum length: 255.</value>
		''' <returns>Value for Comments</returns>
		Public Overridable Property Comments() As String Implements IFundRaisingCustomerFundingInterest.Comments
			Get
				Return CType(Getter("Comments"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Comments", Value)
			End Set
		End Property

		''' <summary>
		''' This method returns property descriptors for all associated properties. You can use
		''' this method to customize list controller. Simply override this method to filter out some
		''' properties or change the normal sort order.
		''' </summary>
		''' <returns>Properties collection sorted in appropriate way.</returns>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Sorts(9) declares indexes 0 to 9, which is ten names. The bound must grow along with
			' the list whenever a property is added.
			Dim Sorts(9) As String
			Dim Atts(0) As Attribute

			'Set properties sort order
			Sorts(0) = "FundRaisingCustomerInterestId"
			Sorts(1) = "MasterCustomerId"
			Sorts(2) = "SubCustomerId"
			' The code property comes fourth here, so the display order differs from the order of
			' the schema columns.
			Sorts(3) = "FundingInterestCode"
			Sorts(4) = "AddedOn"
			Sorts(5) = "AddedBy"
			Sorts(6) = "ChangedOn"
			Sorts(7) = "ChangedBy"
			Sorts(8) = "ConcurrencyId"
			Sorts(9) = "Comments"

			'Set property attributes
			Atts(0) = New BindableAttribute(True)

			'Call property descriptor cache services
			Dim Props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest)), Atts)
			' Sort places the listed names first in array order. Any remaining properties follow
			' in alphabetical order.
			Return Props.Sort(Sorts)

		End Function

	End Class
End Namespace
