Imports System.Globalization
Imports System.Text.RegularExpressions

Partial Public Module Common

  ''' <summary>
  ''' Formatting and conversion helpers for SQL text and display. API.Core.Functions builds on
  ''' this class.
  ''' </summary>
  Public Class Functions

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' A SQL string literal: the value in single quotes, embedded quotes doubled. Nothing gives ''.
    ''' </summary>
    Public Shared Function QuoteString(ByVal Value As String) As String
      Return "'" & If(Value, String.Empty).Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Culture-independent date and time text (ISO 8601), read the same by the database and CDate.
    ''' </summary>
    Public Shared Function InvariantDateFormat(ByVal Value As Date) As String
      Return Value.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Culture-independent text (yyyy-MM-dd) of the date with the given parts.
    ''' </summary>
    Public Shared Function InvariantDateFormat(ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer) As String
      Return New Date(Year, Month, Day).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The amount as text with a period as decimal separator, for SQL text.
    ''' </summary>
    Public Shared Function InvariantDecimal(ByVal Value As Decimal) As String
      Return Value.ToString(CultureInfo.InvariantCulture)
    End Function

    Public Shared Function IsNumeric(ByVal Value As Object) As Boolean
      Return Information.IsNumeric(Value)
    End Function

    Public Shared Function IsDate(ByVal Value As Object) As Boolean
      Return Information.IsDate(Value)
    End Function

    Public Shared ReadOnly Property NewLine() As String
      Get
        Return Environment.NewLine
      End Get
    End Property

    ''' <summary>
    ''' Nothing, DBNull and Date.MinValue (how an empty date property reads) are null dates.
    ''' </summary>
    Public Shared Function IsNullDate(ByVal Value As Object) As Boolean
      If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return True
      If TypeOf Value Is String AndAlso String.IsNullOrEmpty(CStr(Value)) Then Return True
      Return CDate(Value) = Date.MinValue
    End Function

    ''' <summary>
    ''' The value as text; Nothing and DBNull give the empty string.
    ''' </summary>
    Public Shared Function NVLString(ByVal Value As Object) As String
      If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return String.Empty
      Return Value.ToString()
    End Function

    ''' <summary>
    ''' The card number with every character but the last four replaced by '*'.
    ''' </summary>
    Public Shared Function GetMaskedCreditCardNo(ByVal CardNumber As String) As String
      If String.IsNullOrEmpty(CardNumber) OrElse CardNumber.Length <= 4 Then Return CardNumber
      Return New String("*"c, CardNumber.Length - 4) & CardNumber.Substring(CardNumber.Length - 4)
    End Function

    ''' <summary>
    ''' The last four characters of the card number (all of it when shorter).
    ''' </summary>
    Public Shared Function GetPartialCreditCardNo(ByVal CardNumber As String) As String
      If String.IsNullOrEmpty(CardNumber) OrElse CardNumber.Length <= 4 Then Return CardNumber
      Return CardNumber.Substring(CardNumber.Length - 4)
    End Function

    ''' <summary>
    ''' The text of an HTML fragment: tags removed, entities decoded.
    ''' </summary>
    Public Shared Function UnHtml(ByVal Value As String) As String
      If String.IsNullOrEmpty(Value) Then Return String.Empty
      Return System.Web.HttpUtility.HtmlDecode(Regex.Replace(Value, "<[^>]*>", String.Empty))
    End Function

  End Class

End Module
