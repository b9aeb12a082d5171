' Asks the user a yes/no question about a batch ID, raised or cleared through Assert. The question
' text is not held here; the issue identifies it by the subsystem FAR and message id 76 passed to
' the base.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
''' <summary>
''' Issue to confirm if user wants to revert to original batch ID
''' </summary>
<Serializable()> _
Public Class ShouldBatchIDBeReGeneratedIssue
    Inherits YesNoIssue

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Nothing, "FAR", 76)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ShouldBatchIDBeReGeneratedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            ' A True condition adds the question; False removes any pending one by its key.
            BusinessObject.ValidationIssues.Add(New ShouldBatchIDBeReGeneratedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
