' Reports one of two cases: EFT details used by an EFT680-created receipt cannot be deleted yet,
' or the bill-to customer of an order with such a payment cannot be changed yet. The constructor
' picks severity and wording from BillToChange. False gives an Error about the deletion, and true
' gives a Warning about the bill-to change. Both messages show the add date and the until date.
' Assert adds a new issue on a true expression and otherwise removes by GetKey's
' Guid-and-type-name key, which both cases share.
Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of EFT Receipt Exists Issue.
    ''' </summary>
    <Serializable()> Public Class EFTReceiptExistsIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Adddate As Date, ByVal UntilDate As Date, ByVal BillToChange As Boolean)
            MyBase.New(BusinessObject, "")
            Severity = Core.Validation.IssueSeverityEnum.Error

            ' Severity was just set to Error, and only the bill-to branch lowers it to Warning.
            If BillToChange = False Then
                ' Both dates keep only their date part and are shown in the current culture's
                ' short date form.
                Message = String.Format("You are attempting to delete EFT information that was used for a receipt created by EFT680 on {0}. This information cannot be deleted until {1}.", Adddate.Date.ToShortDateString, UntilDate.Date.ToShortDateString)
            Else
                Severity = Core.Validation.IssueSeverityEnum.Warning
                Message = String.Format("The order on which you are attempting to change the bill-to customer has a payment created by EFT680 on {0}. The bill-to customer cannot be changed until {1}.", Adddate.Date.ToShortDateString, UntilDate.Date.ToShortDateString)
            End If

        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EFTReceiptExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Adddate As Date, ByVal UntilDate As Date, ByVal BillToChange As Boolean)
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New EFTReceiptExistsIssue(BusinessObject, Adddate, UntilDate, BillToChange))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
