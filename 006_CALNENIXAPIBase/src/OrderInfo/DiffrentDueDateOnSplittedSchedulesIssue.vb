' Error raised when split payment schedules carry a due date different from their parent's; a
' response is required. Assert adds the issue for a true expression and removes its keyed entry
' otherwise, skipping a Nothing object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo

    <Serializable()> Public Class DiffrentDueDateOnSplittedSchedulesIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ResponseRequired = True
            Caption = "Different Due Date On Split Schedules Issue"
            Message = "Split schedules can’t have different due date than parent."
        End Sub

#Region " Public Shared Methods "

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' Without this check the With block would read ValidationIssues from Nothing.
            If BusinessObject IsNot Nothing Then
                With BusinessObject.ValidationIssues
                    If Expression Then
                        .Add(New DiffrentDueDateOnSplittedSchedulesIssue(BusinessObject))
                    Else
                        .Remove(GetKey(BusinessObject))
                    End If
                End With
            End If
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As BusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' The key is the Guid, the full type name and a trailing colon, giving one such
                ' issue per object.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DiffrentDueDateOnSplittedSchedulesIssue).FullName)
            Else
                ' Returned only when GetKey is called directly with Nothing, since Assert filters
                ' that case out first.
                Return String.Empty
            End If
        End Function

#End Region

    End Class
End Namespace
