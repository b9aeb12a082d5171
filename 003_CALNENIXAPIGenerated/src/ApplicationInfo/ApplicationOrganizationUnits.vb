Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.Attributes

Namespace ApplicationInfo
'''<summary>A collection of ApplicationOrganizationUnit objects.</summary>
<Serializable(), Bindable(True), Description("A collection of ApplicationOrganizationUnit objects."), ListBindable(True)>
Partial Public Class ApplicationOrganizationUnits
    Inherits BusinessObjectCollection
    Implements API.ApplicationInfo.IApplicationOrganizationUnits

#Region "Constructors"
    '''<summary>Creates a new collection of API.ApplicationInfo.ApplicationOrganizationUnits objects.</summary>
    Public Sub New()
        MyBase.New()
    End Sub
    '''<summary>Creates a new collection of API.ApplicationInfo.ApplicationOrganizationUnits objects for the given organization and organization unit.</summary>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    '''<summary>Overloaded constructor for a new API.ApplicationInfo.ApplicationOrganizationUnits with a name and a parent object.</summary>
    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    '''<summary>Overloaded constructor for a new API.ApplicationInfo.ApplicationOrganizationUnits fully defined by the serialization info.</summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Initialization of API.ApplicationInfo.ApplicationOrganizationUnits Object Metadata"
    Protected Overrides Sub InitializeClass()
        ' The default name applies only when none was given, so a name passed to the constructor
        ' is kept.
        If Me.Name.Length = 0 Then Me.Name = "ApplicationOrganizationUnits"

        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
        Me._ListInterface = GetType(API.ApplicationInfo.IApplicationOrganizationUnits)
        ' The concrete list and item types are looked up from the interfaces at run time, so they
        ' follow whatever App maps them to.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(API.ApplicationInfo.IApplicationOrganizationUnit)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region
#Region "Collection Base Functionality"
    '''<summary>Gets the API.ApplicationInfo.IApplicationOrganizationUnit at position nIndex.</summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationOrganizationUnit

        Get
            ' An index outside 0 to Count - 1 returns Nothing rather than throwing, so callers
            ' must check the result. With 3 items, index 3 or -1 gives Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationOrganizationUnit)
            Return Nothing
        End Get
    End Property
#End Region
#Region "Custom Fill methods"
    '''<summary>Fills a collection of API.ApplicationInfo.ApplicationOrganizationUnit objects.</summary>
    Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String)
        ' Earlier criteria are cleared first, so the fill is limited to just this organization and
        ' unit. The filters must be set before Fill() runs.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId )
        Filter.Add("OrganizationUnitId", OrganizationUnitId )
        Fill()
    End Sub
#End Region
#Region "Public Overloads Collection Methods"
    '''<summary>Adds an existing API.ApplicationInfo.IApplicationOrganizationUnit Item to the collection.</summary>
    Overloads Function Add(ByVal Item As API.ApplicationInfo.IApplicationOrganizationUnit) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        ' The returned position is the last slot, so adding to a collection of 3 items returns 3.
        Return Me.Count - 1
    End Function
    '''<summary>Adds a New API.ApplicationInfo.IApplicationOrganizationUnit Item to the collection.</summary>
    Overloads Function AddNew() As API.ApplicationInfo.IApplicationOrganizationUnit
        Return CType(MyBase.AddNew(), API.ApplicationInfo.IApplicationOrganizationUnit)
    End Function
    '''<summary>Creates (but does not add) a new API.ApplicationInfo.IApplicationOrganizationUnit.</summary> 
    Overloads Function CreateNew() As API.ApplicationInfo.IApplicationOrganizationUnit
        ' The created object is not in the collection until it is passed to Add.
        Dim Result As IBusinessObject = BaseCreateNew()
        Result.IsNewObjectFlag = True ' Flag that this object is new and not yet added to the collection.
        Return CType(Result, API.ApplicationInfo.IApplicationOrganizationUnit)
    End Function
    '''<summary>Removes the specified API.ApplicationInfo.IApplicationOrganizationUnit from the collection.</summary>
    Overloads Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationOrganizationUnit)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region
End Class
End Namespace
