' Information-level issue stating that an advertisement cannot be deleted because order
' advertising details exist for it. Assert adds it when the expression is true and removes it by
' key otherwise, so callers can re-run the check after each change to keep the object's issue list
' current.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class CannotDeleteAdvertisementIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, , , "Can not delete Advertisement, order advertising details for advertisement exist.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key is the Guid plus the type name with an empty trailing segment, giving one
            ' key per object for this issue.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteAdvertisementIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeleteAdvertisementIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
