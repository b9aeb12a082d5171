' Information-level issue refusing to change a canceled contract's status back to active while
' linked insertion orders exist. Assert adds the issue when the expression is true. A false
' expression removes it by key, so re-running the check after the status or links change clears a
' stale entry.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class CannotUpdateContractStatusCodeIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, , , "There are linked insertion order, Canceled Contract Status can not be changed to Active.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key depends on the object and the type only.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotUpdateContractStatusCodeIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotUpdateContractStatusCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
