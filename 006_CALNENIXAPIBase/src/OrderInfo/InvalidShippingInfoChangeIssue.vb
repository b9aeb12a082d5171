' Holds an info issue, needing no response, with the caller's text when a shipping info change is
' not allowed. The object's UniqueKey is passed to the base and ends the key from GetKey. Assert
' adds the issue and removes it at once if the stored entry is answered. When Expression is false,
' it calls Remove directly.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()>
    Public Class InvalidShippingInfoChangeIssue : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject, ErrMessage As String)
            ' BusinessObject must not be Nothing here, since its UniqueKey is read; Assert checks
            ' this before constructing.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Severity = IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Shipping info change invalid issue"
            Message = ErrMessage
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, ErrMessage As String)
            Dim Key As String
            ' GetKey returns an empty string for Nothing, so building the key first cannot throw.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidShippingInfoChangeIssue(BusinessObject, ErrMessage))
                    ' After Add, a Responded entry under Key is removed straight away.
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
                ' Guid g and UniqueKey k give "g:<full type name>:k", so each object and key pair
                ' is tracked apart.
                Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidShippingInfoChangeIssue).FullName, BusinessObject.UniqueKey)
            Else
                Return String.Empty
            End If
        End Function

    End Class
End Namespace
