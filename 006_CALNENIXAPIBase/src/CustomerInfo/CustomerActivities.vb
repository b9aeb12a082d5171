' Extends the generated customer activity collection with row-level visibility filtering, guarded
' deletion and deferred deletion of uploaded files. Both Fill overloads add a filter built from
' the current persona's permissions before loading. That filter keeps out other staff members'
' private contacts and activities whose call topic needs an access point the persona lacks.
' Removal is refused for saved activities added by NOTIFY and for activities that refuse deletion
' themselves. File names queued through SetFilesToDelete are deleted from server storage after a
' save. Each name stays queued until its delete reports no error.
Namespace CustomerInfo
    <Serializable()> _
    Public Class CustomerActivities
        Inherits Generated.CustomerInfo.CustomerActivities

        ''' <summary>
        ''' Each entry is "FileName|FolderName", for example "a.doc|12". The queue lives only in
        ''' memory on this collection.
        ''' </summary>
        Private _DeletableFiles As New ArrayList

#Region " Constructors "
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region


        Public Overloads Overrides Function AddContactTrackingRecord() As API.CustomerInfo.ICustomerActivity
            ' A missing CONTACTTRACKING code and an inactive one are treated alike: no activity is
            ' created. The code is looked up twice, once for each test.
            Dim CheckContactTrackingCode As Boolean = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "ACTIVITY", "CONTACTTRACKING") Is Nothing OrElse _
                                                      CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "ACTIVITY", "CONTACTTRACKING").ActiveFlag = False
            If CheckContactTrackingCode Then
                ' The issue is raised and Nothing is returned. This method only adds that issue
                ' and never clears it.
                ContactTrackingInactiveCodeIssue.Assert(CheckContactTrackingCode, Me)
            Else
                Dim thisActivity As API.CustomerInfo.ICustomerActivity
                thisActivity = AddNew()
                ' The new activity is already in the collection through AddNew. Its subsystem is
                ' then set to the MRM code.
                thisActivity.Subsystem = thisActivity.Subsystem.List("MRM").ToCodeObject
                Return thisActivity
            End If
            Return Nothing
        End Function

        Public Overrides Function DeleteActivityAndSave(ByVal ActivityId As Long) As Boolean
            Dim blnReturn As Boolean = False
            Dim Activity As API.CustomerInfo.ICustomerActivity
            ' The already loaded items are searched first. The database is queried only when the
            ' id is not among them.
            Activity = Me.FindObject("CustomerActivityId", ActivityId)
            If Activity Is Nothing Then
                ' Reset discards whatever filter the collection had, so afterwards the collection
                ' reflects only this id. Fill goes through the override below, so the visibility
                ' filter still applies. An activity hidden by it stays Nothing, and the method
                ' returns False.
                Filter.Reset()
                Filter.Add("CustomerActivityId", CStr(ActivityId))
                Fill(False, True)
                Activity = Me.FindObject("CustomerActivityId", ActivityId)
            End If
            ' Activities with follow-up activities are left alone and nothing is saved; the method
            ' returns False.
            If Activity IsNot Nothing AndAlso Activity.FollowUpActivities.Count = 0 Then
                Me.Remove(Activity)
                blnReturn = Me.Save()
                ' Queued server files are deleted only when this save succeeds.
                If blnReturn = True Then DeleteServerFiles()
            End If
            Return blnReturn
        End Function

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            ' The collection's CanDelete property below is checked before the item's own CanDelete.
            If CanDelete(Me.Item(index)) AndAlso Me.Item(index).CanDelete Then
                MyBase.RemoveItem(index)
            Else
                ' The item stays in the collection. An issue naming it is recorded on the
                ' collection's ValidationIssues instead.
                DeleteOfSystemActivityNotAllowedIssue.Assert(True, ValidationIssues, Me.Item(index))
            End If
        End Sub

        Public Overrides Sub SetFilesToDelete(FileName As String, FolderName As Long)
            ' The folder number is appended as text. "a.doc" in folder 12 is queued as "a.doc|12"
            ' and split apart again in DeleteServerFiles.
            _DeletableFiles.Add(FileName & "|" & FolderName)
        End Sub

        Protected Overrides Sub OnInsertComplete(value As Core.IBusinessObject)
            MyBase.OnInsertComplete(value)
            Dim Activity As API.CustomerInfo.ICustomerActivity = value
            ' The update runs for top-level activities (ParentActivityId 0). It also runs for
            ' self-parented ones that have a MasterCustomerId but no ReferenceMasterCustomer.
            If Activity.ParentActivityId = 0 OrElse (Activity.ParentActivityId = Activity.CustomerActivityId AndAlso Activity.ReferenceMasterCustomer.Length = 0 AndAlso Activity.MasterCustomerId.Length > 0) Then
                Activity.UpdateCustomerActivityInformation()
            End If
        End Sub
        ''' <summary>
        ''' Runs after every save, whether SaveSuccessful is True or False.
        ''' </summary>
        Private Sub CustomerActivities_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave
            DeleteServerFiles()
        End Sub

        Private Sub DeleteServerFiles()
            Dim DeleteResult As String = String.Empty
            If _DeletableFiles IsNot Nothing AndAlso _DeletableFiles.Count > 0 Then
                Dim DelFile As String
                Dim Del() As String
                ' Walking backwards means removing entry i does not shift the entries not yet
                ' visited.
                For i As Int32 = _DeletableFiles.Count - 1 To 0 Step -1
                    DelFile = _DeletableFiles(i)
                    DeleteResult = ""
                    Del = DelFile.Split("|")
                    DeleteResult = ThirdPartyInterfaces.FileOperation.DeleteFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.LBRY, Del(0), Del(1))
                    ' An empty result counts as success. Any other result leaves the entry queued,
                    ' so the next save retries it.
                    If DeleteResult = "" Then _DeletableFiles.Remove(DelFile)
                Next
            End If
        End Sub

        Private ReadOnly Property CanDelete(ByVal Item As API.CustomerInfo.ICustomerActivity) As Boolean
            Get
                ' Rows still in the Added state can always be removed, since they have never been
                ' saved.
                If Item.SourceRow.RowState <> DataRowState.Added AndAlso Item.AddedBy = "NOTIFY" Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        Public Overrides Sub Fill()
            AddAdditionalFilter()
            MyBase.Fill()
        End Sub

        ''' <summary>
        ''' Both overloads add the filter, so neither load path skips the visibility rules.
        ''' </summary>
        Public Overrides Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean, Optional Append As Boolean = False)
            AddAdditionalFilter()
            MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
        End Sub

        Private Sub AddAdditionalFilter()
            Dim AdditionalFilter As String = GetAdditionalFilter()
            If Not String.IsNullOrWhiteSpace(AdditionalFilter) Then Filter.Add(New Core.FilterItem(AdditionalFilter))
        End Sub

        Public Overrides Function GetAdditionalFilter() As String
            Dim Filter As Text.StringBuilder = New Text.StringBuilder()
            ' Without VIEWPVTCONT, only the user's own contacts and non-private contacts are
            ' loaded. Single quotes in the user id are doubled, so O'X becomes 'O''X' inside the
            ' SQL text.
            If Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission("VIEWPVTCONT") Then
                With Filter
                    .Append(" (( STAFF_USER_ID = '" & Replace([Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).UserId, "'", "''") & "' ) OR ")
                    .Append("( PRIVATE_CONTACT_FLAG = 'N' ))")
                End With
            End If
            Dim InvalidCodeFilter As String = GetInvalidCodeFilter()
            ' AND is added only when both parts are non-empty. A persona with VIEWPVTCONT and no
            ' restricted topics gets an empty string, and then no filter item is added.
            If Filter.Length > 0 AndAlso Not String.IsNullOrWhiteSpace(InvalidCodeFilter) Then
                Filter.Append(" AND ")
            End If
            Filter.Append(InvalidCodeFilter)
            Return Filter.ToString()
        End Function

        Private Function GetInvalidCodeFilter() As String
            Dim Filter As Text.StringBuilder = New Text.StringBuilder()
            Dim FilterValue As Text.StringBuilder = New Text.StringBuilder()
            Dim CallTopics = CachedApplicationData.ApplicationDataCache.ApplicationCodes("MRM", "CALL_TOPIC")
            For Each CallTopic As API.ApplicationInfo.IApplicationCode In CallTopics
                ' Topics with no access point code are never excluded. A topic is excluded only
                ' when its access point is set and the persona lacks permission for it.
                If CallTopic.AccessPointCode.Length > 0 AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CallTopic.AccessPointCode) Then
                    If FilterValue.Length > 0 Then
                        FilterValue.Append(",")
                    End If
                    FilterValue.Append("'" & Replace(CallTopic.Code, "'", "''") & "'")
                End If
            Next
            If FilterValue.Length > 0 Then
                With Filter
                    ' With restricted topics A and B the result is "
                    ' (ACTIVITY_CODE='CONTACTTRACKING' OR (CALL_TOPIC_CODE IS NULL OR
                    ' CALL_TOPIC_CODE NOT IN('A','B')))". Contact tracking rows and rows without a
                    ' topic still load.
                    .Append(" (ACTIVITY_CODE='CONTACTTRACKING' OR (CALL_TOPIC_CODE IS NULL OR CALL_TOPIC_CODE NOT IN(")
                    .Append(FilterValue.ToString())
                    .Append(")))")
                End With
            End If
            Return Filter.ToString()
        End Function
    End Class
End Namespace
