' Checks a proposed write-off amount against an order line's balance and records one error issue
' explaining why the write-off would be improper. Assert picks a message from the sign of the
' balance and of the balance after the write-off. If a message was chosen, it adds the issue and
' returns True; otherwise it removes any earlier issue and returns False.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class AmountToWriteWillCreateImproperTransactionIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AmountToWriteWillCreateImproperTransactionIssue).FullName)
    End Function

    Public Shared Function Assert(ByVal BusinessObject As IBusinessObject, ByVal AmountToWriteOff As Decimal, ByVal OrderBalance As Decimal) As Boolean
        Dim sMessage As String = ""

        ' With a positive balance the write-off must be negative and must not take the balance
        ' below zero. For a balance of 100, an amount of 20 fails the sign check and -150 leaves
        ' -50, while -100 leaves exactly zero and passes.
        If OrderBalance > 0 Then
            If AmountToWriteOff > 0 Then
                sMessage = "Order balance for line is positive, the amount to writeoff should be negative."
            End If

            If AmountToWriteOff + OrderBalance < 0 Then
                sMessage = "Order balance for line after write-off will be negative."
            End If
        ElseIf OrderBalance < 0 Then
            If AmountToWriteOff < 0 Then
                sMessage = "Order balance for line is negative, the amount to writeoff should be positive."
            End If

            If AmountToWriteOff + OrderBalance > 0 Then
                sMessage = "Order balance for line after write-off will be positive."
            End If
        ElseIf OrderBalance = 0 Then
            sMessage = "Order balance for line is zero, cannot process write-off"
        End If

        ' An amount of zero against a nonzero balance sets no message, so it falls through to the
        ' removal below.
        If sMessage.Length > 0 Then
            BusinessObject.ValidationIssues.Add(New AmountToWriteWillCreateImproperTransactionIssue(BusinessObject, sMessage))

            ' If the stored entry under this key is marked as responded, it is removed, yet the
            ' method still returns True.
            If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)).Responded Then
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

            Return True
        End If

        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        Return False

    End Function
End Class
End Namespace
