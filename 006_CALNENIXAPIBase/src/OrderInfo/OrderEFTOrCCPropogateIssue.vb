Namespace OrderInfo
    <Serializable()> Partial Public Class OrderEFTOrCCPropogateIssue
        Inherits Core.Validation.YesNoIssue

        ''' <summary>
        ''' Asks whether the line's credit card (CC) or EFT (DD) information is copied to the other lines.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal AutoPayMethod As String)
            MyBase.New(BusinessObject, String.Empty)
            Caption = "Copy Payment Information"
            Message = String.Format("The selected order line contains {0} information. Would you like to copy this payment information to the remaining order lines?", If(AutoPayMethod = "DD", "EFT", "credit card"))
        End Sub

        ''' <summary>
        ''' Key is "{Guid}:{type full name}:". AutoPayMethod is not part of it.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderEFTOrCCPropogateIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal AutoPayMethod As String)
            ' AutoPayMethod is used only when raising the issue. Clearing needs just the key, so
            ' the value is ignored when Expression is False.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New OrderEFTOrCCPropogateIssue(BusinessObject, AutoPayMethod))
            Else
                Dim ky As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(ky) Then
                    BusinessObject.ValidationIssues.Remove(ky)
                End If
            End If
        End Sub

    End Class
End Namespace
