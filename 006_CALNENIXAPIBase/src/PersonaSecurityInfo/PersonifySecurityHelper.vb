' Shared persona-security helpers: two stored-procedure calls (a cross-unit security import and a
' menu display-order repair) report the first error message, and an exists query tests for
' PSM_GROUP rows. Two CreateXML overloads fill a persona's menus and export them as nested XML,
' recursing from parent id 0. Private builders create PSM insert, delete and update requests
' scoped by shared org fields. CreateTools queues menu inserts from an XML tree using a shared
' counter and collection, so that shared state must be set before these builders run.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.SqlObjects

Namespace PersonaSecurityInfo
<Serializable()> _
Public Class PersonifySecurityHelper

  ''' <summary>
  ''' Org and org unit written into every insert and delete request built below; being Shared, they
  ''' are common to all callers and must hold the target unit first.
  ''' </summary>
  Private Shared _OrgId As String
  Private Shared _OrgUnitId As String

  ''' <summary>
  ''' Last menu id handed out; CreateTools increments it before each queued insert, so ids continue
  ''' from its current value.
  ''' </summary>
  Private Shared _MenuId As Long = 0
  ''' <summary>
  ''' Queue that CreateTools appends menu inserts to; it starts as Nothing, so it must be assigned
  ''' before CreateTools runs.
  ''' </summary>
  Private Shared _QueryRequestCollection As QueryRequestCollection = Nothing

  ''' <summary>
  ''' Copies security setup from a source org unit to a target through usp_ImportSecuritySetup,
  ''' turning each Boolean option into a Y or N flag. Returns an empty string on success or when a
  ''' failure carries no messages, otherwise the first validation message. For example ImportGroups
  ''' True alone sends ip_group_flag Y and the other eight flags N.
  ''' </summary>
  Public Shared Function ImportSecuritySettings(ByVal SourceOrgId As String, _
                                                ByVal SourceOrgUnitId As String, _
                                                ByVal TargetOrgId As String, _
                                                ByVal TargetOrgUnitId As String, _
                                                Optional ByVal ImportGroups As Boolean = False, _
                                                Optional ByVal ImportGroupMembers As Boolean = False, _
                                                Optional ByVal ImportApplicationPermissions As Boolean = False, _
                                                Optional ByVal ImportAccesspointPermissions As Boolean = False, _
                                                Optional ByVal MergeGroup As Boolean = False, _
                                                Optional ByVal ImportPersonas As Boolean = False, _
                                                Optional ByVal ImportPersonaMembers As Boolean = False, _
                                                Optional ByVal ImportPersonaMenus As Boolean = False, _
                                                Optional ByVal MergePersona As Boolean = False) As String

    Dim ImportGroupsFlag As String = "N"
    Dim ImportGroupMembersFlag As String = "N"
    Dim ImportApplicationPermissionsFlag As String = "N"
    Dim ImportAccesspointPermissionsFlag As String = "N"
    Dim MergeGroupFlag As String = "N"
    Dim ImportPersonasFlag As String = "N"
    Dim ImportPersonaMembersFlag As String = "N"
    Dim ImportPersonaMenusFlag As String = "N"
    Dim MergePersonaFlag As String = "N"
    Dim ImportResults As String = ""


    If ImportGroups Then ImportGroupsFlag = "Y"
    If ImportGroupMembers Then ImportGroupMembersFlag = "Y"
    If ImportApplicationPermissions Then ImportApplicationPermissionsFlag = "Y"
    If ImportAccesspointPermissions Then ImportAccesspointPermissionsFlag = "Y"
    If MergeGroup Then MergeGroupFlag = "Y"
    If ImportPersonas Then ImportPersonasFlag = "Y"
    If ImportPersonaMembers Then ImportPersonaMembersFlag = "Y"
    If ImportPersonaMenus Then ImportPersonaMenusFlag = "Y"
    If MergePersona Then MergePersonaFlag = "Y"

    Dim sprequest As IStoredProcedureRequest = New StoredProcedureRequest("usp_ImportSecuritySetup")
    With sprequest.InvocationParameters

      .Add(New StoredProcedureParameterItem("ip_source_org_id", SourceOrgId, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_source_org_unit_id", SourceOrgUnitId, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_target_org_id", TargetOrgId, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_target_org_unit_id", TargetOrgUnitId, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_group_flag", ImportGroupsFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_group_member_flag", ImportGroupMembersFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_application_permission_flag", ImportApplicationPermissionsFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_accesspoint_permission_flag", ImportAccesspointPermissionsFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_mergegroup_flag", MergeGroupFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_persona_flag", ImportPersonasFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_persona_member_flag", ImportPersonaMembersFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_persona_menu_flag", ImportPersonaMenusFlag, ParameterDirection.Input))
      .Add(New StoredProcedureParameterItem("ip_mergepersona_flag", MergePersonaFlag, ParameterDirection.Input))
    End With

    Dim qr As IQueryResult = Global.App.Execute(New QueryRequest(sprequest, Nothing))

    ' Only the first validation message is reported; later ones are dropped.
    If Not qr.Success AndAlso qr.ValidationMessages.Count > 0 Then
      ImportResults = qr.ValidationMessages(0)
    End If

    Return ImportResults
  End Function

  ''' <summary>
  ''' Runs usp_UpdatePersonaMenuDisplayOrder and turns the outcome into a user-facing message. The
  ''' value in the ParameterValue column of the first returned row decides it: 0 means nothing
  ''' needed changing, any other value means rows were reordered and a restart is advised. A success
  ''' with no rows, or a failure without messages, returns an empty string.
  ''' </summary>
  Public Shared Function UpdatePersonaMenuDisplayOrder() As String
    Dim qr As IQueryResult
    Dim sprequest As IStoredProcedureRequest = New StoredProcedureRequest("usp_UpdatePersonaMenuDisplayOrder")
    Dim RecordsUpdated As Integer
    ' RecordsUpdated is still 0 here; it only seeds the output parameter, and the result is read
    ' from the returned data set.
    sprequest.InvocationParameters.Add(New StoredProcedureParameterItem("RECORDSUPDATED", RecordsUpdated, ParameterDirection.Output))

    qr = Global.App.Execute(New QueryRequest(sprequest, Nothing))

    If Not qr.Success AndAlso qr.ValidationMessages.Count > 0 Then
      Return String.Format("Error executing usp_UpdatePersonaMenuDisplayOrder: {0}", qr.ValidationMessages(0))
    Else
      If qr.Success AndAlso qr.DataSet.Tables(0).Rows.Count > 0 Then
        If qr.DataSet.Tables(0).Rows(0).Item("ParameterValue") = 0 Then
          Return ("Persona Menu Display Order is already fixed.")
        Else
          Return String.Format("Persona Menu Display Order is fixed. {0}The changes will be applied when you restart your application.", Environment.NewLine)
        End If
      End If
    End If
    Return String.Empty
  End Function

  ''' <summary>
  ''' Returns True when at least one PSM_GROUP row exists for the given org and org unit. A failed
  ''' query also returns False, so callers cannot tell it from an empty result.
  ''' </summary>
  Public Shared Function CheckForPersonaSecurityGroup(OrgId As String, OrgUnitId As String) As Boolean
    Dim SecurityGroupExist As Boolean = False
    Dim eReq As New ExistsRequest("PSM_GROUP")
    Dim qr As IQueryResult
    With eReq
      .Tables.Add("PSM_GROUP")
      .QueryParameters.Add("PSM_GROUP", "ORG_ID", "ORG_ID", OrgId)
      .QueryParameters.Add("PSM_GROUP", "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId)
    End With
    qr = Global.App.Execute(eReq)
    If qr.Success Then
      SecurityGroupExist = qr.DataSet.Tables(0).Rows.Count > 0
    End If

    Return SecurityGroupExist

  End Function

#Region "CreateXML"

#Region "Create XML File"

  ''' <summary>
  ''' Exports a base persona's menus to an XML file, returning Nothing on success or a message on
  ''' failure. Any existing file is deleted first, the root PersonaMenus element carries
  ''' PersonaDescr, and menus filled for BasePersonaCode are nested by parent. Callers must test for
  ''' Nothing, not an empty string.
  ''' </summary>
  Public Shared Function CreateXML(ByVal oPersona As IPersonaSecurityPersona, _
                                  ByVal FilePath As String, _
                                  ByVal PersonaDescr As String, _
                                  ByVal BasePersonaCode As String) As String

    If oPersona Is Nothing Then Return "Persona object is nothing."

    Dim AllMenus As List(Of IBusinessObject)
    Dim oWriter As XmlTextWriter = Nothing
    Dim ErrorMessage As String = Nothing

    Try

      If File.Exists(FilePath) Then File.Delete(FilePath)

      oWriter = New XmlTextWriter(FilePath, System.Text.Encoding.UTF8)
      oWriter.Formatting = Formatting.Indented
      oWriter.IndentChar = ControlChars.Tab

      'Start the document 
      oWriter.WriteStartDocument(False)
      oWriter.WriteStartElement("PersonaMenus")
      oWriter.WriteAttributeString("Persona", PersonaDescr)

      oPersona.FillPersonaMenuBase(BasePersonaCode)
      AllMenus = oPersona.OrderedAllPersonaMenusBase
      ' Key 0 selects the top-level menus, and an empty ParentPath makes their FullPath just the
      ' caption.
      WriteAllMenuElementsBase(AllMenus, oWriter, 0, "")

      oWriter.WriteEndElement()


    Catch ex As Exception
      ' Any exception, including from File.Delete or the writer constructor, becomes the returned
      ' message instead of propagating.
      ErrorMessage = ex.Message
    Finally
      ' The writer is flushed and closed even after an error, so the file keeps whatever was
      ' written and its handle is released.
      If oWriter IsNot Nothing Then
        oWriter.Flush()
        oWriter.Close()
        oWriter = Nothing
      End If
    End Try

    Return ErrorMessage

  End Function

  ''' <summary>
  ''' Same export for a custom persona: menus come from FillPersonaMenu with the given org, org unit
  ''' and CustomPersonaCode and are written through WriteAllMenuElements.
  ''' </summary>
  Public Shared Function CreateXML(ByVal oPersona As IPersonaSecurityPersona, _
                                   ByVal FilePath As String, _
                                   ByVal PersonaDescr As String, _
                                   ByVal OrgId As String, ByVal OrgUnitId As String, ByVal CustomPersonaCode As String) As String

    If oPersona Is Nothing Then Return "Persona object is nothing."

    Dim AllMenus As List(Of IBusinessObject)
    Dim oWriter As XmlTextWriter = Nothing
    Dim ErrorMessage As String = Nothing

    Try

      If File.Exists(FilePath) Then File.Delete(FilePath)

      oWriter = New XmlTextWriter(FilePath, System.Text.Encoding.UTF8)
      oWriter.Formatting = Formatting.Indented
      oWriter.IndentChar = ControlChars.Tab

      'Start the document 
      oWriter.WriteStartDocument(False)
      oWriter.WriteStartElement("PersonaMenus")
      oWriter.WriteAttributeString("Persona", PersonaDescr)

      oPersona.FillPersonaMenu(OrgId, OrgUnitId, CustomPersonaCode)
      AllMenus = oPersona.OrderedAllPersonaMenus
      WriteAllMenuElements(AllMenus, oWriter, 0, "")

      oWriter.WriteEndElement()


    Catch ex As Exception
      ErrorMessage = ex.Message
    Finally
      If oWriter IsNot Nothing Then
        oWriter.Flush()
        oWriter.Close()
        oWriter = Nothing
      End If
    End Try

    Return ErrorMessage

  End Function


#End Region


#End Region

#Region "CreatePersona"

  ''' <summary>
  ''' Recursively queues a PSM_PERSONA_MENU insert for every element below Config, giving each the
  ''' next shared menu id, its parent's id and a 1-based sibling position; Caption fills both
  ''' caption and tooltip. Example with _MenuId 0 and DisplayOrder 0: children A (holding A1, A2)
  ''' and B become A id 1 order 1, A1 id 2 parent 1 order 1, A2 id 3 parent 1 order 2, B id 4 order
  ''' 2. Every child node must be an element, since the loop variable is XmlElement.
  ''' </summary>
  Private Shared Sub CreateTools(ByVal Config As XmlElement, ByVal ParentMenuId As Long, ByVal Persona As String, ByVal DisplayOrder As Integer)
    Dim node As XmlElement

    'For each Menu item there is a details node that contains the Caption and Link
    For Each node In Config.ChildNodes
      _MenuId += 1
      ' DisplayOrder is ByVal, so the count restarting at 0 in the recursive call does not disturb
      ' this level's count.
      DisplayOrder = DisplayOrder + 1
      _QueryRequestCollection.Add(New QueryRequest(GetInsertRequestforPSM_PERSONA_MENU(_MenuId, Persona, ParentMenuId, DisplayOrder, node.GetAttribute("Caption"), node.GetAttribute("Image"), node.GetAttribute("Caption"), node.GetAttribute("Command")), Nothing))
      CreateTools(node, _MenuId, Persona, 0)
    Next

  End Sub

#End Region

  ''' <summary>
  ''' Puts a space before every uppercase letter and trims the leading one: PersonaMenuAdmin becomes
  ''' Persona Menu Admin, ABCTest becomes A B C Test, and an empty string stays empty.
  ''' </summary>
  Private Shared Function FormatDescription(Description As String) As String
    Dim formattedDescription As New StringBuilder

    'insert space before Uppercase character
    For Each c As Char In Description
      If Char.IsUpper(c) Then formattedDescription.Append(" ")
      formattedDescription.Append(c)
    Next

    Return formattedDescription.ToString().Trim()

  End Function

  ''' <summary>
  ''' Builds, without executing, an insert of an active persona for the shared org and org unit,
  ''' stamped with current user, server time and concurrency id 0.
  ''' </summary>
  Private Shared Function GetInsertRequestforPSM_PERSONA(ByVal PersonaCode As String, ByVal Description As String) As IInsertRequest

    Dim req As IInsertRequest
    Dim p As IParameterItems

    req = New InsertRequest("PSM_PERSONA")

    p = req.Parameters
    p.Add("PSM_PERSONA", "ORG_ID", "pORG_ID", _OrgId)
    p.Add("PSM_PERSONA", "ORG_UNIT_ID", "pORG_UNIT_ID", _OrgUnitId)
    p.Add("PSM_PERSONA", "PERSONA_CODE", "pPERSONA_CODE", PersonaCode)
    p.Add("PSM_PERSONA", "PERSONA_DESCR", "pPERSONA_DESCR", Description)
    p.Add("PSM_PERSONA", "ACTIVE_FLAG", "pACTIVE_FLAG", "Y")
    p.Add("PSM_PERSONA", "ADDOPER", "pADDOPER", Global.App.Context.UserId)
    p.Add("PSM_PERSONA", "ADDDATE", "pADDDATE", Global.App.ServerDateTime)
    p.Add("PSM_PERSONA", "CONCURRENCY_ID", "pCONCURRENCY_ID", 0)

    Return req

  End Function

  ''' <summary>
  ''' Builds, without executing, an insert linking a user to a persona in the shared org and org
  ''' unit, with the same audit stamps.
  ''' </summary>
  Private Shared Function GetInsertRequestforPSM_PERSONA_MEMBER(ByVal PersonaCode As String, ByVal UserId As String) As IInsertRequest

    Dim req As IInsertRequest
    Dim p As IParameterItems

    req = New InsertRequest("PSM_PERSONA_MEMBER")

    p = req.Parameters
    p.Add("PSM_PERSONA_MEMBER", "PERSONA_CODE", "pPERSONA_CODE", PersonaCode)
    p.Add("PSM_PERSONA_MEMBER", "USER_ID", "pUSER_ID", UserId)
    p.Add("PSM_PERSONA_MEMBER", "ORG_ID", "pORG_ID", _OrgId)
    p.Add("PSM_PERSONA_MEMBER", "ORG_UNIT_ID", "pORG_UNIT_ID", _OrgUnitId)
    p.Add("PSM_PERSONA_MEMBER", "ADDOPER", "pADDOPER", Global.App.Context.UserId)
    p.Add("PSM_PERSONA_MEMBER", "ADDDATE", "pADDDATE", Global.App.ServerDateTime)
    p.Add("PSM_PERSONA_MEMBER", "CONCURRENCY_ID", "pCONCURRENCY_ID", 0)

    Return req

  End Function

  ''' <summary>
  ''' Builds an insert for one active menu row; MenuId and ParentMenuId link rows into a tree, and
  ''' the export writers treat parent id 0 as the top level.
  ''' </summary>
  Private Shared Function GetInsertRequestforPSM_PERSONA_MENU(ByVal MenuId As Long, ByVal PersonaCode As String, ByVal ParentMenuId As Long, ByVal DispOrder As Integer, ByVal MenuCaption As String, ByVal Image As String, ByVal Tooltip As String, ByVal Command As String) As IInsertRequest

    Dim req As IInsertRequest
    Dim p As IParameterItems

    req = New InsertRequest("PSM_PERSONA_MENU")

    p = req.Parameters
    p.Add("PSM_PERSONA_MENU", "ORG_ID", "pORG_ID", _OrgId)
    p.Add("PSM_PERSONA_MENU", "ORG_UNIT_ID", "pORG_UNIT_ID", _OrgUnitId)
    p.Add("PSM_PERSONA_MENU", "MENU_ID", "pMENU_ID", MenuId)
    p.Add("PSM_PERSONA_MENU", "PERSONA_CODE", "pPERSONA_CODE", PersonaCode)
    p.Add("PSM_PERSONA_MENU", "PARENT_MENU_ID", "PARENT_MENU_ID", ParentMenuId)
    p.Add("PSM_PERSONA_MENU", "DISPLAY_ORDER", "pDISPLAY_ORDER", DispOrder)
    p.Add("PSM_PERSONA_MENU", "MENU_CAPTION", "pMENU_CAPTION", MenuCaption)
    p.Add("PSM_PERSONA_MENU", "IMAGE_NAME", "pIMAGE_NAME", Image)
    p.Add("PSM_PERSONA_MENU", "COMMAND", "pCOMMAND", Command)
    p.Add("PSM_PERSONA_MENU", "TOOLTIP_TEXT", "pTOOLTIP_TEXT", Tooltip)
    p.Add("PSM_PERSONA_MENU", "ACTIVE_FLAG", "pACTIVE_FLAG", "Y")
    p.Add("PSM_PERSONA_MENU", "ADDOPER", "pADDOPER", Global.App.Context.UserId)
    p.Add("PSM_PERSONA_MENU", "ADDDATE", "pADDDATE", Global.App.ServerDateTime)
    p.Add("PSM_PERSONA_MENU", "CONCURRENCY_ID", "pCONCURRENCY_ID", 0)

    Return req

  End Function

  ''' <summary>
  ''' Builds a delete of every row in TableName for the shared org and org unit; the table must have
  ''' ORG_ID and ORG_UNIT_ID columns.
  ''' </summary>
  Private Shared Function GetDeleteRequest(ByVal TableName As String) As IDeleteRequest

    Dim req As IDeleteRequest

    req = New DeleteRequest(TableName)
    With req
      .Parameters.Add(TableName, "ORG_ID", "P_ORG_ID", _OrgId)
      .Parameters.Add(TableName, "ORG_UNIT_ID", "P_ORG_UNIT_ID", _OrgUnitId)
    End With

    Return req

  End Function

  ''' <summary>
  ''' Builds an update setting default_persona_code and modification stamps in PSM_USER. A non-empty
  ''' UserId limits it to that user; with the default empty string this method adds no user
  ''' condition at all.
  ''' </summary>
  Private Shared Function GetUpdateRequestforPSM_USER(ByVal PersonaCode As Object, Optional ByVal UserId As String = "") As UpdateRequest

    Dim req As UpdateRequest
    Dim p As IParameterItems

    req = New UpdateRequest("PSM_USER")


    p = req.UpdateParameters
    p.Add("PSM_USER", "default_persona_code", "pdefault_persona_code", PersonaCode)
    p.Add("PSM_USER", "modoper", "puserid", Global.App.Context.UserId)
    p.Add("PSM_USER", "moddate", "pcurrentdate", Global.App.ServerDateTime)
    p.Add("PSM_USER", "concurrency_id", "pconcurrency_id", 0)

    If UserId.Length > 0 Then
      req.QueryParameters.Add("PSM_USER", "user_id", "puser_id", UserId)
    End If

    Return req

  End Function


#Region "Create Persona File"

  ''' <summary>
  ''' Writes the subtree under Key: each menu whose ParentMenuId equals Key, in list order, gets a
  ''' PersonaMenu element, its attributes, then its own children by recursion before the element
  ''' closes. Each level scans the whole list; menus not reachable from the starting key are
  ''' skipped, and a parent cycle would recurse without end.
  ''' </summary>
  Private Shared Sub WriteAllMenuElements(ByVal oOrderdMenus As List(Of IBusinessObject), ByVal oWriter As XmlTextWriter, ByVal Key As Long, ByVal ParentPath As String)

    For i As Integer = 0 To oOrderdMenus.Count - 1
      Dim oPersonaMenu As IPersonaSecurityPersonaMenu = oOrderdMenus.Item(i)

      If oPersonaMenu.ParentMenuId = Key Then
        oWriter.WriteStartElement("PersonaMenu", Nothing)
        WriteMenuElement(oWriter, ParentPath, oPersonaMenu)
        ' The child path is ParentPath, a backslash and this caption: a top-level File gets
        ' FullPath File, but its child Open receives \File and gets FullPath \File\Open.
        WriteAllMenuElements(oOrderdMenus, oWriter, oPersonaMenu.MenuId, String.Format("{0}\{1}", ParentPath, oPersonaMenu.MenuCaption))
        oWriter.WriteEndElement()
      End If

    Next

  End Sub

  ''' <summary>
  ''' Writes the attributes of the element just opened; FullPath is the caption alone at the top
  ''' level and ParentPath plus backslash plus caption below.
  ''' </summary>
  Private Shared Sub WriteMenuElement(ByVal oWriter As XmlTextWriter, ByVal ParentPath As String, ByVal oPersonaMenu As IPersonaSecurityPersonaMenu)

    If String.IsNullOrEmpty(ParentPath) Then
      oWriter.WriteAttributeString("FullPath", String.Format("{0}", oPersonaMenu.MenuCaption))
    Else
      oWriter.WriteAttributeString("FullPath", String.Format("{0}\{1}", ParentPath, oPersonaMenu.MenuCaption))
    End If
    oWriter.WriteAttributeString("MenuCaption", oPersonaMenu.MenuCaption)
    oWriter.WriteAttributeString("DisplayOrder", oPersonaMenu.DisplayOrder)
    oWriter.WriteAttributeString("Command", oPersonaMenu.Command)
    oWriter.WriteAttributeString("AccessPointCode", oPersonaMenu.AccessPointCode)
    oWriter.WriteAttributeString("ImageName", oPersonaMenu.ImageName)
    oWriter.WriteAttributeString("ActiveFlag", oPersonaMenu.ActiveFlag)
    oWriter.WriteAttributeString("ToolTip", oPersonaMenu.ToolTip)

  End Sub

#Region "Create Persona File"

  ''' <summary>
  ''' Mirror of WriteAllMenuElements for base persona menus, with the same nesting, order and path
  ''' rules; items must implement IPersonaSecurityPersonaMenuBase.
  ''' </summary>
  Private Shared Sub WriteAllMenuElementsBase(ByVal oOrderdMenus As List(Of IBusinessObject), ByVal oWriter As XmlTextWriter, ByVal Key As Long, ByVal ParentPath As String)

    For i As Integer = 0 To oOrderdMenus.Count - 1
      Dim oPersonaMenu As IPersonaSecurityPersonaMenuBase = oOrderdMenus.Item(i)

      If oPersonaMenu.ParentMenuId = Key Then
        oWriter.WriteStartElement("PersonaMenu", Nothing)
        WriteMenuElementBase(oWriter, ParentPath, oPersonaMenu)
        WriteAllMenuElementsBase(oOrderdMenus, oWriter, oPersonaMenu.MenuId, String.Format("{0}\{1}", ParentPath, oPersonaMenu.MenuCaption))
        oWriter.WriteEndElement()
      End If

    Next

  End Sub

  ''' <summary>
  ''' Same attribute layout as WriteMenuElement, reading the base menu's Tooltip property into the
  ''' ToolTip attribute so both exports match.
  ''' </summary>
  Private Shared Sub WriteMenuElementBase(ByVal oWriter As XmlTextWriter, ByVal ParentPath As String, ByVal oPersonaMenu As IPersonaSecurityPersonaMenuBase)

    If String.IsNullOrEmpty(ParentPath) Then
      oWriter.WriteAttributeString("FullPath", String.Format("{0}", oPersonaMenu.MenuCaption))
    Else
      oWriter.WriteAttributeString("FullPath", String.Format("{0}\{1}", ParentPath, oPersonaMenu.MenuCaption))
    End If
    oWriter.WriteAttributeString("MenuCaption", oPersonaMenu.MenuCaption)
    oWriter.WriteAttributeString("DisplayOrder", oPersonaMenu.DisplayOrder)
    oWriter.WriteAttributeString("Command", oPersonaMenu.Command)
    oWriter.WriteAttributeString("AccessPointCode", oPersonaMenu.AccessPointCode)
    oWriter.WriteAttributeString("ImageName", oPersonaMenu.ImageName)
    oWriter.WriteAttributeString("ActiveFlag", oPersonaMenu.ActiveFlag)
    oWriter.WriteAttributeString("ToolTip", oPersonaMenu.Tooltip)

  End Sub

#End Region
#End Region
End Class
End Namespace
