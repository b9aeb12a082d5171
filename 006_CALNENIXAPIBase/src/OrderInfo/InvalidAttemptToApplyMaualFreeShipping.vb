' Warns, without needing a response, that manual free shipping cannot be applied to the order, and
' lists the possible reasons. Assert only adds the issue, with no expression and no removal path.
' GetKey builds the Guid-and-type-name key for finding it.
Namespace OrderInfo
    <Serializable()> Public Class InvalidAttemptToApplyMaualFreeShipping
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a Invalid Manual Free Shipping Issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = Core.Validation.IssueSeverityEnum.Warning
            Me.ResponseRequired = False
            Me.Caption = "Invalid Manual Free Shipping"

            ' Placeholders 0 and 1 are two line breaks, which leave a blank line under the
            ' heading. Each later break starts a new line, so the four reasons print one per line.
            Me.Message = String.Format("Manual Free Shipping cannot be applied to this order for one of the following reasons:{0}{1}{2}{3}{4}{5}{6}{7}{8}", vbCrLf, vbCrLf, " - This order already has qualified for free shipping or", vbCrLf, " - There are no products in this order which qualify for free shipping or", vbCrLf, " - This organization unit does not support free shipping or", vbCrLf, " - There are no active free shipping rules available for the order date.")

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAttemptToApplyMaualFreeShipping).FullName)
        End Function

        Public Shared Sub Assert(ByVal BusinessObject As Core.BusinessObject)

            BusinessObject.ValidationIssues.Add(New InvalidAttemptToApplyMaualFreeShipping(BusinessObject))

        End Sub

    End Class

End Namespace
