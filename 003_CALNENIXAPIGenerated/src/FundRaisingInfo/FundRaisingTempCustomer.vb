' Represents one FundRaisingTempCustomer record as a business object. Every property reads or
' writes a named field through the inherited Getter and Setter, so the class keeps no fields of
' its own. The constructors hand a container, data row, schema or serialization data straight to
' BusinessObject. Each code-valued property has a string companion that reads the same field and
' sets it by looking the text up in a code list. ContainerType ties instances to
' FundRaisingTempCustomers, and the shared PropertyDescriptors returns the bindable properties in
' declaration order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
<Description("Fund Raising Temp Customer"), Serializable> _
Public Class FundRaisingTempCustomer
    Inherits BusinessObject
    Implements IFundRaisingTempCustomer

    ''' <summary>
    ''' Empty body, so only the implicit parameterless base constructor runs and no container, row
    ''' or schema is supplied.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes Nothing for the row, so the object is attached to a container without an existing
    ''' DataRow behind it.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Binds the object to both its owning collection and an existing row, which the Getter and
    ''' Setter calls below then work against.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
    ''' signature, paired with the Serializable attribute; all restoring is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Returns the collection type that holds these objects, so code working from the base class
    ''' can learn which collection class belongs to this record.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(FundRaisingTempCustomers)
      End Get
    End Property

    ''' <summary>
    ''' CLng converts whatever Getter returns: Nothing becomes 0, while a DBNull value would raise
    ''' an InvalidCastException.
    ''' </summary>
    Public Overridable Property FundRaisingTempCustomerId() As Int64 Implements IFundRaisingTempCustomer.FundRaisingTempCustomerId
      Get
        Return CLng(Getter("FundRaisingTempCustomerId"))
      End Get
      Set(ByVal Value As Int64)
        Setter("FundRaisingTempCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' CType leaves Nothing as Nothing and raises InvalidCastException for a stored object that
    ''' does not implement ICode.
    ''' </summary>
    Public Overridable Property RelationshipTypeCode() As ICode Implements IFundRaisingTempCustomer.RelationshipTypeCode
      Get
        Return CType(Getter("RelationshipTypeCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("RelationshipTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Reads the same RelationshipTypeCode field as the typed property, but passes True to Getter
    ''' and converts the result with CStr instead of casting to ICode.
    ''' </summary>
    Public Property RelationshipTypeCodeString() As String Implements IFundRaisingTempCustomer.RelationshipTypeCodeString
      Get
        Return CStr(Getter("RelationshipTypeCode", True))
      End Get
      Set(ByVal Value As String)
        ' The lookup goes through List on the code object the getter currently returns. The result
        ' of ToCodeObject is assigned through the typed property, so the write still ends in
        ' Setter("RelationshipTypeCode").
        RelationshipTypeCode = RelationshipTypeCode.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' This property and the string properties after it all follow one pattern. CStr turns a
    ''' Nothing field into Nothing, and the setter stores the value unchanged under the same field
    ''' name as the property.
    ''' </summary>
    Public Overridable Property FirstName() As String Implements IFundRaisingTempCustomer.FirstName
      Get
        Return CStr(Getter("FirstName"))
      End Get
      Set(ByVal Value As String)
        Setter("FirstName", Value)
      End Set
    End Property

    Public Overridable Property MiddleName() As String Implements IFundRaisingTempCustomer.MiddleName
      Get
        Return CStr(Getter("MiddleName"))
      End Get
      Set(ByVal Value As String)
        Setter("MiddleName", Value)
      End Set
    End Property

    Public Overridable Property LastName() As String Implements IFundRaisingTempCustomer.LastName
      Get
        Return CStr(Getter("LastName"))
      End Get
      Set(ByVal Value As String)
        Setter("LastName", Value)
      End Set
    End Property

    Public Overridable Property NamePrefix() As String Implements IFundRaisingTempCustomer.NamePrefix
      Get
        Return CStr(Getter("NamePrefix"))
      End Get
      Set(ByVal Value As String)
        Setter("NamePrefix", Value)
      End Set
    End Property

    Public Overridable Property NameSuffix() As String Implements IFundRaisingTempCustomer.NameSuffix
      Get
        Return CStr(Getter("NameSuffix"))
      End Get
      Set(ByVal Value As String)
        Setter("NameSuffix", Value)
      End Set
    End Property

    Public Overridable Property NameCredentials() As String Implements IFundRaisingTempCustomer.NameCredentials
      Get
        Return CStr(Getter("NameCredentials"))
      End Get
      Set(ByVal Value As String)
        Setter("NameCredentials", Value)
      End Set
    End Property

    Public Overridable Property LabelName() As String Implements IFundRaisingTempCustomer.LabelName
      Get
        Return CStr(Getter("LabelName"))
      End Get
      Set(ByVal Value As String)
        Setter("LabelName", Value)
      End Set
    End Property

    Public Overridable Property SearchName() As String Implements IFundRaisingTempCustomer.SearchName
      Get
        Return CStr(Getter("SearchName"))
      End Get
      Set(ByVal Value As String)
        Setter("SearchName", Value)
      End Set
    End Property

    Public Overridable Property Nickname() As String Implements IFundRaisingTempCustomer.Nickname
      Get
        Return CStr(Getter("Nickname"))
      End Get
      Set(ByVal Value As String)
        Setter("Nickname", Value)
      End Set
    End Property

    Public Overridable Property BadgeName() As String Implements IFundRaisingTempCustomer.BadgeName
      Get
        Return CStr(Getter("BadgeName"))
      End Get
      Set(ByVal Value As String)
        Setter("BadgeName", Value)
      End Set
    End Property

    Public Overridable Property PrimaryEmail() As String Implements IFundRaisingTempCustomer.PrimaryEmail
      Get
        Return CStr(Getter("PrimaryEmail"))
      End Get
      Set(ByVal Value As String)
        Setter("PrimaryEmail", Value)
      End Set
    End Property

    Public Overridable Property PrimaryHomePhone() As String Implements IFundRaisingTempCustomer.PrimaryHomePhone
      Get
        Return CStr(Getter("PrimaryHomePhone"))
      End Get
      Set(ByVal Value As String)
        Setter("PrimaryHomePhone", Value)
      End Set
    End Property

    Public Overridable Property PrimaryWorkPhone() As String Implements IFundRaisingTempCustomer.PrimaryWorkPhone
      Get
        Return CStr(Getter("PrimaryWorkPhone"))
      End Get
      Set(ByVal Value As String)
        Setter("PrimaryWorkPhone", Value)
      End Set
    End Property

    Public Overridable Property CompanyName() As String Implements IFundRaisingTempCustomer.CompanyName
      Get
        Return CStr(Getter("CompanyName"))
      End Get
      Set(ByVal Value As String)
        Setter("CompanyName", Value)
      End Set
    End Property

    Public Overridable Property Address1() As String Implements IFundRaisingTempCustomer.Address1
      Get
        Return CStr(Getter("Address1"))
      End Get
      Set(ByVal Value As String)
        Setter("Address1", Value)
      End Set
    End Property

    Public Overridable Property Address2() As String Implements IFundRaisingTempCustomer.Address2
      Get
        Return CStr(Getter("Address2"))
      End Get
      Set(ByVal Value As String)
        Setter("Address2", Value)
      End Set
    End Property

    Public Overridable Property Address3() As String Implements IFundRaisingTempCustomer.Address3
      Get
        Return CStr(Getter("Address3"))
      End Get
      Set(ByVal Value As String)
        Setter("Address3", Value)
      End Set
    End Property

    Public Overridable Property Address4() As String Implements IFundRaisingTempCustomer.Address4
      Get
        Return CStr(Getter("Address4"))
      End Get
      Set(ByVal Value As String)
        Setter("Address4", Value)
      End Set
    End Property

    Public Overridable Property City() As String Implements IFundRaisingTempCustomer.City
      Get
        Return CStr(Getter("City"))
      End Get
      Set(ByVal Value As String)
        Setter("City", Value)
      End Set
    End Property

    Public Overridable Property State() As String Implements IFundRaisingTempCustomer.State
      Get
        Return CStr(Getter("State"))
      End Get
      Set(ByVal Value As String)
        Setter("State", Value)
      End Set
    End Property

    Public Overridable Property PostalCode() As String Implements IFundRaisingTempCustomer.PostalCode
      Get
        Return CStr(Getter("PostalCode"))
      End Get
      Set(ByVal Value As String)
        Setter("PostalCode", Value)
      End Set
    End Property

    Public Overridable Property CountryCode() As String Implements IFundRaisingTempCustomer.CountryCode
      Get
        Return CStr(Getter("CountryCode"))
      End Get
      Set(ByVal Value As String)
        Setter("CountryCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Same typed-code pattern as RelationshipTypeCode. A non-ICode value in the field makes the
    ''' CType cast fail.
    ''' </summary>
    Public Overridable Property AddressTypeCode() As ICode Implements IFundRaisingTempCustomer.AddressTypeCode
      Get
        Return CType(Getter("AddressTypeCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("AddressTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Mirrors RelationshipTypeCodeString: reads the field with the True flag, and writes by
    ''' looking the text up through the current AddressTypeCode's List.
    ''' </summary>
    Public Property AddressTypeCodeString() As String Implements IFundRaisingTempCustomer.AddressTypeCodeString
      Get
        Return CStr(Getter("AddressTypeCode", True))
      End Get
      Set(ByVal Value As String)
        AddressTypeCode = AddressTypeCode.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' This and the other audit properties below have no setter, so neither this class nor
    ''' IFundRaisingTempCustomer lets callers assign them through these properties.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingTempCustomer.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    ''' <summary>
    ''' CDate raises InvalidCastException if the field holds DBNull. A Nothing value becomes the
    ''' default DateTime.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IFundRaisingTempCustomer.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingTempCustomer.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IFundRaisingTempCustomer.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    ''' <summary>
    ''' Read-only like the audit fields, so callers can read the concurrency value but cannot assign
    ''' it here.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IFundRaisingTempCustomer.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' Shared, so it needs no instance. It looks up the bindable property descriptors of the API
    ''' type registered for IFundRaisingTempCustomer and returns them reordered to match Names.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Thirty names in the same order as the properties are declared. RelationshipTypeCodeString
      ' and AddressTypeCodeString are not listed, so if the lookup returns descriptors for them,
      ' they are placed after all named ones.
      Dim Names() As String = {
        "FundRaisingTempCustomerId",
        "RelationshipTypeCode",
        "FirstName",
        "MiddleName",
        "LastName",
        "NamePrefix",
        "NameSuffix",
        "NameCredentials",
        "LabelName",
        "SearchName",
        "Nickname",
        "BadgeName",
        "PrimaryEmail",
        "PrimaryHomePhone",
        "PrimaryWorkPhone",
        "CompanyName",
        "Address1",
        "Address2",
        "Address3",
        "Address4",
        "City",
        "State",
        "PostalCode",
        "CountryCode",
        "AddressTypeCode",
        "AddedBy",
        "AddedOn",
        "ChangedBy",
        "ChangedOn",
        "ConcurrencyId"
      }
      ' Passed as the attribute filter to GetProperties, so the lookup is limited to properties
      ' matching BindableAttribute(True).
      Dim Attributes() As Attribute = {
                New BindableAttribute(True)
            }
      ' The type comes from Global.App.GetAPITypeForInterface for the interface rather than from
      ' GetType(FundRaisingTempCustomer), and the descriptors come from Global.App.TypeCache.
      Dim Properties As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingTempCustomer)), Attributes)
      ' PropertyDescriptorCollection.Sort returns a new collection. Names found in the array come
      ' first in array order (FundRaisingTempCustomerId first, ConcurrencyId thirtieth), and any
      ' other descriptors follow in the collection's default order.
      Return Properties.Sort(Names)
    End Function
  End Class

End Namespace
