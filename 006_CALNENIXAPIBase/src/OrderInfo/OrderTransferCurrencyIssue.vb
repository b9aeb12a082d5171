' Blocks selecting a product that is locked in another currency. The constructor sets an Error
' with its caption and message. Assert adds a new issue when the expression is true and removes
' the one under GetKey's Guid-and-type-name key when it is false.
Namespace OrderInfo
    <Serializable()> Public Class OrderTransferCurrencyIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates an Order Transfer Currency issue.
        ''' </summary>
        ''' <param name="oBO">The business object.</param>
        Public Sub New(ByVal oBO As Core.IBusinessObject)
            ' Passes Nothing as the second base argument, where sibling issues pass an empty
            ' string.
            MyBase.New(oBO, Nothing)

            Me.Severity = Core.Validation.IssueSeverityEnum.Error
            Me.Caption = "Order Transfer Currency Issue"

            Me.Message = "Product is locked in another currency and cannot be selected."

        End Sub

        Public Shared Function GetKey(ByVal oBusinessObject As Core.IBusinessObject) As String

            Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(OrderTransferCurrencyIssue).FullName)

        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal oBusinessObject As Core.IBusinessObject)
            If Expression Then
                ' Need to change these issues prior to validation phase
                oBusinessObject.ValidationIssues.Add(New OrderTransferCurrencyIssue(oBusinessObject))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            End If
        End Sub

    End Class
End Namespace
