Imports System.Runtime.CompilerServices

''' <summary>
''' Shared helpers of the program. As a module of the root namespace its members serve every
''' CALNENIX namespace by bare name (StringsEqual(a, b)) and as string extensions
''' (a.StringsEqual(b)); the nested classes serve the qualified forms (Utilities.StringsEqual).
''' </summary>
Public Module Common

  <Extension()>
  Public Function StringsEqual(ByVal Value1 As String, ByVal Value2 As String, Optional ByVal IgnoreCase As Boolean = False) As Boolean
    Return Utilities.StringsEqual(Value1, Value2, IgnoreCase)
  End Function

  <Extension()>
  Public Function StringInArr(ByVal Value As String, ByVal ParamArray Values() As String) As Boolean
    Return Utilities.StringInArr(Value, Values)
  End Function

  <Extension()>
  Public Function QuoteString(ByVal Value As String) As String
    Return Functions.QuoteString(Value)
  End Function

  Public Function InvariantDateFormat(ByVal Value As Date) As String
    Return Functions.InvariantDateFormat(Value)
  End Function

  Public Function InvariantDateFormat(ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer) As String
    Return Functions.InvariantDateFormat(Year, Month, Day)
  End Function

  Public Function IsNullDate(ByVal Value As Object) As Boolean
    Return Functions.IsNullDate(Value)
  End Function

  Public Function NVLString(ByVal Value As Object) As String
    Return Functions.NVLString(Value)
  End Function

  Public Function NewLine() As String
    Return Functions.NewLine
  End Function

  Public Function GetMaskedCreditCardNo(ByVal CardNumber As String) As String
    Return Functions.GetMaskedCreditCardNo(CardNumber)
  End Function

  Public Function GetPartialCreditCardNo(ByVal CardNumber As String) As String
    Return Functions.GetPartialCreditCardNo(CardNumber)
  End Function

  Public Function Round(ByVal Amount As Decimal, ByVal CurrencyCode As String) As Decimal
    Return Currency.Round(Amount, CurrencyCode)
  End Function

End Module
