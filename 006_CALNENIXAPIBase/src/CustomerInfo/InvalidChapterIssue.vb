' Raises or clears an Error issue for an invalid mapped chapter, keyed by the object's Guid and
' this type's full name.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class InvalidChapterIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, _
                   Nothing, False, "Invalid Mapped Chapter.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' With no object, the Guid part is empty, which gives the key ":<full type name>:".
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidChapterIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidChapterIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A Nothing object is ignored. True adds a new issue, and False removes the entry under
        ' GetKey's key.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidChapterIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidChapterIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
