' Poses a yes/no question on a receipt about creating an unapplied receipt after an overpayment.
' The attributes declare Yes and No options plus a caption and message under subsystem "FAR". The
' constructor then sets Message from AppMessages. Assert adds or removes the issue using the
' receipt's Guid key.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace AccountingInfo
    <Serializable()> _
    <ValidationIssueOption(StandardResponseEnum.Yes, "Yes")> _
    <ValidationIssueOption(StandardResponseEnum.No, "No")> _
    <ValidationIssue(Name:="CreateUnappliedReceiptTransactionIssue", Caption:="Unapplied Receipt Issue", Message:="When customer makes an overpayment, an unapplied receipt will be created.  Do you want to proceed?", Subsystem:="FAR")> _
    Public Class CreateUnappliedReceiptTransactionIssue
        Inherits AccountingYesNoIssueBase

#Region " Constructors "
        Public Sub New(Receipt As API.AccountingInfo.IARReceipt, ByVal IsAmountAppliedToAnyOrder As Boolean)
            MyBase.New(Receipt, Nothing)
            ' Chooses the text by whether any of the amount is applied to an order: True reads
            ' "FAR" entry 73, False reads entry 13. The text is assigned after the base
            ' constructor has run.
            If IsAmountAppliedToAnyOrder Then
                Me.Message = Core.AppMessages.GetMessage("FAR", 73)
            Else
                Me.Message = Core.AppMessages.GetMessage("FAR", 13)
            End If
        End Sub

        Public Shared Function GetKey(ByVal Receipt As API.AccountingInfo.IARReceipt) As String
            Return String.Format("{0}:{1}:", Receipt.Guid, GetType(CreateUnappliedReceiptTransactionIssue).FullName)
        End Function

        ''' <summary>
        ''' IsAmountAppliedToAnyOrder matters only when Expression is True. Removal needs just the
        ''' receipt's key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal Receipt As API.AccountingInfo.IARReceipt, ByVal IsAmountAppliedToAnyOrder As Boolean)
            If Expression Then
                Receipt.ValidationIssues.Add(New CreateUnappliedReceiptTransactionIssue(Receipt, IsAmountAppliedToAnyOrder))
            Else
                Receipt.ValidationIssues.Remove(GetKey(Receipt))
            End If
        End Sub

#End Region

    End Class
End Namespace
