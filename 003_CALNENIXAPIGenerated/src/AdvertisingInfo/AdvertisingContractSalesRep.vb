Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace AdvertisingInfo

 <Serializable()>
 <Description("Advertising Contract Sales Rep")>
 Public Class AdvertisingContractSalesRep
  Inherits BusinessObject
  Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep

  ''' <summary>
  ''' Friend so code in the same assembly can fill it. It starts as String.Empty, so SalesRepName
  ''' returns an empty string rather than Nothing until it is set.
  ''' </summary>
  Friend _SalesRepName As String = String.Empty

#Region " Constructors "

  Public Sub New()
   MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
   ' No DataRow is given, so Nothing is passed to the base.
   MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
   MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
   MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
   MyBase.New(info, context)
  End Sub

#End Region

#Region " Container "

  Public Overrides ReadOnly Property ContainerType As System.Type
   Get
    ' Names the collection type that holds these records.
    Return GetType(AdvertisingContractSalesReps)
   End Get
  End Property

#End Region


#Region " Properties "

  Public Overridable Property AdvertisingContractSalesRepCustomerId As Long
   Get
    ' CType turns Nothing into 0 for Long. The same holds for the other numeric getters, and Date
    ' getters give Date.MinValue.
    Return CType(Getter("AdvertisingContractSalesRepCustomerId"), Long)
   End Get
   Set(Value As Long)
    Setter("AdvertisingContractSalesRepCustomerId", Value)
   End Set
  End Property

  Public Overridable Property OrganizationId As String
   Get
    Return CType(Getter("OrganizationId"), String)
   End Get
   Set(Value As String)
    Setter("OrganizationId", Value)
   End Set
  End Property

  Public Overridable Property OrganizationUnitId As String
   Get
    Return CType(Getter("OrganizationUnitId"), String)
   End Get
   Set(Value As String)
    Setter("OrganizationUnitId", Value)
   End Set
  End Property

  Public Overridable Property ContractId As Long
   Get
    Return CType(Getter("ContractId"), Long)
   End Get
   Set(Value As Long)
    Setter("ContractId", Value)
   End Set
  End Property

  Public Overridable Property OrderSalesRepCustomerId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep.OrderSalesRepCustomerId
   Get
    Return CType(Getter("OrderSalesRepCustomerId"), Long)
   End Get
   Set(Value As Long)
    Setter("OrderSalesRepCustomerId", Value)
   End Set
  End Property

  Public Overridable Property SalesRepMasterCustomerId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep.SalesRepMasterCustomerId
   Get
    Return CType(Getter("SalesRepMasterCustomerId"), String)
   End Get
   Set(Value As String)
    Setter("SalesRepMasterCustomerId", Value)
   End Set
  End Property

  Public Overridable Property SalesRepSubCustomerId As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep.SalesRepSubCustomerId
   Get
    Return CType(Getter("SalesRepSubCustomerId"), Integer)
   End Get
   Set(Value As Integer)
    Setter("SalesRepSubCustomerId", Value)
   End Set
  End Property

  Public Overridable Property BeginDate As Date
   Get
    Return CType(Getter("BeginDate"), Date)
   End Get
   Set(Value As Date)
    Setter("BeginDate", Value)
   End Set
  End Property

  Public Overridable Property EndDate As Date
   Get
    Return CType(Getter("EndDate"), Date)
   End Get
   Set(Value As Date)
    Setter("EndDate", Value)
   End Set
  End Property

  Public Overridable Property Comments As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep.Comments
   Get
    Return CType(Getter("Comments"), String)
   End Get
   Set(Value As String)
    Setter("Comments", Value)
   End Set
  End Property

  ''' <summary>
  ''' The audit fields below have no setter on this class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String
   Get
    Return CType(Getter("AddedBy"), String)
   End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date
   Get
    Return CType(Getter("AddedOn"), Date)
   End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String
   Get
    Return CType(Getter("ChangedBy"), String)
   End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date
   Get
    Return CType(Getter("ChangedOn"), Date)
   End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId As Long
   Get
    Return CType(Getter("ConcurrencyId"), Long)
   End Get
  End Property

#End Region

#Region " Children "

  Public Overridable ReadOnly Property SalesRepCustomerInfo As CALNENIX.API.CustomerInfo.ICustomer
   Get
    Return CType(Getter("SalesRepCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
   End Get
  End Property

#End Region

#Region " Parents "

  Public Overridable ReadOnly Property AdvertisingContract As CALNENIX.API.AdvertisingInfo.IAdvertisingContract
   Get
    Return CType(Getter("AdvertisingContract"), CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
   End Get
  End Property

  Public Overridable ReadOnly Property OrderSalesRepCustomer As CALNENIX.API.OrderInfo.IOrderSalesRepCustomers
   Get
    Return CType(Getter("OrderSalesRepCustomer"), CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
   End Get
  End Property

#End Region

#Region " Custom Properties "

  Public Overridable ReadOnly Property SalesRepName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep.SalesRepName
   Get
    Return Me._SalesRepName
   End Get
  End Property


#End Region

#Region " Events "

#End Region

#Region " Methods "

#End Region

#Region " Commands "

#End Region

#Region " Custom Commands "

#End Region

#Region " Functions "

  ''' <summary>
  ''' Shared and Shadows, so the call resolves on the type named at the call site. A call through
  ''' BusinessObject gets the base version, not this order.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
   ' New String(14) has upper bound 14, so this holds 15 names, indices 0 to 14. A new bindable
   ' column needs both a larger bound and its own entry.
   Dim Sort As String() = New String(14) {}
   Dim Attributes(0) As Attribute
   Sort(0) = "AdvertisingContractSalesRepCustomerId"
   Sort(1) = "OrganizationId"
   Sort(2) = "OrganizationUnitId"
   Sort(3) = "ContractId"
   Sort(4) = "OrderSalesRepCustomerId"
   Sort(5) = "SalesRepMasterCustomerId"
   Sort(6) = "SalesRepSubCustomerId"
   Sort(7) = "BeginDate"
   Sort(8) = "EndDate"
   Sort(9) = "Comments"
   Sort(10) = "AddedBy"
   Sort(11) = "AddedOn"
   Sort(12) = "ChangedBy"
   Sort(13) = "ChangedOn"
   Sort(14) = "ConcurrencyId"
   Attributes(0) = New System.ComponentModel.BindableAttribute(True)
   ' Only properties marked Bindable(True) are requested. The type is looked up through the
   ' interface, not taken from Me.
   Dim PDC As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesRep)), Attributes)
   ' Sort(names) puts the listed properties first, in this order. Any other returned property,
   ' such as SalesRepName, follows alphabetically. A name with no matching property is skipped.
   Return PDC.Sort(Sort)
  End Function

#End Region

#Region " Interface "

#End Region

 End Class

End Namespace
