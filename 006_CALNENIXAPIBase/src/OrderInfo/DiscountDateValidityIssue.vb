' Warning that tells the user the date range in which a discount is valid; no response is
' required. Assert builds it from the effective dates on a true expression and removes it
' otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
    <Serializable()> Public Class DiscountDateValidityIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal EffectiveBeginDate As DateTime, ByVal EffectiveEndDate As DateTime)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Discount Date Issue"

            ' An unset end date (DateTime's default) or one equal to the begin date gives the
            ' "valid from" wording; only a distinct end date produces "between B and E". Or
            ' evaluates both comparisons, which has no effect here.
            If EffectiveEndDate = Nothing Or EffectiveEndDate = EffectiveBeginDate Then
                Message = "This discount is valid from " & EffectiveBeginDate.ToShortDateString
            Else
                ' ToShortDateString formats each date using the current culture.
                Message = "This discount is valid between " & EffectiveBeginDate.ToShortDateString & " and " & EffectiveEndDate.ToShortDateString
            End If

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DiscountDateValidityIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal EffectiveBeginDate As DateTime, ByVal EffectiveEndDate As DateTime)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DiscountDateValidityIssue(BusinessObject, EffectiveBeginDate, EffectiveEndDate))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
