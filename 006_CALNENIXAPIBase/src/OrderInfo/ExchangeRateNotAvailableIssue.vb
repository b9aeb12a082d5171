' Raises or clears a warning on a business object when no exchange rate exists for a currency. The
' key joins the object's Guid, this type's full name and the currency code, so each currency gets
' its own key. Assert adds the issue when the condition is true and clears it when false. A
' Nothing object makes Assert do nothing.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
<Serializable()>
Public Class ExchangeRateNotAvailableIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject, Currency As String)
        MyBase.New(BusinessObject, Currency)
        Severity = Validation.IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Exchange rate not available issue"
        Message = "Exchange rate for " & Currency & " not available."
    End Sub

    ''' <summary>
    ''' Example: currency "EUR" gives
    ''' "&lt;Guid&gt;:CALNENIX.API.Base.OrderInfo.ExchangeRateNotAvailableIssue:EUR".
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, Currency As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ExchangeRateNotAvailableIssue).FullName, Currency)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Currency As String)
        If BusinessObject IsNot Nothing Then
            Dim sKey = GetKey(BusinessObject, Currency)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New ExchangeRateNotAvailableIssue(BusinessObject, Currency))
                ' Reads back the entry stored under the key GetKey built and takes it out again at
                ' once if it reports Responded, so this lookup depends on that key matching the
                ' stored one.
                If BusinessObject.ValidationIssues.Item(sKey).Responded Then
                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            Else
                BusinessObject.ValidationIssues.Remove(sKey)
            End If
        End If

    End Sub

End Class
End Namespace
