' Warns, with no response needed, that the limit on associates has been met and no more can be
' entered. Assert adds the warning when Expression is true and removes it again at once if the
' entry under its key is already answered. When Expression is false, it calls Remove without
' checking Contains.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()>
    Public Class MaximumPermissibleAssociatesReached : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Associates exceeds maximum limit"
            Message = "Limit set for associates has been met. Additional associates cannot be entered."
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            Dim Key As String
            ' GetKey yields an empty string for Nothing, so taking the key before the null check
            ' cannot throw.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New MaximumPermissibleAssociatesReached(BusinessObject))
                    ' The entry is looked up by the key just used for Add; if it reports
                    ' Responded, it is dropped immediately.
                    If BusinessObject.ValidationIssues(Key).Responded Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

        Public Shared Function GetKey(BusinessObject As BusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' Guid g gives "g:<full type name>:" with an empty last part, so one key covers
                ' the object.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MaximumPermissibleAssociatesReached).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class

End Namespace
