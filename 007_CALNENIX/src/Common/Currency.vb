Partial Public Module Common

  ''' <summary>
  ''' Rounding of amounts to the precision of their currency.
  ''' </summary>
  Public NotInheritable Class Currency

    Private Shared ReadOnly _Precisions As New Concurrent.ConcurrentDictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Rounds half away from zero to the currency's precision (APP_CURRENCY.CURRENCY_PRECISION).
    ''' A currency without a row rounds to Constants.CurrencyRoundDecimal places.
    ''' </summary>
    Public Shared Function Round(ByVal Amount As Decimal, ByVal CurrencyCode As String) As Decimal
      Return Round(Amount, Precision(CurrencyCode))
    End Function

    Public Shared Function Round(ByVal Amount As Decimal, ByVal Decimals As Integer) As Decimal
      Return Decimal.Round(Amount, Decimals, MidpointRounding.AwayFromZero)
    End Function

    Private Shared Function Precision(ByVal CurrencyCode As String) As Integer
      If String.IsNullOrEmpty(CurrencyCode) Then Return Constants.CurrencyRoundDecimal
      Return _Precisions.GetOrAdd(CurrencyCode, AddressOf ReadPrecision)
    End Function

    Private Shared Function ReadPrecision(ByVal CurrencyCode As String) As Integer
      Dim Filter() As CacheFilterItem = {New CacheFilterItem("CurrencyCode", CurrencyCode)}
      For Each Item As API.Core.IBusinessObject In CacheLoader.LoadBOCFromCache(GetType(API.ApplicationInfo.IApplicationCurrencies), Filter)
        If Utilities.StringsEqual(CStr(Item.GetPropertyValue("CurrencyCode")), CurrencyCode, True) Then
          Return CInt(Item.GetPropertyValue("CurrencyPrecision"))
        End If
      Next
      Return Constants.CurrencyRoundDecimal
    End Function

  End Class

End Module
