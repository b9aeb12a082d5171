' Keeps the application resource list in step with files on the application server. RemoveItem
' queues a deletable, already-saved resource's original file for server deletion before dropping
' it from the list. After a successful save, the AfterSave handler deletes files whose name
' changed and uploads or copies new content.
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationResources
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationResources


    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub

    ''' <summary>
    ''' Uses the original Subfolder and FileName values, so the file actually stored on the server
    ''' is queued even if the resource was edited before removal.
    ''' </summary>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      Dim resource = Me(index)
      If resource.CanDelete AndAlso Not resource.IsNewObjectFlag Then
        resource.AddAppServerResourceToBeDeleted(resource.UploadResourceTypeEnum, CStr(resource.GetOriginalPropertyValue("Subfolder")), CStr(resource.GetOriginalPropertyValue("FileName")))
      End If
      MyBase.RemoveItem(index)
    End Sub

    Private Sub ApplicationResources_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
      If SaveSuccessful Then
        Dim output As String

        For Each resource As ApplicationResource In Me

          ' Deleting files from App server
          If resource.ObjectState <> BusinessObjectState.IsNew Then
            ' The comparison ignores case, so renaming a.PNG to a.png deletes nothing. Clearing
            ' the name counts as a change, so the old file is deleted.
            If Not String.Equals(resource.GetOriginalPropertyValue("FileName").ToString, resource.FileName, StringComparison.InvariantCultureIgnoreCase) Then
              ThirdPartyInterfaces.FileOperation.DeleteFile(resource.UploadResourceTypeEnum, resource.GetOriginalPropertyValue("FileName").ToString, CStr(resource.GetOriginalPropertyValue("Subfolder")))
            End If
          End If

          ' uploading file on app server (new file or file being replaced with a new file)
          If Not String.IsNullOrEmpty(resource.FileName) Then
            ' Image bytes take priority, then CopyFrom, then the local path. For example, an image
            ' resource with bytes uploads the bytes even when CopyFrom is set.
            If Not String.IsNullOrWhiteSpace(resource.FullLocalPath) OrElse resource.CopyFrom IsNot Nothing Then
              If resource.IsImageResource AndAlso resource.GetImageBytes IsNot Nothing AndAlso resource.GetImageBytes.Length > 0 Then
                output = ThirdPartyInterfaces.FileOperation.UploadFileAsBytes(resource.UploadResourceTypeEnum, resource.GetImageBytes, resource.FileName, resource.Subfolder, resource.OverridableFlag)
              ElseIf resource.CopyFrom IsNot Nothing Then
                output = ThirdPartyInterfaces.FileOperation.CopyFile(resource.UploadResourceTypeEnum, resource.FileName, resource.Subfolder, resource.OverridableFlag, resource.CopyFrom.UploadResourceTypeEnum, resource.CopyFrom.FileName, resource.CopyFrom.Subfolder)
              Else
                output = ThirdPartyInterfaces.FileOperation.UploadFile(resource.UploadResourceTypeEnum, resource.FullLocalPath, resource.Subfolder, resource.OverridableFlag, resource.FileName)
              End If

              If Not String.IsNullOrEmpty(output) AndAlso Not output.ToString.Contains("successfully been uploaded") AndAlso Not output.ToString.Contains("successfully been copied") Then
                ProductInfo.ErrorWhileUploadingImageIssue.Assert(resource, True, output)
              Else
                ' Clearing the path means a later save with no CopyFrom fails this check and does
                ' not upload the file again.
                resource.FullLocalPath = String.Empty
              End If
            End If
          End If
        Next
      End If
    End Sub

  End Class
End Namespace
