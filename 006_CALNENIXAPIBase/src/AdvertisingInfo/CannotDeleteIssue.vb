' Information-level issue saying an object cannot be deleted because details exist. Assert toggles
' it: true adds a new issue, and false removes the entry under the key built from the object's
' Guid and this type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class CannotDeleteIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, , , "Details exists cannot delete.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key has the shape "<Guid>:<full type name>:", where the trailing colon marks an
            ' empty property segment.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeleteIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
