Imports System.Runtime.CompilerServices

Namespace [Shared]

  ''' <summary>
  ''' Amounts rounded to a currency's precision in place, e.g. (BaseAmount - BaseDeferredAmount).Round("USD").
  ''' </summary>
  Public Module CurrencyExtensions

    <Extension()>
    Public Function Round(ByVal Amount As Decimal, ByVal CurrencyCode As String) As Decimal
      Return Currency.Round(Amount, CurrencyCode)
    End Function

  End Module

End Namespace
