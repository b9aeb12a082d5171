' Warning, not an error, that the quantity available for a subscription is below the ordered
' quantity; no response is required. Assert raises it on a true expression and otherwise removes
' it when present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo

    <Serializable()> Public Class InvalidOrderQuantityIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

            Public Sub New(ByVal BusinessObject As IBusinessObject)
                MyBase.New(BusinessObject)

                ' Warning severity sets this apart from the zero-quantity issue, which is an
                ' Error.
                Severity = Validation.IssueSeverityEnum.Warning
                ResponseRequired = False
                Caption = "Invalid order quantity issue"
                Message = "Available quantity for subscription is less then order quantity."

            End Sub

            Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOrderQuantityIssue).FullName)
            End Function

            Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidOrderQuantityIssue(BusinessObject))
                Else
                    Dim Key As String = GetKey(BusinessObject)
                    ' Remove only follows a positive Contains check.
                    If BusinessObject.ValidationIssues.Contains(Key) Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                End If
            End Sub

        End Class

End Namespace
