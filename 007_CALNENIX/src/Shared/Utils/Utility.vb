Namespace [Shared].Utils

  ''' <summary>
  ''' Conversions of stored values (as Getter returns them) where Nothing and DBNull read as the
  ''' type's empty value.
  ''' </summary>
  Public NotInheritable Class Utility

    Private Sub New()
    End Sub

    Private Shared Function IsEmpty(ByVal Value As Object) As Boolean
      Return Value Is Nothing OrElse TypeOf Value Is DBNull
    End Function

    Public Shared Shadows Function ToString(ByVal Value As Object) As String
      Return If(IsEmpty(Value), String.Empty, Value.ToString())
    End Function

    Public Shared Function ToInteger(ByVal Value As Object) As Integer
      Return If(IsEmpty(Value), 0, CInt(Value))
    End Function

    Public Shared Function ToLong(ByVal Value As Object) As Long
      Return If(IsEmpty(Value), 0L, CLng(Value))
    End Function

    Public Shared Function ToDate(ByVal Value As Object) As Date
      Return If(IsEmpty(Value), Date.MinValue, CDate(Value))
    End Function

    ''' <summary>
    ''' Booleans as they are; the flags "Y" and "N" (any case) as True and False.
    ''' </summary>
    Public Shared Function ToBoolean(ByVal Value As Object) As Boolean
      If IsEmpty(Value) Then Return False
      If TypeOf Value Is String Then
        Dim Text As String = CStr(Value).Trim()
        If String.Equals(Text, "Y", StringComparison.OrdinalIgnoreCase) Then Return True
        If String.Equals(Text, "N", StringComparison.OrdinalIgnoreCase) OrElse Text.Length = 0 Then Return False
      End If
      Return CBool(Value)
    End Function

  End Class

End Namespace
