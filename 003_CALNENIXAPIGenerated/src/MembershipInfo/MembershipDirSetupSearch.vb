' Wraps one membership-directory search parameter record as a business object, storing and
' fetching every value through the base class's Getter and Setter keyed by a name string. The
' constructors pass one of four inputs straight to the base: nothing, a container collection with
' an optional data row, a schema, or serialization data. ContainerType ties the record to the
' MembershipDirSetupSearches collection type. The shared PropertyDescriptors function supplies the
' bindable properties in a fixed order for data-binding consumers.
#Region "  Imports  "

Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports System.ComponentModel

#End Region

Namespace MembershipInfo

#Region "  Membership Dir Setup Search  "

  ''' <summary>
  ''' Serializable, together with the info and context constructor below, lets the base class
  ''' rebuild instances from serialized data.
  ''' </summary>
  <Serializable(), _
  System.ComponentModel.Description("Membership Dir Setup Search")> _
  Public Class MembershipDirSetupSearch
    Inherits BusinessObject
    Implements IMembershipDirSetupSearch

#Region "  Constructors  "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the base receives a container but no existing data row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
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

#Region "   Base Type  "

    ''' <summary>
    ''' Names the collection type that holds these records, so it must change along with that
    ''' collection class if either is renamed.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(MembershipDirSetupSearches)
      End Get
    End Property

#End Region

#Region "  Membership Dir Setup Search Properties  "

    ''' <summary>
    ''' Each key string passed to Getter and Setter equals its property name, and those names must
    ''' also match the entries in the sort array of PropertyDescriptors when renaming.
    ''' </summary>
    Public Overridable Property MembershipDirSetupSearchId() As Long
      Get
        Return CType(Getter("MembershipDirSetupSearchId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("MembershipDirSetupSearchId", Value)
      End Set
    End Property

    Public Overridable Property MembershipDirSetupId() As Long
      Get
        Return CType(Getter("MembershipDirSetupId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("MembershipDirSetupId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Only this property and SortOrder carry an Implements clause for IMembershipDirSetupSearch in
    ''' this class.
    ''' </summary>
    Public Overridable Property ParameterName() As String Implements API.MembershipInfo.IMembershipDirSetupSearch.ParameterName
      Get
        Return CType(Getter("ParameterName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ParameterName", Value)
      End Set
    End Property

    Public Overridable Property CaptionText() As String
      Get
        Return CType(Getter("CaptionText"), String)
      End Get
      Set(ByVal Value As String)
        Setter("CaptionText", Value)
      End Set
    End Property

    Public Overridable Property AdvancedFilterFlag() As Boolean
      Get
        Return CType(Getter("AdvancedFilterFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("AdvancedFilterFlag", Value)
      End Set
    End Property

    Public Overridable Property AllowMultipleSelections() As Boolean
      Get
        Return CType(Getter("AllowMultipleSelections"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("AllowMultipleSelections", Value)
      End Set
    End Property

    ''' <summary>
    ''' Reads the same "DataSource" key as DataSourceString but casts the result to the ICode object
    ''' rather than to a string.
    ''' </summary>
    Public Overridable Property DataSource() As ICode
      Get
        Return DirectCast(Getter("DataSource"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("DataSource", Value)
      End Set
    End Property

    <Bindable(True)> _
    Public Property DataSourceString() As String
      Get
        ' Passes True as a second argument to Getter for the "DataSource" key and casts whatever
        ' comes back to String, giving binding a string-typed view beside the ICode in DataSource.
        Return CType(Getter("DataSource", True), String)
      End Get
      Set(ByVal Value As String)
        ' Setting by text looks Value up in the List reached from the current DataSource, converts
        ' the found item with ToCodeObject, and assigns it through the DataSource property, so the
        ' raw string is never stored directly.
        DataSource = DataSource.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property DataSourceText() As String
      Get
        Return CType(Getter("DataSourceText"), String)
      End Get
      Set(ByVal Value As String)
        Setter("DataSourceText", Value)
      End Set
    End Property

    Public Overridable Property PrefilterFlag() As Boolean
      Get
        Return CType(Getter("PrefilterFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("PrefilterFlag", Value)
      End Set
    End Property

    Public Overridable Property PrefilterValue() As String
      Get
        Return CType(Getter("PrefilterValue"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PrefilterValue", Value)
      End Set
    End Property

    Public Overridable Property PrefilterQueryString() As String
      Get
        Return CType(Getter("PrefilterQueryString"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PrefilterQueryString", Value)
      End Set
    End Property

    ''' <summary>
    ''' AddedBy through ConcurrencyId have getters only, and this class offers no way to set them,
    ''' so their values come from whatever fills the base's storage.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As String
      Get
        Return CType(Getter("ConcurrencyId"), String)
      End Get
    End Property

    Public Overridable Property SortOrder() As Integer Implements API.MembershipInfo.IMembershipDirSetupSearch.SortOrder
      Get
        Return CType(Getter("SortOrder"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("SortOrder", Value)
      End Set
    End Property

    ''' <summary>
    ''' DisplayByDefault is typed and cast as Integer, unlike the Boolean flag properties above.
    ''' </summary>
    Public Overridable Property DisplayByDefault() As Integer
      Get
        Return CType(Getter("DisplayByDefault"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("DisplayByDefault", Value)
      End Set
    End Property

    ''' <summary>
    ''' Fetches the properties of the type that App maps to IMembershipDirSetupSearch, filtered by
    ''' the attribute array, then orders them by the name array.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Despite its name, this array holds BindableAttribute(True), so the request is filtered on
      ' Bindable(True).
      Dim lReadOnlyAttribute As Attribute() = {New BindableAttribute(True)}
      Dim lReturnValue As PropertyDescriptorCollection
      Dim lProperties As PropertyDescriptorCollection

      ' An upper bound of 17 gives 18 slots, indices 0 through 17, one for each name assigned
      ' below.
      Dim lSortOrder(17) As String

      lSortOrder(0) = "MembershipDirSetupSearchId"
      lSortOrder(1) = "MembershipDirSetupId"
      lSortOrder(2) = "ParameterName"
      lSortOrder(3) = "CaptionText"
      lSortOrder(4) = "AdvancedFilterFlag"
      lSortOrder(5) = "AllowMultipleSelections"
      lSortOrder(6) = "DataSource"
      lSortOrder(7) = "DataSourceText"
      lSortOrder(8) = "PrefilterFlag"
      lSortOrder(9) = "PrefilterValue"
      lSortOrder(10) = "PrefilterQueryString"
      lSortOrder(11) = "AddedBy"
      lSortOrder(12) = "AddedOn"
      lSortOrder(13) = "ChangedBy"
      lSortOrder(14) = "ChangedOn"
      lSortOrder(15) = "ConcurrencyId"
      lSortOrder(16) = "SortOrder"
      lSortOrder(17) = "DisplayByDefault"

      lProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMembershipDirSetupSearch)), lReadOnlyAttribute)
      ' Sort with a name array returns a new collection with the named properties first, in array
      ' order, and any others after them alphabetically. For example, DataSourceString, which is
      ' absent from the array, would follow DisplayByDefault if it is returned.
      lReturnValue = lProperties.Sort(lSortOrder)

      Return lReturnValue
    End Function

#End Region

  End Class

#End Region

End Namespace
