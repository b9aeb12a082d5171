' Defines a customer disclosure record whose typed properties all store and fetch their values by
' name through the inherited Getter and Setter, so the base BusinessObject holds the actual data.
' Constructors only forward to the base, letting the object start empty, attached to a collection
' with or without a data row, from a schema, or from serialized data. A string view of the
' relationship code converts to and from the code object. A shared PropertyDescriptors function
' supplies bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

<Serializable>
<ComponentModel.Description("Customer Disclosure")>
  Public Class CustomerDisclosure
    Inherits BusinessObject
    Implements ICustomerDisclosure

#Region "Construction and Attach"

    Public Sub New()
      Call MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches to a collection with no backing row; the Nothing row goes to the same base
    ''' constructor that the row overload uses.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "Serialization"

    ''' <summary>
    ''' Forwards the serialization info and context unchanged; this class declares no fields of its
    ''' own to restore, since every property value lives in the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Names CustomerDisclosures as the collection type for this item, pairing the item class with
    ''' its list class for the base.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(CustomerDisclosures)
      End Get
    End Property

    ''' <summary>
    ''' Each property below is a thin pass-through, and the string key passed to Getter and Setter
    ''' is the same as the property name and as its entry in PropertyDescriptors, so renaming one
    ''' means renaming all three.
    ''' </summary>
    Public Overridable Property CustomerDisclosureId As Long Implements ICustomerDisclosure.CustomerDisclosureId
      Get
        Return Getter("CustomerDisclosureId")
      End Get
      Set(ByVal Value As Long)
        Setter("CustomerDisclosureId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId As String Implements ICustomerDisclosure.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements ICustomerDisclosure.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements ICustomerDisclosure.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements ICustomerDisclosure.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property DisclosureRelationshipCode As ICode Implements ICustomerDisclosure.DisclosureRelationshipCode
      Get
        Return Getter("DisclosureRelationshipCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("DisclosureRelationshipCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' String view of the same stored code: the getter reads the DisclosureRelationshipCode entry
    ''' with the extra True argument instead of returning the code object. Unlike the neighbouring
    ''' properties it is not Overridable and has no entry of its own in PropertyDescriptors.
    ''' </summary>
    Public Property DisclosureRelationshipCodeString As String Implements ICustomerDisclosure.DisclosureRelationshipCodeString
      Get
        Return Getter("DisclosureRelationshipCode", True)
      End Get
      Set(ByVal Value As String)
        ' The lookup goes through the current code object's List, so DisclosureRelationshipCode
        ' must already hold a code before this setter is used; the converted result is assigned
        ' through the property, so an override of DisclosureRelationshipCode also sees it.
        DisclosureRelationshipCode = DisclosureRelationshipCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property RelatedMasterCustomerId As String Implements ICustomerDisclosure.RelatedMasterCustomerId
      Get
        Return Getter("RelatedMasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("RelatedMasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property RelatedSubCustomerId As Integer Implements ICustomerDisclosure.RelatedSubCustomerId
      Get
        Return Getter("RelatedSubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("RelatedSubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property RelatedCustomerName As String Implements ICustomerDisclosure.RelatedCustomerName
      Get
        Return Getter("RelatedCustomerName")
      End Get
      Set(ByVal Value As String)
        Setter("RelatedCustomerName", Value)
      End Set
    End Property

    Public Overridable Property BeginDate As Date Implements ICustomerDisclosure.BeginDate
      Get
        Return Getter("BeginDate")
      End Get
      Set(ByVal Value As Date)
        Setter("BeginDate", Value)
      End Set
    End Property

    Public Overridable Property EndDate As Date Implements ICustomerDisclosure.EndDate
      Get
        Return Getter("EndDate")
      End Get
      Set(ByVal Value As Date)
        Setter("EndDate", Value)
      End Set
    End Property

    Public Overridable Property DisclosureProductDescription As String Implements ICustomerDisclosure.DisclosureProductDescription
      Get
        Return Getter("DisclosureProductDescription")
      End Get
      Set(ByVal Value As String)
        Setter("DisclosureProductDescription", Value)
      End Set
    End Property

    Public Overridable Property IncludeEndedDisclosureFlag As Boolean Implements ICustomerDisclosure.IncludeEndedDisclosureFlag
      Get
        Return Getter("IncludeEndedDisclosureFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("IncludeEndedDisclosureFlag", Value)
      End Set
    End Property

    Public Overridable Property OriginalDisclosureDate As Date Implements ICustomerDisclosure.OriginalDisclosureDate
      Get
        Return Getter("OriginalDisclosureDate")
      End Get
      Set(ByVal Value As Date)
        Setter("OriginalDisclosureDate", Value)
      End Set
    End Property

    Public Overridable Property LastDisclosureVerificationDate As Date Implements ICustomerDisclosure.LastDisclosureVerificationDate
      Get
        Return Getter("LastDisclosureVerificationDate")
      End Get
      Set(ByVal Value As Date)
        Setter("LastDisclosureVerificationDate", Value)
      End Set
    End Property

    Public Overridable Property RespondentUserId As String Implements ICustomerDisclosure.RespondentUserId
      Get
        Return Getter("RespondentUserId")
      End Get
      Set(ByVal Value As String)
        Setter("RespondentUserId", Value)
      End Set
    End Property

    Public Overridable Property Comments As String Implements ICustomerDisclosure.Comments
      Get
        Return Getter("Comments")
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency values from here to ConcurrencyId have getters only, so callers
    ''' cannot assign them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerDisclosure.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements ICustomerDisclosure.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerDisclosure.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerDisclosure.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerDisclosure.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' Both customer properties are read-only ICustomer values fetched by name and, like
    ''' DisclosureRelationshipCodeString, are not in the PropertyDescriptors order list.
    ''' </summary>
    Public Overridable ReadOnly Property RelatedCustomerInfo As ICustomer Implements ICustomerDisclosure.RelatedCustomerInfo
      Get
        Return Getter("RelatedCustomerInfo")
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerInfo As ICustomer Implements ICustomerDisclosure.CustomerInfo
      Get
        Return Getter("CustomerInfo")
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' VB array bounds are upper indices, so Properties(21) holds 22 names, indices 0 to 21,
      ' exactly the entries filled below; a new bindable property needs a bigger bound and a new
      ' entry.
      Dim Properties(21) As String
      Dim Attributes(0) As System.Attribute
      ' The order of these assignments is the display order passed to Sort.
      Properties(0) = "CustomerDisclosureId"
      Properties(1) = "OrganizationId"
      Properties(2) = "OrganizationUnitId"
      Properties(3) = "MasterCustomerId"
      Properties(4) = "SubCustomerId"
      Properties(5) = "DisclosureRelationshipCode"
      Properties(6) = "RelatedMasterCustomerId"
      Properties(7) = "RelatedSubCustomerId"
      Properties(8) = "RelatedCustomerName"
      Properties(9) = "BeginDate"
      Properties(10) = "EndDate"
      Properties(11) = "DisclosureProductDescription"
      Properties(12) = "IncludeEndedDisclosureFlag"
      Properties(13) = "OriginalDisclosureDate"
      Properties(14) = "LastDisclosureVerificationDate"
      Properties(15) = "RespondentUserId"
      Properties(16) = "Comments"
      Properties(17) = "AddedOn"
      Properties(18) = "AddedBy"
      Properties(19) = "ChangedOn"
      Properties(20) = "ChangedBy"
      Properties(21) = "ConcurrencyId"
      ' The single-element attribute array is the filter passed to the cache lookup, asking for
      ' properties marked Bindable(True).
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Descriptors come from the concrete type registered for ICustomerDisclosure, not
      ' necessarily this class, and are then sorted by the name list above.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerDisclosure)), Attributes).Sort(Properties)
    End Function

  End Class
End Namespace
