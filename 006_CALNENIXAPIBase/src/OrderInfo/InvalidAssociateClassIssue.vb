' Warns, with no response needed, that the class chosen for an associate is not allowed by the
' setup. Assert adds the warning when Expression is true and removes it again at once if the entry
' stored under its key reports Responded. When Expression is false, it removes the entry only when
' the key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()>
    Public Class InvalidAssociateClassIssue : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Associate class issue"
            Message = "The class you have selected for the associate is not valid. The setup does not allow this class."
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            Dim Key As String
            ' GetKey returns an empty string for Nothing, so the key can be built before the
            ' object is checked.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidAssociateClassIssue(BusinessObject))
                    ' An already answered entry is removed at once, so this warning does not
                    ' remain listed after a response.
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
                ' Guid g gives "g:<full type name>:"; every instance for one object shares that
                ' key.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAssociateClassIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class

End Namespace
