Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations

Namespace MarketingInfo

  ''' <summary>
  ''' One row of MKT_RELATED_LIST, pairing ListCode with RelatedListCode within an organization and
  ''' unit. Columns, keys and the link to the list master are defined in the schema built by
  ''' MarketingRelatedLists, not in this class.
  ''' </summary>
  <Serializable(), _
   Description("Marketing Related List")> _
  Public Class MarketingRelatedList
    Inherits BusinessObject
    Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList
  
    ''' <summary>
    ''' These fields back the transient properties. They bypass Getter and Setter, and their schema
    ''' entries have no ColumnName.
    ''' </summary>
    Friend _RecordCount As Long
    Friend _Description As String
    ''' <summary>
    ''' Department has no setter, so it reads String.Empty unless code in this assembly assigns the
    ''' field.
    ''' </summary>
    Friend _Department As String = String.Empty
  
    '----------------------------------------------
    ' Inherited methods overridden by the subclass  
    '----------------------------------------------
    Public Sub New()
      MyBase.New
    End Sub
  
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub
  
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
  
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
  
#If TARGET_OS <> "LINUX" Then
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub 'New
#End If
  
    ''' <summary>
    ''' The base class uses this type to reach the collection whose InitializeSchema defines this
    ''' object's properties.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(MarketingRelatedLists)
      End Get
    End Property
  
    '---------------------------------------------------------
    ' Property accessors for scalar properties.
    ' Direct translation of project-specific DB schema to .NET type (includes enumerations).  
    '---------------------------------------------------------
    '''<summary>
    ''' This value property displays the organization ID.
    '''</summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property
  
    '''<summary>
    ''' This value property displays the Org Unit ID.
    '''</summary>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
  
    '''<summary>
    ''' This value property allows for the setting of the Exclusion flag.
    '''</summary>
    Public Overridable Property ExclusionFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.ExclusionFlag
      Get
        ' A Nothing from Getter converts to False here rather than failing.
        Return CType(Getter("ExclusionFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ExclusionFlag", Value)
      End Set
    End Property
  
    '''<summary>
    ''' This value property displays the name of the person who added the record.
    '''</summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.AddedBy
      Get
        ' The audit and concurrency properties have no setter, so they can only be read through
        ' this class.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property
  
    '''<summary>
    ''' This value property displays the date the record was added.
    '''</summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property
  
    '''<summary>
    ''' This value property displays the name of the person who last modified the record.
    '''</summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property
  
    '''<summary>
    ''' This value property displays the date the record was last modified.
    '''</summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property
  
    '''<summary>
    ''' This value property displays the concurrency ID.
    '''</summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property
  
    '''<summary>
    ''' This value property displays the list code.
    '''</summary>
    Public Overridable Property ListCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.ListCode
      Get
        Return CType(Getter("ListCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ListCode", Value)
      End Set
    End Property
  
    '''<summary>
    ''' This value property displays the related list code.
    '''</summary>
    Public Overridable Property RelatedListCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.RelatedListCode
      Get
        Return CType(Getter("RelatedListCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("RelatedListCode", Value)
      End Set
    End Property
  
    '---------------------------------------------------------
    ' Property accessors for component or reference properties.
    ' May return a single child object, a child collection, a 
    '   parent object, or a cross reference collection.
    '---------------------------------------------------------
    '''<summary>
    ''' This list property displays information about the marketing list.
    '''</summary>
    Public Overridable ReadOnly Property MarketingListInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.MarketingListInfo
      Get
        ' Resolved through the schema relationship that matches this row's RelatedListCode, not
        ' ListCode, to the master's ListCode, so it describes the related list. The relationship
        ' allows zero or one match.
        Return CType(Getter("MarketingListInfo"), CALNENIX.API.MarketingInfo.IMarketingListMaster)
      End Get
    End Property
  
    '''<summary>
    ''' This transient property displays the record count.
    '''</summary>
    Public Overridable Property RecordCount() As Long Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.RecordCount
      Get
        Return _RecordCount
      End Get
      Set(ByVal Value As Long)
        _RecordCount = Value
      End Set
    End Property
  
    '''<summary>
    ''' This transient property displays the description.
    '''</summary>
    Public Overridable Property Description() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.Description
      Get
        Return _Description
      End Get
      Set(ByVal Value As String)
        _Description = Value
      End Set
    End Property
  
    '''<summary>
    ''' This transient property displays the department.
    '''</summary>
    Public Overridable ReadOnly Property Department() As String Implements CALNENIX.API.MarketingInfo.IMarketingRelatedList.Department
      Get
        Return _Department
      End Get
    End Property
  
    '---------------------------------------------
    ' Public methods to provide properties access.  
    '---------------------------------------------
    'Added to allow access to property information at the class level
    'rather than an individual instance.
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' An upper bound of 9 gives ten slots, one per persisted scalar property, and this list sets
      ' the order of the returned descriptors. A new persisted property needs its own slot and a
      ' larger bound.
      Dim OrderByList(9) As String
      Dim Attributes(0) As Attribute
      OrderByList(0) = "OrganizationId"
      OrderByList(1) = "OrganizationUnitId"
      OrderByList(2) = "ExclusionFlag"
      OrderByList(3) = "AddedBy"
      OrderByList(4) = "AddedOn"
      OrderByList(5) = "ChangedBy"
      OrderByList(6) = "ChangedOn"
      OrderByList(7) = "ConcurrencyId"
      OrderByList(8) = "ListCode"
      OrderByList(9) = "RelatedListCode"
      ' Descriptors are requested with a Bindable(True) attribute filter. The type comes from the
      ' interface through App, so a type registered for the interface is used.
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Get cached properties from App object
      With App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedList)), Attributes)
        ' Sort properties based on current sequence
        Return .Sort(OrderByList)
      End With
    End Function
  
  End Class 'MarketingRelatedList
  
End Namespace
