Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
	''' <summary>
	''' Order VAT Tax Master object
	''' </summary>
	<Serializable()>
	<Description("Order VAT Tax Master")>
	Public Class OrderVATTaxMaster : Inherits BusinessObject : Implements IOrderVATTaxMaster


#Region "  Constructors  "
		''' <summary>
		''' Default constructor for OrderVATTaxMaster object
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
		End Sub
		''' <summary>
		''' Creates a new OrderVATTaxMaster object based on the Collection.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New (ByVal Container As IBusinessObjectCollection)
			' Equivalent to the two-argument form with no DataRow.
			MyBase.New (Container, Nothing)
		End Sub
		''' <summary>
		''' Creates an OrderVATTaxMaster object based on the specified Container and DataRow.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New (ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New (Container, Row)
		End Sub
		''' <summary>
		''' Creates an OrderVATTaxMaster object based on the Schema specified.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema )
		End Sub
#End Region

		''' <summary>
        ''' Gets the type of the OrderVATTaxMasters object collection
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
			Get
				' Tells the base which collection type holds these objects; it must stay
				' OrderVATTaxMasters for the item and its collection to match.
				ContainerType = GetType(OrderVATTaxMasters)
			End Get
		End Property
		
		''' <summary>
		''' Constructor required by the serialization engine (because the class implements ISerializable) 
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Deserialization finds this constructor by its signature, so it must stay even though
			' nothing calls it directly.
			MyBase.New(info, context)
		End Sub


		#Region "  Value Properties  "
		''' <summary>  
		''' Gets or set the Order VAT Tax Master Id value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public Property OrderVATTaxMasterId() As Long Implements IOrderVATTaxMaster.OrderVATTaxMasterId
			Get
				' The string passed to Getter and Setter is the key into the base storage;
				' renaming the property does not rename this key.
				Return MyBase.Getter("OrderVATTaxMasterId")
			End Get
			Set(ByVal Value As Long)
				MyBase.Setter("OrderVATTaxMasterId", Value)
			End Set
		End Property
		''' <summary>  
		''' Gets or set the Organization Id value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public Property OrganizationId() As String Implements IOrderVATTaxMaster.OrganizationId
			Get
				Return MyBase.Getter("OrganizationId")
			End Get
			Set(ByVal Value As String)
				MyBase.Setter("OrganizationId", Value)
			End Set
		End Property
		''' <summary>  
		''' Gets or set the Organization Unit Id value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public Property OrganizationUnitId() As String Implements IOrderVATTaxMaster.OrganizationUnitId
			Get
				Return MyBase.Getter("OrganizationUnitId")
			End Get
			Set(ByVal Value As String)
				MyBase.Setter("OrganizationUnitId", Value)
			End Set
		End Property
		''' <summary>
		''' Gets the added by value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public ReadOnly Property AddedBy() As String Implements IOrderVATTaxMaster.AddedBy
			Get
				' The audit fields and ConcurrencyId have no setter here, so callers cannot assign
				' them through this type.
				Return MyBase.Getter("AddedBy")
			End Get
		End Property
		''' <summary>
		''' Gets the added on value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public ReadOnly Property AddedOn() As Date Implements IOrderVATTaxMaster.AddedOn
			Get
				Return MyBase.Getter("AddedOn")
			End Get
		End Property
		''' <summary>
		''' Gets the changed by value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public ReadOnly Property ChangedBy() As String Implements IOrderVATTaxMaster.ChangedBy
			Get
				Return MyBase.Getter("ChangedBy")
			End Get
		End Property
		''' <summary>
		''' Gets the changed on value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public ReadOnly Property ChangedOn() As Date Implements IOrderVATTaxMaster.ChangedOn
			Get
				Return MyBase.Getter("ChangedOn")
			End Get
		End Property
		''' <summary>
		''' Gets the concurrency id value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public ReadOnly Property ConcurrencyId() As long Implements IOrderVATTaxMaster.ConcurrencyId
			Get
				Return MyBase.Getter("ConcurrencyId")
			End Get
		End Property
		''' <summary>  
		''' Gets or set the Company Number value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public Property CompanyNumber() As ICode Implements IOrderVATTaxMaster.CompanyNumber
			Get
				Return MyBase.Getter("CompanyNumber")
			End Get
			Set(ByVal Value As ICode)
				MyBase.Setter("CompanyNumber", Value)
			End Set
		End Property
        ''' <summary>  Sets or gets the company number "Key" field display value</summary>
        ''' <remarks></remarks>
        Public Property CompanyNumberString() As String
            Get
                ' Passing True asks the base for the display form of the code rather than the code
                ' object itself.
                Return MyBase.Getter("CompanyNumber", True)
            End Get
            Set(ByVal value As String)
                ' The lookup runs through the List of the current CompanyNumber object, so
                ' CompanyNumber must already hold a code object before this setter is used. The
                ' result is assigned through the CompanyNumber property, not stored directly.
                CompanyNumber = CompanyNumber.List(value).ToCodeObject
            End Set
        End Property
		''' <summary>  
		''' Gets or set the Country Code value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public Property CountryCode() As ICode Implements IOrderVATTaxMaster.CountryCode
			Get
				Return MyBase.Getter("CountryCode")
			End Get
			Set(ByVal Value As ICode)
				MyBase.Setter("CountryCode", Value)
			End Set
		End Property
        ''' <summary>  Sets or gets the country code "Key" field display value</summary>
        ''' <remarks></remarks>
        Public Property CountryCodeString() As String
            Get
                Return MyBase.Getter("CountryCode", True)
            End Get
            Set(ByVal value As String)
                ' Same lookup as CompanyNumberString, through the list of the current CountryCode
                ' object.
                CountryCode = CountryCode.List(value).ToCodeObject
            End Set
        End Property
		#End Region

		#Region "  List Relationship Properties  "
		''' <summary>  
		''' Gets Order VAT Tax information for an Order VAT Tax Master.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
<DataMember(), CLSCompliant(False)> _
 Overridable Public ReadOnly Property OrderVATTaxes() As IOrderVATTaxes Implements IOrderVATTaxMaster.OrderVATTaxes
			Get
				' Read-only: callers change the contents of the related list but cannot replace
				' the list.
				Return MyBase.Getter("OrderVATTaxes")
			End Get
		End Property
		#End Region

		#Region "  Code Objects Properties  "
		''' <summary>  
		''' Gets or set the VAT Category Code value.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DataMember(), CLSCompliant(False)> _
		Overridable Public Property VATCategoryCode() As ICode Implements IOrderVATTaxMaster.VATCategoryCode
			Get
				Return MyBase.Getter("VATCategoryCode")
			End Get
			Set(ByVal Value As ICode)
				MyBase.Setter("VATCategoryCode", Value)
			End Set
		End Property
        ''' <summary>  Sets or gets the vAT category code "Key" field display value</summary>
        ''' <remarks></remarks>
        Public Property VATCategoryCodeString() As String
            Get
                Return MyBase.Getter("VATCategoryCode", True)
            End Get
            Set(ByVal value As String)
                ' Same lookup as CompanyNumberString, through the list of the current
                ' VATCategoryCode object.
                VATCategoryCode = VATCategoryCode.List(value).ToCodeObject
            End Set
        End Property
		#End Region
#Region "  Schema Properties  "
        ''' <summary>
		''' Shared read-only property that returns the PropertyInfos for the properties for the OrderVATTaxMaster object.
		''' </summary>
		''' <returns>PropertyDescriptorCollection</returns>
		''' <remarks></remarks>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim A(0) As Attribute
			A(0) = New BindableAttribute(True)
			' Only properties carrying Bindable(True) are returned. They are read from the type
			' the application maps to IOrderVATTaxMaster, which may be a subclass of this one.
			Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderVATTaxMaster)), A)
            Dim N(10) As String
            N(0) = "OrderVATTaxMasterId"
            N(1) = "OrganizationId"
            N(2) = "OrganizationUnitId"
            N(3) = "AddedBy"
            N(4) = "AddedOn"
            N(5) = "ChangedBy"
            N(6) = "ChangedOn"
            N(7) = "ConcurrencyId"
            N(8) = "CompanyNumber"
            N(9) = "CountryCode"
            N(10) = "VATCategoryCode"
            ' Sort puts these names first, in this order, and any other bindable properties follow
            ' in alphabetical order. N(10) holds 11 entries, indexes 0 to 10, so adding a property
            ' means raising the bound as well as adding a line.
            Return pdc.Sort(N)
        End Function
#End Region

	End Class
End Namespace
