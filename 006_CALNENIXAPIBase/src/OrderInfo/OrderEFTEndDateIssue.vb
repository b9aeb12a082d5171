Namespace OrderInfo

    ''' <summary>
    ''' YesNoIssue implementation of Order EFT End Date Issue.
    ''' </summary>
    <Serializable()> Partial Public Class OrderEFTEndDateIssue
        Inherits Core.Validation.YesNoIssue

        ''' <summary>
        ''' Asks to confirm the end date that stops the line's EFT payments.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Caption = "EFT End Date"
            Message = "The end date stops the EFT payments of this order line. Do you want to continue?"
        End Sub

        ''' <summary>
        ''' Key is "{Guid}:{type full name}:" with a trailing colon.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderEFTEndDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject)
            ' True adds without checking for an existing entry. False removes only when the key is
            ' present.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New OrderEFTEndDateIssue(BusinessObject))
            Else
                Dim ky As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(ky) Then
                    BusinessObject.ValidationIssues.Remove(ky)
                End If
            End If
        End Sub

    End Class
End Namespace
