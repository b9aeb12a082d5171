' Error raised when an end date is not later than its begin date; Assert adds it on a true
' expression and otherwise removes it if present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo

    <Serializable()> Public Class InvalidEndDateSetupIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid end date issue"
            Message = "End Date must be greater than Begin Date."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key is the Guid, the full type name and a trailing colon, so repeated raises for
            ' one object share one key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEndDateSetupIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEndDateSetupIssue(BusinessObject))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Guarded by Contains, so clearing does nothing when no issue was raised.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class

End Namespace
