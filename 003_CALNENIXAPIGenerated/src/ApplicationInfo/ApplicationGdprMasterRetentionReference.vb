' Exposes one GDPR master retention reference record as a bindable business object. Each typed
' property reads and writes a named value through the base class Getter and Setter, and the
' property's own name is the key. Constructors hand their container, data row, schema or
' serialization state straight to the base class. ContainerType names the collection type that
' holds these objects, and the shared PropertyDescriptors method gives data binding a fixed column
' order. Identity, customer, email, address and name fields are writable, while the audit fields
' and ConcurrencyId are read-only here.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace ApplicationInfo

  ''' <summary>
  ''' Serializable pairs with the serialization constructor below so the object can go through .NET
  ''' binary serialization, and Description supplies a readable caption for component tooling.
  ''' </summary>
  <Serializable()> <Description("Application Gdpr Master Retention Reference")>
  Public Class ApplicationGdprMasterRetentionReference
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passing Nothing as the row gives an object attached to a collection but with no backing
      ' DataRow; use the two-argument overload when a row already exists.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container and no row.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#Region " Serialization "
    ''' <summary>
    ''' Deserialization constructor. It needs this exact signature for the runtime to rebuild the
    ''' object from SerializationInfo, and all state handling is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Names the collection class that holds these objects, so the base class can get from an item
    ''' to its list type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(CALNENIX.API.Generated.ApplicationInfo.ApplicationGdprMasterRetentionReferences)
      End Get
    End Property

    ''' <summary>
    ''' Every property uses its own name as the Getter and Setter key. Renaming a property therefore
    ''' also means changing the string here and the matching entry in the PropertyDescriptors array.
    ''' </summary>
    Public Overridable Property ApplicationGdprMasterRetentionReferenceId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.ApplicationGdprMasterRetentionReferenceId
      Get
        Return CStr(Me.Getter("ApplicationGdprMasterRetentionReferenceId"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("ApplicationGdprMasterRetentionReferenceId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.MasterCustomerId
      Get
        Return CStr(Me.Getter("MasterCustomerId"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.SubCustomerId
      Get
        Return CStr(Me.Getter("SubCustomerId"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("SubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property EmailAddress As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.EmailAddress
      Get
        Return CStr(Me.Getter("EmailAddress"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("EmailAddress", Value)
      End Set
    End Property

    Public Overridable Property Address1 As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.Address1
      Get
        Return CStr(Me.Getter("Address1"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Address1", Value)
      End Set
    End Property

    Public Overridable Property Address2 As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.Address2
      Get
        Return CStr(Me.Getter("Address2"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Address2", Value)
      End Set
    End Property

    Public Overridable Property Address3 As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.Address3
      Get
        Return CStr(Me.Getter("Address3"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Address3", Value)
      End Set
    End Property

    Public Overridable Property Address4 As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.Address4
      Get
        Return CStr(Me.Getter("Address4"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Address4", Value)
      End Set
    End Property

    Public Overridable Property City As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.City
      Get
        Return CStr(Me.Getter("City"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("City", Value)
      End Set
    End Property

    Public Overridable Property State As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.State
      Get
        Return CStr(Me.Getter("State"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("State", Value)
      End Set
    End Property

    Public Overridable Property PostalCode As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.PostalCode
      Get
        Return CStr(Me.Getter("PostalCode"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("PostalCode", Value)
      End Set
    End Property

    Public Overridable Property FirstName As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.FirstName
      Get
        Return CStr(Me.Getter("FirstName"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("FirstName", Value)
      End Set
    End Property

    Public Overridable Property LastName As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.LastName
      Get
        Return CStr(Me.Getter("LastName"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("LastName", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties have no setter, so through this class they can only be
    ''' read, never assigned.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.AddedBy
      Get
        Return CStr(Me.Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.AddedOn
      Get
        ' CDate converts whatever the Getter returns to Date, so a stored value that is neither a
        ' date nor a date string raises InvalidCastException here.
        Return CDate(Me.Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.ChangedBy
      Get
        Return CStr(Me.Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.ChangedOn
      Get
        Return CDate(Me.Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference.ConcurrencyId
      Get
        Return CStr(Me.Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' Returns descriptors only for the Bindable(True) properties of whatever concrete type App
    ''' maps the interface to, ordered for binding grids.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' This list sets the display order and must use the same names as the properties above.
      Dim properties() As String = {"ApplicationGdprMasterRetentionReferenceId", "MasterCustomerId", "SubCustomerId", "EmailAddress", "Address1", "Address2", "Address3", "Address4", "City", "State", "PostalCode", "FirstName", "LastName", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
      Dim attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
      Dim descriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference)), attributes)
      ' PropertyDescriptorCollection.Sort with a name array places the named properties first, in
      ' array order, and sorts any others alphabetically after them, so a bindable property left
      ' out of the array still appears, but at the end.
      Return descriptors.Sort(properties)
    End Function


  End Class
End Namespace
