' Keeps a warning that needs no response on an object while the number of files added and the
' order quantity disagree. Assert adds the warning when Expression is true, and removes it again
' at once if the entry under its key has already been answered. When Expression is false, it
' removes the entry only if the key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    <Serializable()>
    Public Class FilesDoesNotMatchOrderQuantityIssue : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Files Does Not Match Order Quantity Issue"
            Message = "No of files added does not match the order quantity. Please increase order quantiy to add more files."
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            Dim Key As String
            ' GetKey returns an empty string for Nothing, so working out the key before the null
            ' check cannot throw.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New FilesDoesNotMatchOrderQuantityIssue(BusinessObject))
                    ' The entry is read back by Key right after Add; if it reports Responded, it
                    ' is taken out straight away instead of staying listed.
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
                ' for one object maps to the same key.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FilesDoesNotMatchOrderQuantityIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class

End Namespace
