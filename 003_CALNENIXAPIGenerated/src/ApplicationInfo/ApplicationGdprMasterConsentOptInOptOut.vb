' Wraps one consent opt-in/opt-out record as a business object. Its data properties read and write
' through the base class's Getter and Setter, keyed by property name, so those names must match
' the schema built by the ApplicationGdprMasterConsentOptInOptOuts collection. ContainerType ties
' each item to that collection type. The shared PropertyDescriptors function supplies the bindable
' properties in a fixed order, and the collection reaches it by reflection. Audit and concurrency
' fields are read-only here.
Imports CALNENIX.API.Core

Namespace ApplicationInfo
'''<summary>
'''Application Gdpr Master Consent Opt In Opt Out
'''</summary>
<Serializable(), System.ComponentModel.Description("Application Gdpr Master Consent Opt In Opt Out")> _
Public Class ApplicationGdprMasterConsentOptInOptOut
  Inherits BusinessObject
  Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut

  ' Constructors
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    ' Passes Nothing as the row, so the object is attached to a container without row data; the
    ' overload below supplies one.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  ' Container
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Returns the collection class rather than the item class, naming the list type that owns
      ' this item.
      Return GetType(ApplicationGdprMasterConsentOptInOptOuts)
    End Get
  End Property

  ' Member properties
  Public Overridable Property ApplicationGdprMasterConsentOptInOptOutId() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut.ApplicationGdprMasterConsentOptInOptOutId
    Get
      ' If Getter returns Nothing, CInt yields 0 rather than throwing; the same VB conversion
      ' rules give Nothing from CStr, False from CBool and the default Date from CDate in the
      ' getters below.
      Return CInt(Getter("ApplicationGdprMasterConsentOptInOptOutId"))
    End Get
    Set(ByVal Value As Integer)
      Setter("ApplicationGdprMasterConsentOptInOptOutId", Value)
    End Set
  End Property

  Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut.MasterCustomerId
    Get
      Return CStr(Getter("MasterCustomerId"))
    End Get
    Set(ByVal Value As String)
      Setter("MasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut.SubCustomerId
    Get
      Return CInt(Getter("SubCustomerId"))
    End Get
    Set(ByVal Value As Integer)
      Setter("SubCustomerId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Has no Implements clause; the interface exposes the category only through DataCategoryString
  ''' below.
  ''' </summary>
  Public Overridable Property DataCategory() As CALNENIX.API.Core.ICode
    Get
      Return DirectCast(Getter("DataCategory"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("DataCategory", Value)
    End Set
  End Property

  Public Property DataCategoryString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut.DataCategoryString
    Get
      ' Uses the two-argument Getter with True, a different overload from the one DataCategory
      ' uses, and converts the result to a string.
      Return CStr(Getter("DataCategory", True))
    End Get
    Set(ByVal Value As String)
      ' Reads the current DataCategory to reach its List, looks the string up there and stores the
      ' resulting code object, so a DataCategory object must already be present before this setter
      ' runs.
      DataCategory = DataCategory.List.Item(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property OptInOptOutFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut.OptInOptOutFlag
    Get
      Return CBool(Getter("OptInOptOutFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("OptInOptOutFlag", Value)
    End Set
  End Property

  Public Overridable Property OptInDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut.OptInDate
    Get
      Return CDate(Getter("OptInDate"))
    End Get
    Set(ByVal Value As Date)
      Setter("OptInDate", Value)
    End Set
  End Property

  Public Overridable Property OptOutDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut.OptOutDate
    Get
      Return CDate(Getter("OptOutDate"))
    End Get
    Set(ByVal Value As Date)
      Setter("OptOutDate", Value)
    End Set
  End Property

  ''' <summary>
  ''' No setters here; AddedBy, AddedOn and ConcurrencyId get default values from the collection's
  ''' schema instead.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date
    Get
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Integer
    Get
      Return CInt(Getter("ConcurrencyId"))
    End Get
  End Property

  ''' <summary>
  ''' Child collection of history records, which the collection's schema links to this record by
  ''' ApplicationGdprMasterConsentOptInOptOutId.
  ''' </summary>
  Public Overridable ReadOnly Property ConsentOptInOptOutHistories() As CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories
    Get
      Return DirectCast(Getter("ConsentOptInOptOutHistories"), CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories)
    End Get
  End Property

  ''' <summary>
  ''' Friend, so only code in the same assembly can assign it; it starts empty and HelpText only
  ''' reads it.
  ''' </summary>
  Friend _HelpText As String = String.Empty
  Public Overridable ReadOnly Property HelpText() As String
    Get
      Return _HelpText
    End Get
  End Property

  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' Dim sortOrder(11) declares indexes 0 through 11, twelve names; HelpText and
    ' ConsentOptInOptOutHistories are not among them.
    Dim sortOrder(11) As String
    Dim attributes(0) As System.Attribute
    sortOrder(0) = "ApplicationGdprMasterConsentOptInOptOutId"
    sortOrder(1) = "MasterCustomerId"
    sortOrder(2) = "SubCustomerId"
    sortOrder(3) = "DataCategory"
    sortOrder(4) = "OptInOptOutFlag"
    sortOrder(5) = "OptInDate"
    sortOrder(6) = "OptOutDate"
    sortOrder(7) = "AddedBy"
    sortOrder(8) = "AddedOn"
    sortOrder(9) = "ChangedBy"
    sortOrder(10) = "ChangedOn"
    sortOrder(11) = "ConcurrencyId"
    attributes(0) = New System.ComponentModel.BindableAttribute(True)
    ' Resolves the API type from the interface instead of naming this class, and requests only
    ' properties matching Bindable(True).
    Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut)), attributes)
    ' PropertyDescriptorCollection.Sort puts the listed names first in array order and sorts any
    ' remaining properties after them alphabetically.
    Return pdc.Sort(sortOrder)
  End Function

End Class
End Namespace
