' Error-level issue blocking deletion of a media while products exist for it. The media string
' does three jobs: it goes to the base in the property slot, it is appended to the message, and
' GetKey uses it as the key's last segment. One object can therefore hold a separate issue per
' media.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class DeleteMediaWhenProductExistsIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Media As String)
            MyBase.New(BusinessObject, Media, IssueSeverityEnum.Error, , , "Can not delete. Product(s) exists for this media " & Media)
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' For example, media "TV" gives "<Guid>:<full type name>:TV". Assert must be called
            ' with the same media string to remove the issue it added.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(DeleteMediaWhenProductExistsIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Media As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteMediaWhenProductExistsIssue(BusinessObject, Media))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, Media))
            End If
        End Sub
    End Class
End Namespace
