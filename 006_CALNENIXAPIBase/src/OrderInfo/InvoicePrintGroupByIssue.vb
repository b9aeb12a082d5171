' Asks whether an invoice is ordered by invoice number or by order number. The constructor builds
' an Info-level issue that needs a response and offers two answers: Yes, labelled "Invoice
' Number", which is the default, and No, labelled "Order Number". For an order detail it also sets
' Reference to the line number. Assert adds the issue on a true expression and removes it by
' GetKey's Guid-and-type-name key on a false one. A null object makes Assert do nothing and makes
' GetKey return an empty string.
Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of Invoice Print Group By Issue.
    ''' </summary>
    <Serializable()> Public Class InvoicePrintGroupByIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Scratch holder reused for each response while the constructor builds them; afterwards it
        ''' holds the No response.
        ''' </summary>
        Private _IssueResponse As Core.Validation.IssueResponse

        ''' <summary>
        ''' Creates a Invoice Print Group By Issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = Core.Validation.IssueSeverityEnum.Info
            Me.ResponseRequired = True
            Me.Caption = "Invoice"

            Me.Message = "Would you like the invoice ordered by invoice number or order number?" & _
                         ""

            ' Only an order detail gets a Reference, which is its order line number.
            If TypeOf BusinessObject Is CALNENIX.API.OrderInfo.IOrderDetail Then
                Reference = CType(BusinessObject, CALNENIX.API.OrderInfo.IOrderDetail).OrderLineNumber
            End If

            _IssueResponse = New Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, Nothing, "Invoice Number")
            Me.Responses.Add(_IssueResponse)
            ' Set before the field is reassigned, so Yes, not No, becomes the default.
            Me.Responses.DefaultResponse = _IssueResponse
            _IssueResponse = New Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, Nothing, "Order Number")
            Me.Responses.Add(_IssueResponse)

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String


            If BusinessObject IsNot Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvoicePrintGroupByIssue).FullName)
            Else
                Return String.Empty
            End If

        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)

            If BusinessObject IsNot Nothing Then

                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvoicePrintGroupByIssue(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If

            End If
        End Sub

    End Class

End Namespace
