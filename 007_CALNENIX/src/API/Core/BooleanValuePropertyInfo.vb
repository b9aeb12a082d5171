' Maps a boolean business property onto a text column that stores "Y" or "N". Reading accepts
' several truthy spellings in any letter case and treats null or any other text as False. Writing
' and SQL rendering turn Booleans and those same spellings into "Y", anything else into "N", and
' null into DB null or the bare word null. QuotedValue and UnicodeQuotedValue wrap the output of
' SQLValue, so all three share one mapping.
Namespace API.Core
  Public Class BooleanValuePropertyInfo
    Inherits ValuePropertyInfo
    Implements IBooleanValuePropertyInfo

#Region "Methods"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A null cell reads as False rather than DBNull, so callers never get a third state from this
    ''' getter; e.g. "yes" uppercases to "YES" and returns True, while "N" or "2" returns False.
    ''' </summary>
    Public Overrides Function GetColumnValue(ByVal Row As DataRow) As Object
      If Row.IsNull(_ColumnName) OrElse Row.Item(_ColumnName) Is Nothing Then
        Return False
      Else
        Select Case CStr(Row.Item(_ColumnName)).ToUpper
          Case "Y", "1", "T", "YES", "TRUE"
            Return True
          Case Else
            Return False
        End Select
      End If
    End Function

    Public Overrides Sub SetColumnValue(ByVal Obj As CALNENIX.API.Core.BusinessObject, ByVal Row As System.Data.DataRow, ByVal Value As Object)
      ' An empty column name means there is no backing column, so nothing is written and the row
      ' is left unchanged.
      If _ColumnName.Length = 0 Then Exit Sub
      If TypeOf (Value) Is System.DBNull OrElse Value Is Nothing Then
        Row.Item(_ColumnName) = DBNull.Value
      ElseIf Value.GetType Is GetType(Boolean) Then
        If CBool(Value) Then
          Row.Item(_ColumnName) = "Y"
        Else
          Row.Item(_ColumnName) = "N"
        End If
      Else
        Select Case CStr(Value).ToUpper
          Case "Y", "TRUE", "YES", "T", "1"
            Row.Item(_ColumnName) = "Y"
          Case Else
            Row.Item(_ColumnName) = "N"
        End Select
      End If
    End Sub

    Public Overrides Function UnicodeQuotedValue(ByVal Value As Object) As String
      Dim sSQL As String = SQLValue(Value)

      ' SQLValue returns the bare word null for missing values, and it must stay unquoted to mean
      ' SQL NULL rather than the text 'null'.
      If sSQL = "null" Then
        Return sSQL
      Else
        If Unicode Then
          Return String.Format("N'{0}'", sSQL)
        Else
          Return String.Format("'{0}'", sSQL)
        End If
      End If
    End Function

    Public Overrides Function QuotedValue(ByVal Value As Object) As String
      Dim sSQL As String = SQLValue(Value)

      If sSQL = "null" Then
        Return sSQL
      Else
        Return String.Format("'{0}'", sSQL)
      End If
    End Function

    Public Overrides Function SQLValue(ByVal Value As Object) As String

      If Value Is Nothing OrElse Value Is DBNull.Value Then
        Return "null"

      ElseIf Value.GetType Is GetType(Boolean) Then
        If CBool(Value) Then
          Return "Y"
        Else
          Return "N"
        End If

      Else
        ' Uses the same true set as SetColumnValue, so text gives the stored "Y" or "N".
        Select Case CStr(Value).ToUpper
          Case "Y", "TRUE", "YES", "T", "1"
            Return "Y"
          Case Else
            Return "N"
        End Select
      End If
    End Function

#End Region

#Region "Properties"

    Public Overrides Property DefaultValue() As Object
      Get
        ' With no configured default, a required property starts as False and an optional one
        ' starts as DB null.
        If String.IsNullOrEmpty(_DefaultValue) Then
          If _IsRequired Then
            Return False
          Else
            Return DBNull.Value
          End If
        Else
          Return CBool(_DefaultValue)
        End If
      End Get
      Set(ByVal value As Object)
        _DefaultValue = value
      End Set
    End Property

#End Region

  End Class
End Namespace
