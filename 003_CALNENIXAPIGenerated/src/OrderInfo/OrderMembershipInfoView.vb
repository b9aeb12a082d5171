' Exposes one membership line of an order as a business object whose fields are looked up by name
' through the inherited Getter, mostly read-only. ProductUrl, RecordTypeCode and RecordTypeDescr
' can also be written through the inherited Setter. IsAssociate is the exception: it returns a
' field held on the object itself. The constructors hand their arguments to the matching
' BusinessObject constructor. ContainerType names OrderMembershipInfoViewList as the list type for
' these objects, and the shared PropertyDescriptors returns the bindable properties of the type
' registered for IOrderMembershipInfoView, in a fixed order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo

Namespace OrderInfo
<Serializable(), ComponentModel.Description("Order Membership Info View")> Public Class OrderMembershipInfoView
  Inherits BusinessObject
  Implements IOrderMembershipInfoView

  ''' <summary>
  ''' Backing value for IsAssociate, kept outside the Getter lookup and visible to the whole
  ''' assembly so other code there can fill it in; until that happens IsAssociate returns an empty
  ''' string.
  ''' </summary>
  Friend _IsAssociate As String = String.Empty

  ''' <summary>
  ''' Calls the base parameterless constructor implicitly, so no container, row or schema is
  ''' attached here.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passes Nothing for the row, so the object belongs to a container but has no DataRow of its
    ' own yet.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    ' Binds the object to an existing DataRow as well as its container; the base constructor
    ' receives both as given.
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    ' Builds the object from a schema alone, with no container or row.
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    ' Deserialization constructor that goes with the Serializable attribute on the class;
    ' restoring state from info is left entirely to BusinessObject.
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Reports OrderMembershipInfoViewList as the collection type that holds instances of this
      ' view.
      Return GetType(OrderMembershipInfoViewList)
    End Get
  End Property

  ' members
  Public Overridable ReadOnly Property Association As String Implements IOrderMembershipInfoView.Association
    Get
      ' Each read-only property passes its own name as the Getter key, so renaming a property
      ' without renaming its key breaks the lookup; the same names appear in the
      ' PropertyDescriptors list.
      Return Getter("Association")
    End Get
  End Property
  Public Overridable ReadOnly Property Membership As String Implements IOrderMembershipInfoView.Membership
    Get
      Return Getter("Membership")
    End Get
  End Property
  Public Overridable ReadOnly Property InitialBeginDate As Date Implements IOrderMembershipInfoView.InitialBeginDate
    Get
      Return Getter("InitialBeginDate")
    End Get
  End Property
  Public Overridable ReadOnly Property CycleBeginDate As Date Implements IOrderMembershipInfoView.CycleBeginDate
    Get
      Return Getter("CycleBeginDate")
    End Get
  End Property
  Public Overridable ReadOnly Property CycleEndDate As Date Implements IOrderMembershipInfoView.CycleEndDate
    Get
      Return Getter("CycleEndDate")
    End Get
  End Property
  Public Overridable ReadOnly Property GraceDate As Date Implements IOrderMembershipInfoView.GraceDate
    Get
      Return Getter("GraceDate")
    End Get
  End Property
  Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements IOrderMembershipInfoView.ShipMasterCustomerId
    Get
      Return Getter("ShipMasterCustomerId")
    End Get
  End Property
  Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements IOrderMembershipInfoView.ShipSubCustomerId
    Get
      Return Getter("ShipSubCustomerId")
    End Get
  End Property
  Public Overridable ReadOnly Property OrganizationId As String Implements IOrderMembershipInfoView.OrganizationId
    Get
      Return Getter("OrganizationId")
    End Get
  End Property
  Public Overridable ReadOnly Property OrganizationUnitId As String Implements IOrderMembershipInfoView.OrganizationUnitId
    Get
      Return Getter("OrganizationUnitId")
    End Get
  End Property
  Public Overridable ReadOnly Property OrderNumber As String Implements IOrderMembershipInfoView.OrderNumber
    Get
      Return Getter("OrderNumber")
    End Get
  End Property
  Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements IOrderMembershipInfoView.OrderLineNumber
    Get
      Return Getter("OrderLineNumber")
    End Get
  End Property
  Public Overridable ReadOnly Property ProductId As Long Implements IOrderMembershipInfoView.ProductId
    Get
      Return Getter("ProductId")
    End Get
  End Property
  Public Overridable ReadOnly Property ProductCode As String Implements IOrderMembershipInfoView.ProductCode
    Get
      Return Getter("ProductCode")
    End Get
  End Property
  Public Overridable ReadOnly Property ParentProduct As String Implements IOrderMembershipInfoView.ParentProduct
    Get
      Return Getter("ParentProduct")
    End Get
  End Property
  Public Overridable ReadOnly Property FulfillStatusCode As String Implements IOrderMembershipInfoView.FulfillStatusCode
    Get
      Return Getter("FulfillStatusCode")
    End Get
  End Property
  Public Overridable ReadOnly Property LineStatusCode As String Implements IOrderMembershipInfoView.LineStatusCode
    Get
      Return Getter("LineStatusCode")
    End Get
  End Property
  ''' <summary>
  ''' Unlike InitialBeginDate, CycleBeginDate and the other date fields, OrderDate is declared as
  ''' String.
  ''' </summary>
  Public Overridable ReadOnly Property OrderDate As String Implements IOrderMembershipInfoView.OrderDate
    Get
      Return Getter("OrderDate")
    End Get
  End Property
  Public Overridable ReadOnly Property PrimaryLevelFlag As Boolean Implements IOrderMembershipInfoView.PrimaryLevelFlag
    Get
      ' PrimaryLevelFlag and the other Boolean flags come straight from Getter; no default or
      ' conversion is applied in this class.
      Return Getter("PrimaryLevelFlag")
    End Get
  End Property
  Public Overridable ReadOnly Property PrimaryAssociationFlag As Boolean Implements IOrderMembershipInfoView.PrimaryAssociationFlag
    Get
      Return Getter("PrimaryAssociationFlag")
    End Get
  End Property
  Public Overridable ReadOnly Property CorporateMasterCustomerID As String Implements IOrderMembershipInfoView.CorporateMasterCustomerID
    Get
      Return Getter("CorporateMasterCustomerID")
    End Get
  End Property
  Public Overridable ReadOnly Property CorporateSubCustomerID As Integer Implements IOrderMembershipInfoView.CorporateSubCustomerID
    Get
      Return Getter("CorporateSubCustomerID")
    End Get
  End Property
  Public Overridable ReadOnly Property CurrencyCode As String Implements IOrderMembershipInfoView.CurrencyCode
    Get
      Return Getter("CurrencyCode")
    End Get
  End Property
  Public Overridable ReadOnly Property CorporateCustomer As ICustomer Implements IOrderMembershipInfoView.CorporateCustomer
    Get
      ' Typed as ICustomer rather than a scalar, yet read through the same Getter call; this name
      ' is not in the PropertyDescriptors list.
      Return Getter("CorporateCustomer")
    End Get
  End Property
  Public Overridable ReadOnly Property AssociateClassCode As String Implements IOrderMembershipInfoView.AssociateClassCode
    Get
      Return Getter("AssociateClassCode")
    End Get
  End Property
  Public Overridable ReadOnly Property FulfillStatusDescr As String Implements IOrderMembershipInfoView.FulfillStatusDescr
    Get
      Return Getter("FulfillStatusDescr")
    End Get
  End Property
  Public Overridable ReadOnly Property LineStatusDescr As String Implements IOrderMembershipInfoView.LineStatusDescr
    Get
      Return Getter("LineStatusDescr")
    End Get
  End Property
  Public Overridable ReadOnly Property CorpName As String Implements IOrderMembershipInfoView.CorpName
    Get
      Return Getter("CorpName")
    End Get
  End Property
  Public Overridable ReadOnly Property IsAssociate As String Implements IOrderMembershipInfoView.IsAssociate
    Get
      ' Reads _IsAssociate directly instead of going through Getter, and IsAssociate is not in the
      ' PropertyDescriptors list either.
      Return _IsAssociate
    End Get
  End Property
  Public Overridable ReadOnly Property AssociateClassDescr As String Implements IOrderMembershipInfoView.AssociateClassDescr
    Get
      Return Getter("AssociateClassDescr")
    End Get
  End Property
  Public Overridable ReadOnly Property AssociateStatusDescr As String Implements IOrderMembershipInfoView.AssociateStatusDescr
    Get
      Return Getter("AssociateStatusDescr")
    End Get
  End Property
  Public Overridable ReadOnly Property AssociateStatusDate As Date Implements IOrderMembershipInfoView.AssociateStatusDate
    Get
      Return Getter("AssociateStatusDate")
    End Get
  End Property
  Public Overridable ReadOnly Property IncludeInMemberCountsFlag As Boolean Implements IOrderMembershipInfoView.IncludeInMemberCountsFlag
    Get
      Return Getter("IncludeInMemberCountsFlag")
    End Get
  End Property
  Public Overridable ReadOnly Property DonationFlag As Boolean Implements IOrderMembershipInfoView.DonationFlag
    Get
      Return Getter("DonationFlag")
    End Get
  End Property
  Public Overridable Property ProductUrl As String Implements IOrderMembershipInfoView.ProductUrl
    Get
      ' ProductUrl is one of only three properties here with a setter; the get and set both use
      ' the key "ProductUrl".
      Return Getter("ProductUrl")
    End Get
    Set(ByVal Value As String)
      ' Setter takes the same key as Getter, so a value written here is what the getter above
      ' looks up.
      Setter("ProductUrl", Value)
    End Set
  End Property
  Public Overridable Property RecordTypeCode As String Implements IOrderMembershipInfoView.RecordTypeCode
    Get
      Return Getter("RecordTypeCode")
    End Get
    Set(ByVal Value As String)
      ' RecordTypeCode is written under the same key its getter reads.
      Setter("RecordTypeCode", Value)
    End Set
  End Property
  Public Overridable Property RecordTypeDescr As String Implements IOrderMembershipInfoView.RecordTypeDescr
    Get
      Return Getter("RecordTypeDescr")
    End Get
    Set(ByVal Value As String)
      ' RecordTypeDescr pairs with RecordTypeCode and follows the same Getter/Setter pattern under
      ' its own key.
      Setter("RecordTypeDescr", Value)
    End Set
  End Property
  Public Overridable ReadOnly Property RelatedLineNumber As Decimal Implements IOrderMembershipInfoView.RelatedLineNumber
    Get
      Return Getter("RelatedLineNumber")
    End Get
  End Property
  Public Overridable ReadOnly Property OriginalOrderNumber As String Implements IOrderMembershipInfoView.OriginalOrderNumber
    Get
      Return Getter("OriginalOrderNumber")
    End Get
  End Property
  Public Overridable ReadOnly Property RenewalDateNextOrder As Date Implements IOrderMembershipInfoView.RenewalDateNextOrder
    Get
      Return Getter("RenewalDateNextOrder")
    End Get
  End Property
  Public Overridable ReadOnly Property RenewToCC As Boolean Implements IOrderMembershipInfoView.RenewToCC
    Get
      Return Getter("RenewToCC")
    End Get
  End Property
  Public Overridable ReadOnly Property ProductRenewableFlag As Boolean Implements IOrderMembershipInfoView.ProductRenewableFlag
    Get
      Return Getter("ProductRenewableFlag")
    End Get
  End Property
  Public Overridable ReadOnly Property CustomerCreditCardProfileId As Long Implements IOrderMembershipInfoView.CustomerCreditCardProfileId
    Get
      ' CustomerCreditCardProfileId is the last member in the order PropertyDescriptors gives.
      Return Getter("CustomerCreditCardProfileId")
    End Get
  End Property

  ' property descriptors

  Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    ' Get our properties
    Dim Names As String() = { _
 "Association", "Membership", "InitialBeginDate", "CycleBeginDate", "CycleEndDate", "GraceDate", "ShipMasterCustomerId", _
 "ShipSubCustomerId", "OrganizationId", "OrganizationUnitId", "OrderNumber", "OrderLineNumber", "ProductId", "ProductCode", _
 "ParentProduct", "FulfillStatusCode", "LineStatusCode", "OrderDate", "PrimaryLevelFlag", "PrimaryAssociationFlag", "CorporateMasterCustomerID", _
 "CorporateSubCustomerID", "CurrencyCode", "AssociateClassCode", "FulfillStatusDescr", "LineStatusDescr", "CorpName", "AssociateClassDescr", _
 "AssociateStatusDescr", "AssociateStatusDate", "IncludeInMemberCountsFlag", "DonationFlag", "ProductUrl", "RecordTypeCode", "RecordTypeDescr", _
 "RelatedLineNumber", "OriginalOrderNumber", "RenewalDateNextOrder", "RenewToCC", "ProductRenewableFlag", "CustomerCreditCardProfileId" _
}
    ' A one-element attribute array holding BindableAttribute(True) is the filter passed to the
    ' type cache below.
    Dim Atts(0) As Attribute
    Atts(0) = New ComponentModel.BindableAttribute(True)
    ' Properties are taken from the API type that App maps to IOrderMembershipInfoView, not from
    ' GetType(OrderMembershipInfoView), so a different registered implementation supplies its own
    ' descriptors.
    Dim _PropertyDescriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IOrderMembershipInfoView)), Atts)
    ' Sorts the descriptors by the Names array, so Association comes first, Membership second and
    ' CustomerCreditCardProfileId last; CorporateCustomer and IsAssociate appear nowhere in that
    ' array.
    Return _PropertyDescriptors.Sort(Names)
  End Function

End Class

End Namespace
