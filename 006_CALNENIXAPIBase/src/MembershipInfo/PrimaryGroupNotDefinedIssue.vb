' Reports at warning level that no group in a collection is marked primary. Assert adds the issue
' to the collection's ValidationIssues when its expression is true, and removes any existing one,
' found by GetKey, when false.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Shared.Resources

Namespace MembershipInfo

    <Serializable()>
    Public Class PrimaryGroupNotDefinedIssue
        Inherits IssueBase

        Public Sub New()
            ' No business object is passed, because this issue belongs to the whole collection
            ' rather than to one object.
            MyBase.New(Nothing)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Primary Group Not identified Issue"
            Message = "At least one group has to be identified as a primary group."
        End Sub

        Public Shared Function GetKey() As String
            ' The key is ":{type full name}:", with an empty slot where the other issues here
            ' place the object's Guid.
            Return String.Format(":{0}:", GetType(PrimaryGroupNotDefinedIssue).FullName)

        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObjectCollection As BusinessObjectCollection)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New PrimaryGroupNotDefinedIssue())
            Else
                Dim IssueKey As String = GetKey()
                If BusinessObjectCollection.ValidationIssues.Contains(IssueKey) Then
                    BusinessObjectCollection.ValidationIssues.Remove(IssueKey)
                End If
            End If
        End Sub

    End Class
End Namespace
