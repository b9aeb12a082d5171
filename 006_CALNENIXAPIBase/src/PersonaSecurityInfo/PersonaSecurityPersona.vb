' Manages a persona's menu bar held in MemberMenus. It lists command names from those menus,
' copies menu trees into them from the persona's full menu collection or its base menu collection,
' deletes subtrees, and can rebuild the bar from the base set. Both source collections are created
' lazily once per instance and must be filled by FillPersonaMenu or FillPersonaMenuBase before the
' copy methods look items up. Copying recurses, placing each copied item under the new id of its
' copied parent. Changing the organization clears the unit.
Imports System.Web
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo

  <Serializable()> _
  Public Class PersonaSecurityPersona
    Inherits Generated.PersonaSecurityInfo.PersonaSecurityPersona

    Private _IsSelected As Boolean
    Private _NonMembers As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers
    'Added Persona Menus Collection.
    Private _PersonaMenu As DataView
    ''' <summary>
    ''' Created on first access and refilled by the Fill methods; the copy methods and
    ''' AddMenu/AddMenuBase find source items here.
    ''' </summary>
    Private _AllPersonaMenus As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus
    Private _AllPersonaMenusBase As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBases

#Region "Constructors"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
      SetEditability()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
      MyBase.New(Container)
      SetEditability()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
      SetEditability()
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
      SetEditability()
    End Sub
#End Region

#Region "Methods and Properties"
    'e-20347
    Public Overrides Function GetApplicationNames() As System.Collections.ArrayList
      ' Lowercased CommandName of each member menu whose CommandType is "form" in any case;
      ' duplicates are kept and order follows MemberMenus.
      Dim lstApplications As New System.Collections.ArrayList

      For Each oPersonaMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu In MemberMenus
        If oPersonaMenu.CommandType.ToLower = "form" Then
          lstApplications.Add(oPersonaMenu.CommandName.ToLower)
        End If
      Next

      Return lstApplications
    End Function

    ''' <summary>
    ''' Same scan as GetApplicationNames, for CommandType "other".
    ''' </summary>
    Public Overrides Function GetOtherCommandNames() As System.Collections.ArrayList
      Dim lstOtherCommands As New System.Collections.ArrayList

      For Each oPersonaMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu In MemberMenus
        If oPersonaMenu.CommandType.ToLower = "other" Then
          lstOtherCommands.Add(oPersonaMenu.CommandName.ToLower)
        End If
      Next

      Return lstOtherCommands
    End Function

    ''' <summary>
    ''' Resets the menu bar to the base configuration
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>e-20923</remarks>
    Public Overrides Function ResetMenubarToBaseConfiguration() As Boolean
      Dim oParentMenuIds() As Core.IBusinessObject
      Dim lParentMenuId As Long = 0
      Dim oPersonaMenuBase As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase

      ' Top-level base items have ParentMenuId 0; if there are none, False is returned before the
      ' existing menus are touched.
      FillPersonaMenuBase(PersonaCode)
      oParentMenuIds = AllPersonaMenusBase.FindAll("ParentMenuId", lParentMenuId)

      If oParentMenuIds.Length = 0 Then
        Return False
      End If

      ' Only now are all member menus removed; each top-level base tree is copied under parent 0
      ' and the result is saved.
      MemberMenus.RemoveAll()

      For i As Integer = 0 To oParentMenuIds.Length - 1
        oPersonaMenuBase = CType(oParentMenuIds(i), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase)
        ' lParentMenuId is reused to hold the source item's id, not a parent id.
        lParentMenuId = oPersonaMenuBase.MenuId
        AssignMenusBase(0, lParentMenuId)
      Next

      MemberMenus.Save()
      Return True
    End Function

    ''' <summary>
    ''' Empties the collection and its filter, then fills only when all three keys are non-empty,
    ''' otherwise it stays empty; the arguments must not be Nothing, since Length is read.
    ''' </summary>
    Public Overrides Sub FillPersonaMenu(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal PersonaCode As String)
      Dim oPersonaMenus As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus = AllPersonaMenus

      oPersonaMenus.Clear()
      oPersonaMenus.Filter.Reset()
      If OrgId.Length > 0 AndAlso OrgUnitId.Length > 0 AndAlso PersonaCode.Length > 0 Then
        oPersonaMenus.Filter.Add("PersonaCode", PersonaCode)
        oPersonaMenus.Filter.Add("OrganizationId", OrgId)
        oPersonaMenus.Filter.Add("OrganizationUnitId", OrgUnitId)
        oPersonaMenus.Fill(True, True, False)
      End If

      oPersonaMenus = Nothing
    End Sub

    Public Overrides Sub FillPersonaMenuBase(ByVal PersonaCode As String)
      Dim oPersonaMenus As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBases = AllPersonaMenusBase

      oPersonaMenus.Clear()
      oPersonaMenus.Filter.Reset()
      If PersonaCode.Length > 0 Then
        oPersonaMenus.Filter.Add("PersonaCode", PersonaCode)
        oPersonaMenus.Fill(True, True, False)
      End If
      oPersonaMenus = Nothing
    End Sub

    ''' <summary>
    ''' Removes the menu and, depth-first, every menu under it; MenuId must exist in MemberMenus,
    ''' since the found item's MenuId is read unchecked.
    ''' </summary>
    Public Overrides Sub DeleteMenus(ByVal MenuId As Long)
      Dim oChildMenus() As Core.IBusinessObject = Nothing
      Dim oMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
      Dim oChildMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
      Dim oSearchDictionary As Specialized.ListDictionary = Nothing

      oMenu = CType(MemberMenus.FindObject("MenuId", MenuId), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu)
      ' The parent key is taken before removal; children are then searched among the remaining
      ' member menus.
      oSearchDictionary = New Specialized.ListDictionary
      With oSearchDictionary
        .Add("ParentMenuId", oMenu.MenuId)
      End With
      MemberMenus.Remove(oMenu)

      'Check if there are child Menus, if yes, then delete those too...
      oChildMenus = MemberMenus.FindAll(oSearchDictionary)

      If oChildMenus.Length > 0 Then
        For iChildItem As Integer = 0 To oChildMenus.Length - 1
          oChildMenu = CType(oChildMenus(iChildItem), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu)
          oMenu = CType(MemberMenus.FindObject("MenuId", oChildMenu.MenuId), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu)
          'Recursive Call To Self
          DeleteMenus(oMenu.MenuId)
        Next
      End If
    End Sub

    ''' <summary>
    ''' Copies the item at SourceMenuId from AllPersonaMenus into MemberMenus under parent MenuId,
    ''' then recurses into its children with the copy's id as their parent, and returns the top
    ''' copy's id.
    ''' </summary>
    Public Overrides Function AssignMenus(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long
      Dim oMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
      Dim oSourceMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
      Dim oSearchDictionary As Specialized.ListDictionary = Nothing
      Dim isRootParent As Boolean
      Dim returnMenuId As Long
      Dim oChildMenus() As Core.IBusinessObject = Nothing

      oSourceMenu = CType(AllPersonaMenus.FindObject("MenuId", SourceMenuId), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu)

      oSearchDictionary = New Specialized.ListDictionary
      With oSearchDictionary
        .Add("ParentMenuId", oSourceMenu.MenuId)
      End With
      oChildMenus = AllPersonaMenus.FindAll(oSearchDictionary)

      ' isRootParent and returnMenuId are fresh locals (False, 0) on each call, so this test
      ' always passes and every source item gets one copy. Example: source 10 with children 11 and
      ' 12, MenuId 0: 10 is copied under 0 as N, 11 and 12 are copied under N, and N is returned.
      If oChildMenus.Length = 0 OrElse (oChildMenus.Length > 0 AndAlso Not isRootParent) Then
        MenuId = AddMenu(MenuId, SourceMenuId)
        If returnMenuId = 0 Then returnMenuId = MenuId
        isRootParent = True
      End If

      For iChildItem As Integer = 0 To oChildMenus.Length - 1
        oMenu = CType(oChildMenus(iChildItem), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu)
        'Recursive Call To Self
        AssignMenus(MenuId, oMenu.MenuId)
      Next

      Return returnMenuId
    End Function

    ''' <summary>
    ''' Same recursion over AllPersonaMenusBase via AddMenuBase; the copies still go into
    ''' MemberMenus.
    ''' </summary>
    Public Overrides Function AssignMenusBase(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long
      Dim oMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase
      Dim oSourceMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase
      Dim oSearchDictionary As Specialized.ListDictionary = Nothing
      Dim isRootParent As Boolean
      Dim returnMenuId As Long
      Dim oChildMenus() As Core.IBusinessObject = Nothing

      oSourceMenu = CType(AllPersonaMenusBase.FindObject("MenuId", SourceMenuId), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase)

      oSearchDictionary = New Specialized.ListDictionary
      With oSearchDictionary
        .Add("ParentMenuId", oSourceMenu.MenuId)
      End With
      oChildMenus = AllPersonaMenusBase.FindAll(oSearchDictionary)

      If oChildMenus.Length = 0 OrElse (oChildMenus.Length > 0 AndAlso Not isRootParent) Then
        MenuId = AddMenuBase(MenuId, SourceMenuId)
        If returnMenuId = 0 Then returnMenuId = MenuId
        isRootParent = True
      End If

      For iChildItem As Integer = 0 To oChildMenus.Length - 1
        oMenu = CType(oChildMenus(iChildItem), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase)
        'Recursive Call To Self
        AssignMenusBase(MenuId, oMenu.MenuId)
      Next

      Return returnMenuId
    End Function

    'e-20347
    Public Overrides ReadOnly Property AllPersonaMenus() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus
      Get
        If _AllPersonaMenus Is Nothing Then
          _AllPersonaMenus = CType(GetCollection(Enumerations.NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityPersonaMenus"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus)
        End If
        Return _AllPersonaMenus
      End Get
    End Property

    Public Overrides ReadOnly Property AllPersonaMenusBase() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBases
      Get
        If _AllPersonaMenusBase Is Nothing Then
          _AllPersonaMenusBase = CType(GetCollection(Enumerations.NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityPersonaMenuBases"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBases)
        End If
        Return _AllPersonaMenusBase
      End Get
    End Property

    ' e-20347 Page-Level security
    Public Overrides Property OrganizationId As Core.ICode
      Get
        Return MyBase.OrganizationId
      End Get
      Set(value As Core.ICode)
        ' The unit is cleared before the new value is stored, so the test sees the old code: "A"
        ' to "B", setting Nothing, or a first assignment all clear the unit, while setting "A"
        ' again keeps it.
        If MyBase.OrganizationId Is Nothing OrElse value Is Nothing OrElse MyBase.OrganizationIdString <> value.Code Then
          OrganizationUnitId.Code = ""
        End If
        MyBase.OrganizationId = value
      End Set
    End Property

    'e-20923
    Public Overrides ReadOnly Property OrderedAllPersonaMenus() As System.Collections.Generic.List(Of Core.IBusinessObject)
      Get
        ' Bound 2 gives three keys: ParentMenuId, then DisplayOrder, then MenuCaption, so siblings
        ' sit together in display order.
        Dim oSortPropertyInfo(2) As ISortPropertyInfo

        oSortPropertyInfo(0) = New SortPropertyInfo("ParentMenuId")
        oSortPropertyInfo(1) = New SortPropertyInfo("DisplayOrder")
        oSortPropertyInfo(2) = New SortPropertyInfo("MenuCaption")

        Return AllPersonaMenus.GetSortedList(oSortPropertyInfo)
      End Get
    End Property

    'e-20923
    Public Overrides ReadOnly Property OrderedAllPersonaMenusBase() As System.Collections.Generic.List(Of Core.IBusinessObject)
      Get
        Dim oSortPropertyInfo(2) As ISortPropertyInfo

        oSortPropertyInfo(0) = New SortPropertyInfo("ParentMenuId")
        oSortPropertyInfo(1) = New SortPropertyInfo("DisplayOrder")
        oSortPropertyInfo(2) = New SortPropertyInfo("MenuCaption")

        Return AllPersonaMenusBase.GetSortedList(oSortPropertyInfo)
      End Get
    End Property

    'e-20923
    Public Overrides Property HomePageType As Core.ICode
      Get
        Return MyBase.HomePageType
      End Get
      Set(value As Core.ICode)
        ' Every assignment, even of the same value, nulls DashboardURL.
        MyBase.HomePageType = value
        SetNull("DashboardURL")
      End Set
    End Property
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Appends a member menu under parent MenuId, copying display and command fields from the
    ''' source; persona and organization keys come from this persona. The returned MenuId is what
    ''' AssignMenus uses as the parent for copied children.
    ''' </summary>
    Private Function AddMenu(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long
      Dim oNewMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
      Dim oMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu = CType(AllPersonaMenus.FindObject("MenuId", SourceMenuId), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu)

      oNewMenu = MemberMenus.AddNew
      With oNewMenu
        .PersonaCode = PersonaCode
        .OrganizationId = OrganizationIdString
        .OrganizationUnitId = OrganizationUnitIdString
        .ParentMenuId = MenuId
        .MenuCaption = oMenu.MenuCaption.ToString
        .DisplayOrder = oMenu.DisplayOrder
        .ImageName = oMenu.ImageName.ToString
        .Command = oMenu.Command.ToString
        .AccessPointCode = oMenu.AccessPointCode.ToString
        .ActiveFlag = oMenu.ActiveFlag
        .ToolTip = oMenu.ToolTip.ToString
      End With

      Return oNewMenu.MenuId
    End Function

    ''' <summary>
    ''' Same copy from the base collection; the organization keys come from the Code of
    ''' OrganizationId and OrganizationUnitId.
    ''' </summary>
    Private Function AddMenuBase(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long
      Dim oNewMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
      Dim oMenu As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase = CType(AllPersonaMenusBase.FindObject("MenuId", SourceMenuId), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBase)

      oNewMenu = MemberMenus.AddNew
      With oNewMenu
        .PersonaCode = PersonaCode
        .OrganizationId = OrganizationId.Code
        .OrganizationUnitId = OrganizationUnitId.Code
        .ParentMenuId = MenuId
        .MenuCaption = oMenu.MenuCaption.ToString
        .DisplayOrder = oMenu.DisplayOrder
        .ImageName = oMenu.ImageName.ToString
        .Command = oMenu.Command.ToString
        .AccessPointCode = oMenu.AccessPointCode.ToString
        .ActiveFlag = oMenu.ActiveFlag
        .ToolTip = oMenu.Tooltip.ToString
      End With

      Return oNewMenu.MenuId
    End Function

    'Restricts the editing of Organization and Organization Unit for Persona that are not Super User
    Private Sub SetEditability()
      ' Checks the persona of the current business context, not this object; the deserializing
      ' constructor skips this step.
      If [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).IsSuperUser = False Then
        Schema.Item("OrganizationId").IsReadOnly.OnInsert = True
        Schema.Item("OrganizationUnitId").IsReadOnly.OnInsert = True
      End If
    End Sub

#End Region

  End Class

End Namespace
