' Fills the inherited code list with STATE_CODE values and STATE_DESCR text by running a
' hand-built SQL string against active app_state rows. Each parameter becomes a name='value'
' condition. When there is no country_code parameter, country_code='USA' is added.
Imports System.Text

Namespace API.Core

<Serializable, System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class StateCode : Inherits Code


#Region "Private Variables"
  Private _CountryCode As String
#End Region

#Region "Constructors"
  Public Sub New(ByVal oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub
  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
  End Sub
#End Region

#Region "Properties"
  ''' <summary>
  ''' This property reads and writes the "country_code" entry of _Parameters, not _CountryCode. It
  ''' returns Nothing while that entry is absent.
  ''' </summary>
  Public Property CountryCode As String
    Get
      If _Parameters.Contains("country_code") Then
        Return _Parameters("country_code").Value
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      _Parameters.Add("country_code", value, False)
    End Set
  End Property
#End Region

#Region "Overrides"
  Protected Overrides Sub FillList()
    Dim sbSQL As StringBuilder = New StringBuilder
    Dim bAllowEmpty As Boolean = True
    sbSQL.Append("select * from app_state where active_flag = 'Y' and ")

    For i As Integer = 0 To _Parameters.Count - 1
      Dim oParameter As ICodeParameter = _Parameters(i)
      ' A column reference takes its value from the current row. Otherwise, including when there
      ' is no row or the cell is null, Value itself is quoted. Quotes are doubled, so a'b becomes
      ' 'a''b'.
      If oParameter.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
        sbSQL.Append(oParameter.Name & "='" & Replace(CStr(_Row(oParameter.Value)), "'", "''") & "'")
      Else
        sbSQL.Append(oParameter.Name & "='" & Replace(oParameter.Value, "'", "''") & "'")
      End If
      If i < _Parameters.Count - 1 Then sbSQL.Append(" and ")
    Next

    ' The base text ends in "and ". With no parameters, the result is "...active_flag = 'Y' and
    ' country_code='USA'". With only x=1, it is "...and x='1' and country_code='USA'".
    If _Parameters.Count = 0 OrElse CountryCode Is Nothing Then
      If _Parameters.Count > 0 Then sbSQL.Append(" and ")
      sbSQL.Append("country_code='USA'")
    End If

    Fill(New CALNENIX.DataAccess.SimpleRequest("APP_STATE", sbSQL.ToString(), Nothing), sbSQL.ToString(), "APP_STATE", "STATE_CODE", "STATE_DESCR", bAllowEmpty, False)
  End Sub

  Protected Overrides Sub Dispose()

    _CountryCode = Nothing
    MyBase.Dispose()
  End Sub
#End Region

End Class

End Namespace
