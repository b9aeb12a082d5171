' Manages which user groups hold each permission code on an application. Assign and unassign calls
' add or remove rows in MemberApplicationPermissions keyed by group and permission code, and the
' All variants repeat them for every group in AvailableGroups. FillMemberGroups splits the shared
' PSM_GROUP table into two lazily created views: groups that hold a given code and groups that do
' not. Separately, SaveApplicationPermissions turns a permissions table into XML and hands it to a
' stored procedure in one call.
Imports System.Runtime.Serialization
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports System.Data

Namespace PersonaSecurityInfo
    <Serializable()> _
    Public Class PersonaSecurityApplication
        Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityApplication

        ''' <summary>
        ''' Two separate views over the same group table, so each can carry its own RowFilter; both
        ''' are created on first access and kept for the object's lifetime.
        ''' </summary>
        Private _NonPermittedGroups As DataView
        Private _PermittedGroups As DataView

        '	Constructor
        '*************************************************************
        '*************************************************************
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        '*************************************************************
        '*
        '*   Constructors
        '*
        '*************************************************************
        '*************************************************************
        Public Sub New()
            MyBase.New()
        End Sub
        '*************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        '*************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        '*************************************************************
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Sub AssignGroupPrivilege(ByVal GroupId As String, ByVal PermissionCode As String)
            Dim PersonaSecurityApplicationPermission As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission
            ' Group and permission code together form the lookup key, so a group may hold several
            ' codes but each pair matches at most one row.
            Dim Keys As New ListDictionary
            Keys.Add("GroupId", GroupId)
            Keys.Add("PermissionCode", PermissionCode)
            PersonaSecurityApplicationPermission = DirectCast(MemberApplicationPermissions.FindObject(Keys), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission)
            ' A row is added only when the pair is missing, which makes repeated calls create no
            ' duplicates; the new row takes this object's Application value.
            If PersonaSecurityApplicationPermission Is Nothing Then
                PersonaSecurityApplicationPermission = MemberApplicationPermissions.AddNew
                With PersonaSecurityApplicationPermission
                    .Application = Application
                    .PermissionCode = PermissionCode
                    .GroupId = GroupId
                End With
            End If
        End Sub

        Public Overrides Sub AssignGroupPrivilegeAll(ByVal PermissionCode As String)
            Dim I As Integer
            ' Applies the code to every available group, and groups that already hold it are left
            ' alone by the check in AssignGroupPrivilege.
            For I = 0 To AvailableGroups.Count - 1
                AssignGroupPrivilege(AvailableGroups(I).GroupId, PermissionCode)
            Next

        End Sub

        Public Overrides Sub UnAssignGroupPrivilege(ByVal GroupId As String, ByVal PermissionCode As String)
            Dim PersonaSecurityApplicationPermission As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission
            Dim Keys As New ListDictionary
            Keys.Add("GroupId", GroupId)
            Keys.Add("PermissionCode", PermissionCode)
            PersonaSecurityApplicationPermission = DirectCast(MemberApplicationPermissions.FindObject(Keys), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission)
            ' A missing pair is ignored, so unassigning a privilege the group never had does
            ' nothing.
            If PersonaSecurityApplicationPermission IsNot Nothing Then
                MemberApplicationPermissions.Remove(PersonaSecurityApplicationPermission)
            End If

        End Sub

        Public Overrides Sub UnAssignGroupPrivilegeAll(ByVal PermissionCode As String)
            Dim I As Integer
            For I = 0 To AvailableGroups.Count - 1
                UnAssignGroupPrivilege(AvailableGroups(I).GroupId, PermissionCode)
            Next

        End Sub

        Public Overrides Sub FillMemberGroups(ByVal PermissionCode As String)

            Dim GroupsList As New System.Text.StringBuilder
            Dim I As Integer

            ' Defaults: the "1=2" filter matches no row and a Nothing filter shows all rows, so if
            ' no group holds the code every group appears as non-permitted.
            PermittedGroups.RowFilter = "1=2"
            NonPermittedGroups.RowFilter = Nothing
            For I = 0 To MemberApplicationPermissions.Count - 1
                If MemberApplicationPermissions(I).PermissionCode = PermissionCode Then
                    With GroupsList
                        ' Each matching group adds ", 'id'", so groups G1 and G2 give ", 'G1',
                        ' 'G2'".
                        .Append(", '")
                        .Append(MemberApplicationPermissions(I).GroupId)
                        .Append("'")
                    End With
                End If
            Next
            If GroupsList.Length > 0 Then
                ' Remove changes the builder itself. The first call drops the leading comma,
                ' leaving " 'G1', 'G2'". The second call then drops the leading space, leaving
                ' "'G1', 'G2'", and both forms are valid IN lists.
                PermittedGroups.RowFilter = "GROUP_ID IN (" & GroupsList.Remove(0, 1).ToString & ")"
                NonPermittedGroups.RowFilter = "GROUP_ID NOT IN (" & GroupsList.Remove(0, 1).ToString & ")"
            End If

        End Sub


        Public Overrides Sub SynchronizeWithBOEnvironment()

            ' Synchronization runs only for this one application code; for any other application
            ' the call does nothing.
            If Application = "TRS301" Then
                CALNENIX.ThirdPartyInterfaces.BusinessObjectsSecurityManagement.SynchronizeAll("", "")
            End If
        End Sub


        Public Overrides ReadOnly Property NonPermittedGroups() As System.Data.DataView
            Get

                If _NonPermittedGroups Is Nothing Then
                    ' Both views sit on the PSM_GROUP table from AvailableGroups' data set, so
                    ' they show that table's rows rather than a copy.
                    _NonPermittedGroups = New DataView(AvailableGroups.Dataset.Tables("PSM_GROUP"))
                End If

                Return _NonPermittedGroups

            End Get
        End Property

        Public Overrides ReadOnly Property PermittedGroups() As System.Data.DataView
            Get

                If _PermittedGroups Is Nothing Then
                    _PermittedGroups = New DataView(AvailableGroups.Dataset.Tables("PSM_GROUP"))
                End If

                Return _PermittedGroups

            End Get
        End Property

        ''' <summary>
        ''' Produces one self-closing APPLPERMISSION element per row, with the elements simply
        ''' concatenated and no enclosing root; an empty table yields an empty string.
        ''' </summary>
        Private Function BuildApplicationPermissionXMLString(ByVal dtApplPermission As DataTable) As String

            Const ApplPermissionTag As String = "APPLPERMISSION"
            Dim sbApplicationPermissionXMLList As System.Text.StringBuilder = New System.Text.StringBuilder

            Dim dr As DataRow
            For Each dr In dtApplPermission.Rows
                With sbApplicationPermissionXMLList
                    .AppendFormat("<{0} ", ApplPermissionTag)
                    ' Chr(34) is the double quote that wraps each attribute value, and only
                    ' ampersands are escaped, as &amp;.
                    .AppendFormat("APPLICATION={1}{0}{1}", Replace(dr.Item("APPLICATION").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("PERMISSION_CODE={1}{0}{1}", Replace(dr.Item("PERMISSION_CODE").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("ORG_ID={1}{0}{1}", Replace(dr.Item("ORG_ID").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("ORG_UNIT_ID={1}{0}{1}", Replace(dr.Item("ORG_UNIT_ID").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("GROUP_ID={1}{0}{1}", Replace(dr.Item("GROUP_ID").ToString, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    ' ADDOPER comes from the current user, upper-cased, rather than from the row,
                    ' so every element carries the same value.
                    .AppendFormat("ADDOPER={1}{0}{1}", Replace(App.Context.UserId.ToUpper, "&", "&amp;"), Chr(34))
                    .Append(Chr(32))
                    .AppendFormat("ROW_STATUS={1}{0}{1}", Replace(dr.Item("ROW_STATUS").ToString, "&", "&amp;"), Chr(34))
                    ' Space, slash and greater-than close the element as " />".
                    .Append(Chr(32) & Chr(47) & Chr(62))
                End With
            Next

            Return sbApplicationPermissionXMLList.ToString
        End Function

        Public Overrides Function SaveApplicationPermissions(ByVal ApplicationPermissionsTable As DataTable) As Boolean
            Dim qryRequest As CALNENIX.SqlObjects.IQueryRequest
            Dim qryResult As SqlObjects.IQueryResult = Nothing
            Dim sprequest As CALNENIX.SqlObjects.IStoredProcedureRequest = Nothing

            qryRequest = Nothing
            Dim xmlApplicationPermission As String = String.Empty

            ' The whole table travels as one XML string in a single parameter, so saving takes one
            ' stored procedure call.
            xmlApplicationPermission = BuildApplicationPermissionXMLString(ApplicationPermissionsTable)

            sprequest = New StoredProcedureRequest("usp_SaveApplicationPermissions")
            With sprequest
                .InvocationParameters.Add(New StoredProcedureParameterItem("@ip_xml", xmlApplicationPermission, System.Data.ParameterDirection.Input))
            End With

            qryRequest = New QueryRequest(sprequest, Nothing)
            qryResult = App.Execute(qryRequest)

            ' Only the Success flag of the execution is returned; no other result data is read.
            Return qryResult.Success

        End Function


    End Class

End Namespace
