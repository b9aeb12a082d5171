' Warns, with no response needed, that a rate structure change is invalid for a member-only
' product, naming that product in the message. Assert adds the warning when Expression is true and
' drops it at once if the entry under its key is already answered. When Expression is false, it
' removes the entry only when the key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()>
    Public Class MemberOnlyStructureIssue : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject, ProductName As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Member Only rate structure issue"
            ' ProductName is appended at the end of the message; for a product "Journal" the text
            ' ends "is valid for Journal".
            Message = "Invalid rate structure change. Only rate structures marked as 'Member Price' Or 'Can purchase member only product' is valid for " & ProductName
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, ProductName As String)
            Dim Key As String
            ' GetKey gives an empty string for Nothing, so computing the key before the null check
            ' cannot throw.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New MemberOnlyStructureIssue(BusinessObject, ProductName))
                    ' A Responded entry found under Key right after Add is removed, so an answered
                    ' warning is not kept.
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
                ' Guid g gives "g:<full type name>:", so one key covers the object whatever
                ' product is named.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MemberOnlyStructureIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class
End Namespace
