' Formats and converts money amounts for one organization and org unit. The base currency code,
' symbol and precision are read lazily from the application data cache and kept in fields. The
' symbol and precision look up the currency by the base code, so reading them loads the base code
' first. ConvertBaseAmount multiplies by a rate taken from the current open AR batch, which is
' also fetched once and held. FormatAmount is shared and needs no instance.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Namespace WebInfo
    <Serializable()>
    Public Class MultiCurrency
        Private _BusinessContext As BusinessContext
        Private _OrgId As String
        Private _OrgUnitId As String
        Private _CurrentBatch As IARBatch = Nothing
        Private _BaseCurrency As String
        Private _BaseCurrencySymbol As String
        Private _BaseCurrencyPrecision As Integer

        Public Enum CurrencyMode As Integer
            CurrencySymbol
            CurrencyCode
        End Enum

        Public Sub New(OrgId As String, OrgUnitId As String)
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
            _OrgId = OrgId
            _OrgUnitId = OrgUnitId
        End Sub

        Public ReadOnly Property BusinessContext As BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

        Public ReadOnly Property BaseCurrency As String
            Get
                If String.IsNullOrEmpty(_BaseCurrency) Then
                    _BaseCurrency = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
                End If
                Return _BaseCurrency
            End Get
        End Property

        Public ReadOnly Property BaseCurrencySymbol As String
            Get
                If String.IsNullOrEmpty(_BaseCurrencySymbol) Then
                    _BaseCurrencySymbol = CachedApplicationData.ApplicationDataCache.Currency(BaseCurrency).CurrencySymbol
                End If
                Return _BaseCurrencySymbol
            End Get
        End Property
        Public ReadOnly Property BaseCurrencyPrecision As Integer
            Get
                ' Zero also marks "not loaded yet", so a currency whose precision really is zero
                ' is fetched again on every read.
                If _BaseCurrencyPrecision = 0 Then
                    _BaseCurrencyPrecision = Convert.ToInt32(CachedApplicationData.ApplicationDataCache.Currency(BaseCurrency).CurrencyPrecision)
                End If
                Return _BaseCurrencyPrecision
            End Get
        End Property

        Public ReadOnly Property CurrentOpenBatch As IARBatch
            Get
                Dim theARBatches As IARBatches = Nothing

                ' A missing batch is not cached, so while none exists each read repeats the
                ' existence check; once found, the batch is kept for this object's life.
                If _CurrentBatch Is Nothing Then
                    If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) = True Then
                        theARBatches = CType([Global].GetCollection(_OrgId, _OrgUnitId, Enumerations.NamespaceEnum.AccountingInfo, "ARBatches"), API.AccountingInfo.IARBatches)
                        _CurrentBatch = theARBatches.CurrentOpenBatch()
                    End If
                End If
                Return _CurrentBatch
            End Get
        End Property

        Public Shared Function FormatAmount(Amount As Decimal, CurrencyMode As CurrencyMode, CurrencyCode As String, CurrencySymbol As String) As String
            Dim maxDecimal As Short = 2
            ' Only JPY drops to zero decimals; every other code gets two, whatever
            ' BaseCurrencyPrecision says.
            If Utilities.StringsEqual(CurrencyCode, "JPY") Then maxDecimal = 0
            Dim formattedAmount As String = String.Empty
            Select Case CurrencyMode
                Case MultiCurrency.CurrencyMode.CurrencyCode
                    ' Decimal.Round uses banker's rounding, so 2.345 becomes 2.34. FormatNumber
                    ' groups digits and shows negatives in parentheses, so -1234.5 in USD gives
                    ' (1,234.50) USD.
                    formattedAmount = FormatNumber(Decimal.Round(Amount, maxDecimal), maxDecimal, TriState.True, TriState.True, TriState.True) & " " & CurrencyCode
                Case MultiCurrency.CurrencyMode.CurrencySymbol
                    ' The symbol goes before the parentheses, so -5 with "$" gives $(5.00). A mode
                    ' outside these two cases returns an empty string.
                    formattedAmount = CurrencySymbol & FormatNumber(Decimal.Round(Amount, maxDecimal), maxDecimal, TriState.True, TriState.True, TriState.True)
            End Select
            Return formattedAmount
        End Function

        Public Function ConvertBaseAmount(BaseAmount As Decimal, ToCurrencyCode As String) As Decimal
            Dim Xrate As Decimal = 0, ConvertedAmount As Decimal = 0

            ' This value survives only if no positive rate is found below; a batch detail for the
            ' base currency would replace it.
            If ToCurrencyCode = BaseCurrency Then
                ConvertedAmount = BaseAmount
            End If

            If CurrentOpenBatch Is Nothing = False Then
                ' The first matching detail wins. With no batch or no match the rate stays zero,
                ' and any target other than the base returns 0.
                For Each arbd As IARBatchDetail In CurrentOpenBatch.Details
                    If arbd.CurrencyCodeString = ToCurrencyCode Then
                        Xrate = arbd.Xrate
                        Exit For
                    End If
                Next
            End If
            If Xrate > 0 Then
                ' For example, 100 at rate 1.25 gives 125, then Currency.Round rounds it for the
                ' target code.
                ConvertedAmount = Currency.Round(BaseAmount * Xrate, ToCurrencyCode)
            End If

            Return ConvertedAmount
        End Function
    End Class
End Namespace
