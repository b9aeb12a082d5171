' Exposes one row of a customer's award history as a business object. Each property fetches its
' value by field name through the inherited Getter and converts it to the type that
' IAwardCustomerHistoryView declares. Every property is read-only except Recognition and Amount,
' which write back through Setter under the same field names. ContainerType pairs each item with
' its list class, AwardCustomerHistoryViewList. The shared PropertyDescriptors gives data binding
' the bindable interface properties in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.Shared.Utils

Namespace AwardInfo
<Serializable()> _
<System.ComponentModel.Description("Award Customer History View")> _
Public Class AwardCustomerHistoryView
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView

#Region " Class Data and Constants "
#End Region 'Class Data and Constants

#Region " Constructors "
	''' <summary>
	''' Default Constructor.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub
	''' <summary>
	''' Hands both the owning container and an existing DataRow to the base class; the other
	''' constructors pass only a container, only a schema, or nothing.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

#Region " Serialization "
	''' <summary>
	''' Required for Serialization
	''' </summary>
	''' <param name="info">Serialization info for the object.</param>
	''' <param name="context">Context for deserialization.</param>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region 'Serialization
#End Region 'Constructors

#Region " Object Overrides "
	''' <summary>
	''' Names the list type that holds these items, so code working through the base class can find
	''' the matching collection.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(AwardCustomerHistoryViewList)
		End Get
	End Property
#End Region 'Object Overrides

#Region " Properties "
	Public Overridable ReadOnly Property AwardId() As Long Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardId
		Get
			' Getter is keyed by a plain string, so this name must match the one listed in
			' PropertyDescriptors; CLng then converts whatever object Getter returns.
			Return CLng(Getter("AwardId"))
		End Get
	End Property

	Public Overridable ReadOnly Property AwardYear() As Integer Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardYear
		Get
			Return CInt(Getter("AwardYear"))
		End Get
	End Property

	Public Overridable ReadOnly Property AwardName() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardName
		Get
			Return CStr(Getter("AwardName"))
		End Get
	End Property

	Public Overridable ReadOnly Property AwardCategoryDescription() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardCategoryDescription
		Get
			Return CStr(Getter("AwardCategoryDescription"))
		End Get
	End Property
	Public Overridable ReadOnly Property AwardCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardCategoryCode
		Get
			' Returns the field as an ICode object; AwardCategoryCodeString below reads the same
			' field as text.
			Return CType(Getter("AwardCategoryCode"), CALNENIX.API.Core.ICode)
		End Get
	End Property
	Public ReadOnly Property AwardCategoryCodeString() As String
		Get
			' Reads the same AwardCategoryCode field but passes True as Getter's second argument
			' and converts the result with CStr. It is not part of the interface, is not
			' Overridable, and is left out of PropertyDescriptors.
			Return CStr(Getter("AwardCategoryCode", True))
		End Get
	End Property
	Public Overridable ReadOnly Property AwardProgramTypeDescription() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardProgramTypeDescription
		Get
			Return CStr(Getter("AwardProgramTypeDescription"))
		End Get
	End Property
	Public Overridable ReadOnly Property AwardProgramType() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardProgramType
		Get
			Return CType(Getter("AwardProgramType"), CALNENIX.API.Core.ICode)
		End Get
	End Property
	Public ReadOnly Property AwardProgramTypeString() As String
		Get
			' Same pattern as AwardCategoryCodeString, applied to AwardProgramType.
			Return CStr(Getter("AwardProgramType", True))
		End Get
	End Property

	Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.MasterCustomerId
		Get
			Return CStr(Getter("MasterCustomerId"))
		End Get
	End Property

	Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.SubCustomerId
		Get
			Return CInt(Getter("SubCustomerId"))
		End Get
	End Property

	Public Overridable ReadOnly Property NomineeId() As Long Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.NomineeId
		Get
			Return CLng(Getter("NomineeId"))
		End Get
	End Property

	Public Overridable ReadOnly Property NomineeStatusDescription() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.NomineeStatusDescription
		Get
			Return CStr(Getter("NomineeStatusDescription"))
		End Get
	End Property

	Public Overridable ReadOnly Property Status() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.Status
		Get
			Return CStr(Getter("Status"))
		End Get
	End Property

	Public Overridable ReadOnly Property StatusDate() As Date Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.StatusDate
		Get
			Return CDate(Getter("StatusDate"))
		End Get
	End Property

	Public Overridable ReadOnly Property RecognitionLevelDescription() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.RecognitionLevelDescription
		Get
			Return CStr(Getter("RecognitionLevelDescription"))
		End Get
	End Property
	Public Overridable ReadOnly Property RecognitionLevelCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.RecognitionLevelCode
		Get
			Return CType(Getter("RecognitionLevelCode"), CALNENIX.API.Core.ICode)
		End Get
	End Property
	Public ReadOnly Property RecognitionLevelCodeString() As String
		Get
			' Same pattern as AwardCategoryCodeString, applied to RecognitionLevelCode.
			Return CStr(Getter("RecognitionLevelCode", True))
		End Get
	End Property

	''' <summary>
	''' One of only two writable properties on this view, the other being Amount; Setter receives
	''' the value under the same field name that Getter reads.
	''' </summary>
	Public Overridable Property Recognition() As String Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.Recognition
		Get
			Return CStr(Getter("Recognition"))
		End Get
		Set(Value As String)
			Setter("Recognition", Value)
		End Set
	End Property

	Public Overridable ReadOnly Property AwardDate() As Date Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.AwardDate
		Get
			Return CDate(Getter("AwardDate"))
		End Get
	End Property

	Public Overridable Property Amount() As Decimal Implements CALNENIX.API.AwardInfo.IAwardCustomerHistoryView.Amount
		Get
			Return CDec(Getter("Amount"))
		End Get
		Set(Value As Decimal)
			Setter("Amount", Value)
		End Set
	End Property

#End Region 'Properties

#Region " Shared and Static "
	Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' The upper bound 17 gives 18 slots, indexes 0 through 17, one for each interface
		' property; the three string helper properties are not listed.
		Dim columnNames(17) As String
		' Passes a single BindableAttribute(True) as the attribute argument of the type cache
		' lookup.
		Dim attributeEmpty As System.Attribute() = {New System.ComponentModel.BindableAttribute(True)}
		columnNames(0) = "AwardId"
		columnNames(1) = "AwardYear"
		columnNames(2) = "AwardName"
		columnNames(3) = "AwardCategoryDescription"
		columnNames(4) = "AwardCategoryCode"
		columnNames(5) = "AwardProgramTypeDescription"
		columnNames(6) = "AwardProgramType"
		columnNames(7) = "MasterCustomerId"
		columnNames(8) = "SubCustomerId"
		columnNames(9) = "NomineeId"
		columnNames(10) = "NomineeStatusDescription"
		columnNames(11) = "Status"
		columnNames(12) = "StatusDate"
		columnNames(13) = "RecognitionLevelDescription"
		columnNames(14) = "RecognitionLevelCode"
		columnNames(15) = "Recognition"
		columnNames(16) = "AwardDate"
		columnNames(17) = "Amount"
		' Resolves the concrete type registered for the interface, fetches its property
		' descriptors using the Bindable attribute, and orders them by columnNames so that
		' consumers see them in that sequence.
		Dim Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardCustomerHistoryView)), attributeEmpty).Sort(columnNames)
		Return Props
	End Function
#End Region 'Shared and Static

End Class

End Namespace
