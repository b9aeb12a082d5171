Option Explicit On
Option Strict On
Imports System.Text.RegularExpressions

Namespace API.Core
  <Serializable()> _
  Public Class Functions
    Inherits CALNENIX.Common.Functions

#Region "Public Methods"

    ' ---------------------------------------------------
    ' Sub/Fn Type:    Function
    ' Function Name:  IsEmailAddressValid
    ' Arguments:      ByVal pstrEmailAddr As String
    ' Dependencies:   System.Text.RegularExpressions
    ' ---------------------------------------------------
    ' Purpose:        Validates e-mail address using RegEx
    ' ---------------------------------------------------
    ' Language:       VB.NET
    ' ---------------------------------------------------
    Public Shared Function IsEmailAddressValid(ByVal pstrEmailAddr As String) As Boolean

      ' This runs a database query each time an address is checked.
      Dim sPattern As String = GetEmailRegex()

      If String.IsNullOrEmpty(sPattern) Then
        sPattern = "^[a-zA-Z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-zA-Z0-9!#$%&'*+/=?^_`{|}~-]+)*@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,12}|[0-9]{1,3})(\]?)$"
      End If

      ' Regex.IsMatch raises ArgumentNullException for a Nothing address rather than returning
      ' False.
      Return (Regex.IsMatch(pstrEmailAddr, sPattern))

    End Function

    ' ----------------------------------------------
    ' Sub/Fn Type:   Function
    ' Function Name:  HandleNull
    ' Arguments:      Object
    ' ----------------------------------------------
    ' Purpose:        converts DBNull to VB.Net null
    ' ----------------------------------------------
    ' Language:       VB.NET
    ' ----------------------------------------------
    Public Shared Function HandleNull(ByVal oObject As Object) As Object
      ' Only DBNull changes; Nothing and every other value come back as passed.
      If Convert.IsDBNull(oObject) Then
        Return Nothing
      Else
        Return oObject
      End If
    End Function

    ' ----------------------------------------------
    ' Sub/Fn Type:   Function
    ' Function Name:  HandleNull
    ' Arguments:      Type, Value
    ' ----------------------------------------------
    ' Purpose:        Returns a default value if the 
    '                 Value specified is null, 
    '                 converted to the Type specified.
    ' ----------------------------------------------
    ' Language:       VB.NET
    ' ----------------------------------------------
    Public Shared Function HandleNull(ByVal type As System.Type, ByVal Value As Object) As Object

      ' Matching is on type.Name, which holds framework names such as Int32, Int64 or DateTime for
      ' the VB Integer, Long and Date types.
      Select Case type.Name
        Case "String"
          If Value Is Nothing OrElse Value Is DBNull.Value Then
            Return ""
          Else
            Return CStr(Value)
          End If

        Case "Boolean"
          If Value Is Nothing OrElse Value Is DBNull.Value Then
            Return False
          ElseIf Value.GetType Is type Then
            Return Value
          Else
            Select Case CStr(Value).ToUpper
              Case "Y", "TRUE", "YES", "T", "1"
                Return True
              Case Else
                Return False
            End Select
          End If

        Case "Integer", "Int16", "Int32"
          If Value Is Nothing OrElse Value Is DBNull.Value Then
            Return 0
          Else
            ' return Nothing (null) if not numeric
            If CALNENIX.Common.Functions.IsNumeric(Value) Then
              ' CInt rounds a tie to the nearest even number, so "2.5" becomes 2 and "3.5" becomes
              ' 4. Text that is not numeric yields Nothing here, whereas the Long and Decimal
              ' branches return 0.
              Return CInt(Value)
            Else
              Return Nothing ' Not numeric
            End If
          End If

        Case "Long", "Int64"
          If Value Is Nothing OrElse Value Is DBNull.Value Then
            Return 0
          Else
            If CALNENIX.Common.Functions.IsNumeric(Value) Then
              Return CLng(Value)
            Else
              Return 0
            End If
          End If

        Case "Decimal"
          If Value Is Nothing OrElse Value Is DBNull.Value Then
            Return 0
          Else
            If CALNENIX.Common.Functions.IsNumeric(Value) Then
              Return CDec(Value)
            Else
              Return 0
            End If
          End If

        Case "Date", "DateTime"
          If Value Is Nothing OrElse Value Is DBNull.Value Then
            Return Date.MinValue
          Else
            If CALNENIX.Common.Functions.IsDate(Value) Then
              ' Missing and unparseable dates both come back as Date.MinValue, so callers cannot
              ' tell them apart.
              Return CDate(Value)
            Else
              Return Date.MinValue
            End If
          End If

        Case Else ' not a value we handle, return
          ' Types not listed, including DBNull values for them, pass through unconverted.
          Return Value

      End Select

    End Function

#End Region


#Region "Private Methods"

    Private Shared Function GetEmailRegex() As String
      Dim oResult As CALNENIX.SqlObjects.IQueryResult
      Dim oRequest As CALNENIX.SqlObjects.SelectRequest = Nothing
      oResult = Nothing

      oRequest = New CALNENIX.SqlObjects.SelectRequest("APP_PARAMETER")
      With oRequest
        .Tables.Add("APP_PARAMETER")
        With .Tables("APP_PARAMETER").ResultColumns
          .Add("PARAMETER_VALUE")
        End With
        '-----------SET FILTER--------------------------------------------------
        .QueryParameters.Add(New CALNENIX.SqlObjects.ParameterItem("APP_PARAMETER", "PARAMETER_NAME", "PARAMETER_NAME", "VALIDATE_EMAIL_REGEX", System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
        ' Together with the PARAMETER_NAME condition above, this restricts the row to the CUS
        ' subsystem; both are equality conditions.
        .QueryParameters.Add(New CALNENIX.SqlObjects.ParameterItem("APP_PARAMETER", "SUBSYSTEM", "SUBSYSTEM", "CUS", System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
      End With

      oResult = [Global].App.Execute(oRequest)

      ' The value is used only when the query succeeded, returned at least one row, and its first
      ' column is not empty text. Otherwise String.Empty makes the caller fall back to the
      ' built-in pattern.
      If (oResult.Success = True) AndAlso (oResult.DataSet.Tables(0).Rows.Count > 0) AndAlso (oResult.DataSet.Tables(0).Rows(0)(0).ToString.Length > 0) Then
        Return oResult.DataSet.Tables(0).Rows(0)(0).ToString
      Else
        Return String.Empty 'something failed in reading the parameter
      End If
    End Function

#End Region

  End Class
End Namespace
