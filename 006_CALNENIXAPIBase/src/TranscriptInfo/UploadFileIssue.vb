' Defines a yes/no issue that carries the caller's message and whose responses are replaced with
' OK and Cancel. Its static Assert attaches the issue to a business object, or removes it by a key
' built from the object's Guid and this type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace TranscriptInfo
<Serializable()> _
Partial Public Class UploadFileIssue
    Inherits YesNoIssue

    ''' <summary>
    ''' The caller's message, answered OK to go on uploading or Cancel to stop.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
        ' Drops whatever responses the base constructor added, so the list holds exactly OK
        ' followed by Cancel.
        Responses.Clear()
        Responses.Add(New IssueResponse(StandardResponseEnum.OK, Nothing, "OK"))
        Responses.Add(New IssueResponse(StandardResponseEnum.Cancel, Nothing, "Cancel"))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UploadFileIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New UploadFileIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(UploadFileIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
