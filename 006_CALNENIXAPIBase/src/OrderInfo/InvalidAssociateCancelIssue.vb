' Warns, with no response needed, that consolidated associate class products follow the corporate
' associates linked to the membership, and points the user at cancelling those associates. Assert
' adds the warning when Expression is true and drops it right away if the entry under its key is
' already answered. When Expression is false, it removes the entry only when its key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    <Serializable()>
    Public Class InvalidAssociateCancelIssue : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "CAC Product cancellation issue"
            Message = "Consolidated Associate class products are driven by the number of corporate associates linked to the membership product. Set the corporate Associate status to CANCELLED for all the class members."
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            Dim Key As String
            ' GetKey gives an empty string for Nothing, so computing the key ahead of the null
            ' check cannot throw.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidAssociateCancelIssue(BusinessObject))
                    ' The lookup by Key right after Add expects the new entry to be found under
                    ' the same key GetKey builds.
                    If (BusinessObject.ValidationIssues(Key).Responded) Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                Else
                    If BusinessObject.ValidationIssues.Contains(Key) Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                End If
            End If
        End Sub

        Public Shared Function GetKey(BusinessObject As BusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' The key ends in a colon with no UniqueKey part: Guid g gives "g:<full type
                ' name>:".
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAssociateCancelIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class

End Namespace
