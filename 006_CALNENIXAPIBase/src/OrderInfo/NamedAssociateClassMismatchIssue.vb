' Warns, with no response needed, that a change left the associate class members linked to a
' membership mismatched, and that mismatched associates will be marked cancelled. Assert adds the
' warning when Expression is true and removes it again at once if the entry under its key is
' already answered. When Expression is false, it removes the entry only when the key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()>
    Public Class NamedAssociateClassMismatchIssue : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Named associate mismatch issue"
            Message = "This change has resulted in a mismatch of associate class members, linked to the membership. Mismatched associate member status will be marked as cancelled."
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            Dim Key As String
            ' GetKey returns an empty string for Nothing, so the key can be taken before the
            ' object is checked.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New NamedAssociateClassMismatchIssue(BusinessObject))
                    ' The new entry is read back by Key; if it reports Responded, it is removed
                    ' straight away.
                    If BusinessObject.ValidationIssues(Key).Responded Then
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
                ' Guid g gives "g:<full type name>:" with an empty last part, so every instance
                ' for one object shares the key.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NamedAssociateClassMismatchIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class
End Namespace
