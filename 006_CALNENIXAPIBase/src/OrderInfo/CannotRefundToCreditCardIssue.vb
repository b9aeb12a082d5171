' Tracks, per receipt number, an error that a refund cannot go back to a credit card, carrying the
' caller's message. Assert adds it once per receipt key and removes that key when Expression is
' false. BusinessObject must not be Nothing, since both Assert and GetKey read it unguarded.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core


Namespace OrderInfo


    <Serializable>
    Public Class CannotRefundToCreditCardIssue : Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ReceiptNumber As Long, Message As String)

            ' The receipt number as text is handed to the base together with Error severity and
            ' the caller's message.
            MyBase.New(BusinessObject, ReceiptNumber.ToString, IssueSeverityEnum.Error, Nothing, True, Message)

        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject, ReceiptNumber As Long) As String
            ' Receipt 1042 gives "<Guid>:<full type name>:1042", so each receipt has its own
            ' entry.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CannotRefundToCreditCardIssue).FullName, ReceiptNumber.ToString)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ReceiptNumber As Long, Message As String)
            If Expression Then
                ' A negative IndexOf means no issue with this key is listed, so repeated true
                ' asserts for one receipt add it only once.
                If BusinessObject.ValidationIssues.IndexOf(GetKey(BusinessObject, ReceiptNumber)) < 0 Then
                    BusinessObject.ValidationIssues.Add(New CannotRefundToCreditCardIssue(BusinessObject, ReceiptNumber, Message))
                End If
            Else
                Dim Key As String = GetKey(BusinessObject, ReceiptNumber)
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End Sub

    End Class

End Namespace
