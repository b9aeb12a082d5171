' Wraps one organization unit's address record as a business object with two parallel sets of
' fields: a primary address with contact details, and a "Pay"-prefixed copy of the same fields.
' Each data-backed property reads and writes through the base type's Getter and Setter, keyed by a
' string field name. Two Boolean flags are kept in plain instance fields instead. The country-code
' string properties turn text into an ICode by looking it up in the current code's List.
' PropertyDescriptors builds the bindable property list of the resolved API type for the
' interface, in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Shared
Imports System.ComponentModel

Namespace ApplicationInfo

  ''' <summary>
  ''' Serializable pairs with the SerializationInfo constructor below, and the Description text is
  ''' the human-readable label attached to the type for designers and reflection.
  ''' </summary>
  <Serializable()> <Description("Application Organization Unit Address")> _
  Public Class ApplicationOrganizationUnitAddress
    Inherits BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAddress

    '      ****************************************************************************************************
    '      Segment: ApplicationOrganizationUnitAddress_Variable Area			
    '      Created: 3/10/2010 12:42:52 PM			
    '      ****************************************************************************************************
    '          Put additional local member variables here.
    '      ****************************************************************************************************/
    Friend Dim _IsMailingAddress As Boolean
    ''' <summary>
    ''' Unlike every other property in the class, the two flags do not go through Getter/Setter, so
    ''' they are not part of the row-backed field data; Friend lets other code in the same assembly
    ''' set them directly without the property.
    ''' </summary>
    Friend Dim _IsPaymentAddress As Boolean

    '      ****************************************************************************************************
    '      Segment: ApplicationOrganizationUnitAddress_Extended Constructors			
    '      Created: 3/10/2010 12:42:52 PM			
    '      ****************************************************************************************************
    '          Put additional constructors here.
    '      ****************************************************************************************************/
    Public Sub New()
      ' A parameterless constructor leaves all setup to the base type; the field values come only
      ' from whatever the base provides.
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Attaches the object to a collection with no backing row, passing Nothing so the base
    ''' receives an explicit empty row argument.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Used when the object is built for an existing DataRow owned by the given collection; Getter
    ''' and Setter then read and write through whatever the base keeps for that row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Builds the object from a schema alone, without a container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Called by the .NET serialization runtime when a serialized instance is restored, and hands
    ''' the stored data straight to the base type.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    '      ****************************************************************************************************
    '      Segment: ApplicationOrganizationUnitAddress_ContainerType			
    '      Created: 3/10/2010 12:42:52 PM			
    '      ****************************************************************************************************
    '        Returns the canonical container type for this object.
    '      ****************************************************************************************************/
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Overrides the base to name the collection class that holds these objects, so base code
        ' asking for the container type gets this exact collection type.
        Return GetType(ApplicationOrganizationUnitAddresses)
      End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' Each string passed to Getter/Setter must match the field name used by the base storage, and
    ''' the same names appear in the Names array of PropertyDescriptors; renaming a property means
    ''' changing both strings, or lookups and sort order drift apart.
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements IApplicationOrganizationUnitAddress.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>Database Identity value</summary>
    Public Overridable Property OrganizationId() As String Implements IApplicationOrganizationUnitAddress.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    ''' <summary>Unique name within an Organization</summary>
    Public Overridable Property LabelName() As String Implements IApplicationOrganizationUnitAddress.LabelName
      Get
        Return Getter("LabelName")
      End Get
      Set(ByVal Value As String)
        Setter("LabelName", Value)
      End Set
    End Property

    ''' <summary>
    ''' Address1 to Address4 are four free-form lines with no shared logic; each maps to its own
    ''' named field.
    ''' </summary>
    Public Overridable Property Address1() As String Implements IApplicationOrganizationUnitAddress.Address1
      Get
        Return Getter("Address1")
      End Get
      Set(ByVal Value As String)
        Setter("Address1", Value)
      End Set
    End Property

    Public Overridable Property Address2() As String Implements IApplicationOrganizationUnitAddress.Address2
      Get
        Return Getter("Address2")
      End Get
      Set(ByVal Value As String)
        Setter("Address2", Value)
      End Set
    End Property

    Public Overridable Property Address3() As String Implements IApplicationOrganizationUnitAddress.Address3
      Get
        Return Getter("Address3")
      End Get
      Set(ByVal Value As String)
        Setter("Address3", Value)
      End Set
    End Property

    Public Overridable Property Address4() As String Implements IApplicationOrganizationUnitAddress.Address4
      Get
        Return Getter("Address4")
      End Get
      Set(ByVal Value As String)
        Setter("Address4", Value)
      End Set
    End Property

    Public Overridable Property City() As String Implements IApplicationOrganizationUnitAddress.City
      Get
        Return Getter("City")
      End Get
      Set(ByVal Value As String)
        Setter("City", Value)
      End Set
    End Property

    Public Overridable Property State() As String Implements IApplicationOrganizationUnitAddress.State
      Get
        Return Getter("State")
      End Get
      Set(ByVal Value As String)
        Setter("State", Value)
      End Set
    End Property

    Public Overridable Property PostalCode() As String Implements IApplicationOrganizationUnitAddress.PostalCode
      Get
        Return Getter("PostalCode")
      End Get
      Set(ByVal Value As String)
        Setter("PostalCode", Value)
      End Set
    End Property

    Public Overridable Property Phone1() As String Implements IApplicationOrganizationUnitAddress.Phone1
      Get
        Return Getter("Phone1")
      End Get
      Set(ByVal Value As String)
        Setter("Phone1", Value)
      End Set
    End Property

    Public Overridable Property Phone2() As String Implements IApplicationOrganizationUnitAddress.Phone2
      Get
        Return Getter("Phone2")
      End Get
      Set(ByVal Value As String)
        Setter("Phone2", Value)
      End Set
    End Property

    Public Overridable Property Fax1() As String Implements IApplicationOrganizationUnitAddress.Fax1
      Get
        Return Getter("Fax1")
      End Get
      Set(ByVal Value As String)
        Setter("Fax1", Value)
      End Set
    End Property

    Public Overridable Property Fax2() As String Implements IApplicationOrganizationUnitAddress.Fax2
      Get
        Return Getter("Fax2")
      End Get
      Set(ByVal Value As String)
        Setter("Fax2", Value)
      End Set
    End Property

    Public Overridable Property Email1() As String Implements IApplicationOrganizationUnitAddress.Email1
      Get
        Return Getter("Email1")
      End Get
      Set(ByVal Value As String)
        Setter("Email1", Value)
      End Set
    End Property

    Public Overridable Property Email2() As String Implements IApplicationOrganizationUnitAddress.Email2
      Get
        Return Getter("Email2")
      End Get
      Set(ByVal Value As String)
        Setter("Email2", Value)
      End Set
    End Property

    ''' <summary>
    ''' The Pay group from here through PayFax2, plus PayEmail1, PayEmail2 and PayCountryCode
    ''' further down, repeats the primary address fields under a "Pay" prefix with separate storage,
    ''' so setting one set never changes the other.
    ''' </summary>
    Public Overridable Property PayLabelName() As String Implements IApplicationOrganizationUnitAddress.PayLabelName
      Get
        Return Getter("PayLabelName")
      End Get
      Set(ByVal Value As String)
        Setter("PayLabelName", Value)
      End Set
    End Property

    Public Overridable Property PayAddress1() As String Implements IApplicationOrganizationUnitAddress.PayAddress1
      Get
        Return Getter("PayAddress1")
      End Get
      Set(ByVal Value As String)
        Setter("PayAddress1", Value)
      End Set
    End Property

    Public Overridable Property PayAddress2() As String Implements IApplicationOrganizationUnitAddress.PayAddress2
      Get
        Return Getter("PayAddress2")
      End Get
      Set(ByVal Value As String)
        Setter("PayAddress2", Value)
      End Set
    End Property

    Public Overridable Property PayAddress3() As String Implements IApplicationOrganizationUnitAddress.PayAddress3
      Get
        Return Getter("PayAddress3")
      End Get
      Set(ByVal Value As String)
        Setter("PayAddress3", Value)
      End Set
    End Property

    Public Overridable Property PayAddress4() As String Implements IApplicationOrganizationUnitAddress.PayAddress4
      Get
        Return Getter("PayAddress4")
      End Get
      Set(ByVal Value As String)
        Setter("PayAddress4", Value)
      End Set
    End Property

    Public Overridable Property PayCity() As String Implements IApplicationOrganizationUnitAddress.PayCity
      Get
        Return Getter("PayCity")
      End Get
      Set(ByVal Value As String)
        Setter("PayCity", Value)
      End Set
    End Property

    Public Overridable Property PayState() As String Implements IApplicationOrganizationUnitAddress.PayState
      Get
        Return Getter("PayState")
      End Get
      Set(ByVal Value As String)
        Setter("PayState", Value)
      End Set
    End Property

    Public Overridable Property PayPostalCode() As String Implements IApplicationOrganizationUnitAddress.PayPostalCode
      Get
        Return Getter("PayPostalCode")
      End Get
      Set(ByVal Value As String)
        Setter("PayPostalCode", Value)
      End Set
    End Property

    Public Overridable Property PayPhone1() As String Implements IApplicationOrganizationUnitAddress.PayPhone1
      Get
        Return Getter("PayPhone1")
      End Get
      Set(ByVal Value As String)
        Setter("PayPhone1", Value)
      End Set
    End Property

    Public Overridable Property PayPhone2() As String Implements IApplicationOrganizationUnitAddress.PayPhone2
      Get
        Return Getter("PayPhone2")
      End Get
      Set(ByVal Value As String)
        Setter("PayPhone2", Value)
      End Set
    End Property

    Public Overridable Property PayFax1() As String Implements IApplicationOrganizationUnitAddress.PayFax1
      Get
        Return Getter("PayFax1")
      End Get
      Set(ByVal Value As String)
        Setter("PayFax1", Value)
      End Set
    End Property

    Public Overridable Property PayFax2() As String Implements IApplicationOrganizationUnitAddress.PayFax2
      Get
        Return Getter("PayFax2")
      End Get
      Set(ByVal Value As String)
        Setter("PayFax2", Value)
      End Set
    End Property

    ''' <summary>System user id that added this record.</summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationOrganizationUnitAddress.AddedBy
      Get
        ' The audit properties have no setter, so callers cannot change them through this class;
        ' their values come only from the stored field data.
        Return Getter("AddedBy")
      End Get
    End Property

    ''' <summary>Date that this record was added.</summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationOrganizationUnitAddress.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    ''' <summary>System user id that last changed this record.</summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationOrganizationUnitAddress.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    ''' <summary>Date this record was last changed.</summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationOrganizationUnitAddress.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    ''' <summary>Number that uniquely identifies each revision of this record.</summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationOrganizationUnitAddress.ConcurrencyId
      Get
        ' ConcurrencyId is returned as Long from whatever Getter yields for that field name, so
        ' the stored value must convert to Long or the property read fails.
        Return Getter("ConcurrencyId")
      End Get
    End Property

    Public Overridable Property PayEmail1() As String Implements IApplicationOrganizationUnitAddress.PayEmail1
      Get
        Return Getter("PayEmail1")
      End Get
      Set(ByVal Value As String)
        Setter("PayEmail1", Value)
      End Set
    End Property

    Public Overridable Property PayEmail2() As String Implements IApplicationOrganizationUnitAddress.PayEmail2
      Get
        Return Getter("PayEmail2")
      End Get
      Set(ByVal Value As String)
        Setter("PayEmail2", Value)
      End Set
    End Property

    ''' <summary>
    ''' CountryCode holds an ICode object rather than text; CountryCodeString below is the
    ''' text-facing counterpart over the same "CountryCode" field.
    ''' </summary>
    Public Overridable Property CountryCode() As ICode Implements IApplicationOrganizationUnitAddress.CountryCode
      Get
        Return Getter("CountryCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("CountryCode", Value)
      End Set
    End Property

    Public Property CountryCodeString() As String
      Get
        ' Getter is called with an extra True argument and its result returned as a String, so
        ' this property reads the same field as CountryCode but in string form.
        Return Getter("CountryCode", True)
      End Get
      Set(ByVal Value As String)
        ' The setter reads the current CountryCode, calls its List with the given text to find the
        ' matching entry, and stores that entry's ToCodeObject result through the CountryCode
        ' property. The lookup goes through the existing code object, so if CountryCode is Nothing
        ' the member access throws before anything is stored.
        Me.CountryCode = Me.CountryCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property PayCountryCode() As ICode Implements IApplicationOrganizationUnitAddress.PayCountryCode
      Get
        Return Getter("PayCountryCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("PayCountryCode", Value)
      End Set
    End Property

    Public Property PayCountryCodeString() As String
      Get
        ' Same pattern as CountryCodeString but over the "PayCountryCode" field, keeping the
        ' payment country separate from the primary one.
        Return Getter("PayCountryCode", True)
      End Get
      Set(ByVal Value As String)
        ' Resolves the text through the current PayCountryCode's List, so that property must
        ' already hold an ICode; it never consults CountryCode.
        Me.PayCountryCode = Me.PayCountryCode.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' The getter and setter only touch _IsMailingAddress, with no Getter/Setter call, so the value
    ''' does not reach the row-backed field data.
    ''' </summary>
    Public Overridable Property IsMailingAddress() As Boolean Implements IApplicationOrganizationUnitAddress.IsMailingAddress
      Get
        Return _IsMailingAddress
      End Get
      Set(ByVal Value As Boolean)
        _IsMailingAddress = Value
      End Set
    End Property

    ''' <summary>
    ''' The getter and setter only touch _IsPaymentAddress, with no Getter/Setter call, so the value
    ''' does not reach the row-backed field data.
    ''' </summary>
    Public Overridable Property IsPaymentAddress() As Boolean Implements IApplicationOrganizationUnitAddress.IsPaymentAddress
      Get
        Return _IsPaymentAddress
      End Get
      Set(ByVal Value As Boolean)
        _IsPaymentAddress = Value
      End Set
    End Property

    ''' <summary>
    ''' Shared, so a caller can get the property layout for binding without an instance; the result
    ''' is filtered to bindable properties and ordered by the name list built here.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim Attrs As System.Attribute()
      Dim Props As PropertyDescriptorCollection
      ' Names(36) declares indices 0 through 36, so 37 slots, one for each Names assignment below.
      Dim Names(36) As String
      ' One slot is enough because only a single filter attribute, the BindableAttribute set
      ' below, is passed.
      Attrs = New System.Attribute(0) {}
      Names(0) = "OrganizationUnitId"
      Names(1) = "OrganizationId"
      Names(2) = "LabelName"
      Names(3) = "Address1"
      Names(4) = "Address2"
      Names(5) = "Address3"
      Names(6) = "Address4"
      Names(7) = "City"
      Names(8) = "State"
      Names(9) = "PostalCode"
      Names(10) = "Phone1"
      Names(11) = "Phone2"
      Names(12) = "Fax1"
      Names(13) = "Fax2"
      Names(14) = "Email1"
      Names(15) = "Email2"
      Names(16) = "PayLabelName"
      Names(17) = "PayAddress1"
      Names(18) = "PayAddress2"
      Names(19) = "PayAddress3"
      Names(20) = "PayAddress4"
      Names(21) = "PayCity"
      Names(22) = "PayState"
      Names(23) = "PayPostalCode"
      Names(24) = "PayPhone1"
      Names(25) = "PayPhone2"
      Names(26) = "PayFax1"
      Names(27) = "PayFax2"
      Names(28) = "AddedBy"
      Names(29) = "AddedOn"
      Names(30) = "ChangedBy"
      Names(31) = "ChangedOn"
      Names(32) = "ConcurrencyId"
      Names(33) = "PayEmail1"
      Names(34) = "PayEmail2"
      Names(35) = "CountryCode"
      Names(36) = "PayCountryCode"
      ' Bindable(True) as the filter means only properties that match it are returned by the
      ' property lookup below.
      Attrs(0) = New BindableAttribute(True)
      ' App.GetAPITypeForInterface picks the concrete API type registered for the interface, and
      ' TypeCache.GetProperties returns that type's properties that pass the attribute filter.
      Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAddress)), Attrs)
      ' PropertyDescriptorCollection.Sort with a string array puts matching properties first in
      ' the array's order and sorts the rest alphabetically after them. For example,
      ' OrganizationUnitId comes first and PayCountryCode comes 37th. IsMailingAddress and
      ' IsPaymentAddress are not in Names, so if they pass the filter they follow in alphabetical
      ' order.
      Return Props.Sort(Names)
    End Function

#End Region

  End Class

End Namespace
