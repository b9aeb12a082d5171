' Error asking for the full account number, raised by Assert on a true expression and cleared
' otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo

    <Serializable()> Public Class InvalidAccountNumberIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Error
            ' No response is required; the message only asks for the number to be entered in full.
            ResponseRequired = False
            Caption = "Invalid account number issue"
            Message = "Please enter full account number."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAccountNumberIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAccountNumberIssue(BusinessObject))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Because of the Contains check, Remove runs only when an issue with this key is
                ' present.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class

End Namespace
