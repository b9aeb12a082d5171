' Raises an error that needs no response when dates are changed after revenue recognition entries
' exist, and clears it otherwise. The object's UniqueKey is passed to the base and ends the key
' from GetKey. Assert adds the issue, removes it at once if the entry under that key is answered,
' and on false removes the entry only when the key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo

    <Serializable()>
    Public Class InvalidDateChangeAfterRevenueRecognized : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' BusinessObject must not be Nothing here, since its UniqueKey is read; Assert checks
            ' this before constructing.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Date Change Issue"
            Message = "Revenue Recognition entries exist, dates can’t be changed."
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' The key ends with UniqueKey: Guid g and UniqueKey k give
                ' "g:CALNENIX.API.Base.OrderInfo.InvalidDateChangeAfterRevenueRecognized:k".
                Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidDateChangeAfterRevenueRecognized).FullName, BusinessObject.UniqueKey)
            Else
                Return String.Empty
            End If
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            Dim Key As String
            ' GetKey returns an empty string for Nothing, so the key is built before the null
            ' check without throwing.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidDateChangeAfterRevenueRecognized(BusinessObject))
                    ' A Responded entry under Key is removed right after Add, so an answered issue
                    ' is not left listed.
                    If BusinessObject.ValidationIssues(Key).Responded Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                ElseIf BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class

End Namespace
