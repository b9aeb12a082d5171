' Rejects a coupon begin date later than the date the coupon was first used, by adding a moderate
' issue that names that date. Assert clears the issue again when the expression turns false.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class CouponAlreadyUsedPriorToBeginDate
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject, Datevalue As DateTime)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Moderate
            Caption = "Invalid coupon effective begin date  Issue"
            ' String.Concat turns Datevalue into text with the current culture's general date and
            ' time format, so the time appears as well, unlike the short date used by the tax
            ' definition issue.
            Message = String.Concat("This coupon has already been utilized on  ", Datevalue, ". Therefore begin date cannot be greater than this date.")
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, DateValue As DateTime)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    ' Each true call builds a fresh issue that carries the date passed in that
                    ' call.
                    BusinessObject.ValidationIssues.Add(New CouponAlreadyUsedPriorToBeginDate(BusinessObject, DateValue))
                Else
                    Dim sKey As String = GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouponAlreadyUsedPriorToBeginDate).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace
