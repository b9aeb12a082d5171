' Describes a time property stored as text in its DataRow column, with an hour, minute and AM/PM
' part held on the instance. The Hour, Minute and AMPM setters ignore out-of-range input, so the
' parts stay on a 12-hour clock. ToString and ToMilitaryTime format those parts. The column itself
' is read and written as plain text, and SQL literals are quoted like strings.
Imports CALNENIX.Enumerations

Namespace API.Core
Public Class TimeValuePropertyInfo
    Inherits ValuePropertyInfo
    Implements ITimeValuePropertyInfo

    Private Const C_SEPARATOR_CHAR As String = ":"

    Private _Hour As String = "12"
    Private _Minute As String = CStr(0)
    Private _AMPM As AMPM_TIME = AMPM_TIME.AM

    Public Property Hour() As String Implements ITimeValuePropertyInfo.Hour
        Get
            Return _Hour
        End Get
        Set(ByVal Value As String)
            ' Accepted text is stored as given, so "7" stays "7"; anything outside 1 to 12,
            ' including non-numeric text, leaves the hour unchanged.
            If ValidateHour(Value) = True Then
                _Hour = Value
            End If
        End Set
    End Property

    Public Property Minute() As String Implements ITimeValuePropertyInfo.Minute
        Get
            Return _Minute
        End Get
        Set(ByVal Value As String)
            ' Minutes are padded to two digits, so "5" becomes "05". Non-numeric text validates as
            ' 0 and is stored as "00". "60" is rejected and the old minute kept.
            If ValidateMinute(Value) Then
                If Not Common.Functions.IsNumeric(Value) Then
                    _Minute = "00"
                ElseIf Value.Length = 1 Then
                    _Minute = "0" & Value
                Else
                    _Minute = Value
                End If
            End If
        End Set
    End Property

    Public Property AMPM() As AMPM_TIME Implements ITimeValuePropertyInfo.AMPM
        Get
            Return _AMPM
        End Get
        Set(ByVal Value As AMPM_TIME)
            If Value = AMPM_TIME.AM OrElse Value = AMPM_TIME.PM Then
                _AMPM = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Function that ends without Return yields False, so any value outside 1 to 12 fails;
    ''' non-numeric text leaves Hour at 0 and fails too.
    ''' </summary>
    Private Function ValidateHour(ByVal Value As String) As Boolean
        Dim Hour As Integer
        If Common.Functions.IsNumeric(Value) Then
            Hour = CInt(Value)
        End If
        If Hour >= 1 AndAlso Hour <= 12 Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Non-numeric text leaves Minute at 0, which is in range, so it validates as True.
    ''' </summary>
    Private Function ValidateMinute(ByVal Value As String) As Boolean
        Dim Minute As Integer
        If Common.Functions.IsNumeric(Value) Then
            Minute = CInt(Value)
        End If
        If Minute >= 0 AndAlso Minute <= 59 Then
            Return True
        End If
    End Function

    Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object
        ' A null column reads as Nothing here, unlike the string property, which returns an empty
        ' string.
        If Row.IsNull(_ColumnName) OrElse Row(_ColumnName) Is Nothing Then
            Return Nothing
        End If
        Return CStr(Row(_ColumnName))
    End Function

    Public Overrides Function UnicodeQuotedValue(ByVal Value As Object) As String
        Return QuotedValue(Value)
    End Function

    Public Overrides Function QuotedValue(ByVal Value As Object) As String
        Dim ReturnValue As String = SQLValue(Value)
        ' The null marker stays unquoted; other text has single quotes doubled and is wrapped, so
        ' "10:30" becomes '10:30'.
        If ReturnValue = "null" Then Return ReturnValue
        Return "'" & ReturnValue.Replace("'", "''") & "'"
    End Function

    Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject, ByVal Row As System.Data.DataRow, ByVal Value As Object)

        Dim H, M, A As String
        Dim s() As String
        A = String.Empty
        M = String.Empty

        If TypeOf Value Is String Then
            If Not String.IsNullOrEmpty(CStr(Value)) Then
                A = CStr(Value)
            Else
                A = String.Empty
                M = String.Empty
            End If
        End If

        If A.Contains(C_SEPARATOR_CHAR) Then
            s = A.Split(C_SEPARATOR_CHAR)
            H = s(0)
            M = s(1)
        End If

        ' The row receives the value's text as given, or DBNull; the hour and minute rules of the
        ' properties are not applied to it.
        If Value Is Nothing OrElse Value Is DBNull.Value Then
            Row(_ColumnName) = DBNull.Value
        Else
            Row(_ColumnName) = CStr(Value)
        End If
    End Sub

    Public Overrides Function SQLValue(ByVal Value As Object) As String
        If Value Is Nothing OrElse (Value Is DBNull.Value) Then
            Return "null"
        End If
        Return CStr(Value)
    End Function

    ''' <summary>
    ''' return time in hr:minutes am/pm format
    ''' </summary>
    Public Function ToAMPMTime() As String Implements ITimeValuePropertyInfo.ToAMPMTime
        Return Me.ToString
    End Function


    Public Function ToMilitaryTime() As String Implements ITimeValuePropertyInfo.ToMilitaryTime
        Dim pComps(3) As String

        If Me.AMPM = AMPM_TIME.AM Then
            ' 12 AM becomes "00", so 12:05 AM gives "00:05"; other AM hours keep their text
            ' unpadded, so 7:05 AM gives "7:05".
            pComps(0) = If(CInt(Me.Hour) = 12, "00", Me.Hour)
        ElseIf Me.AMPM = AMPM_TIME.PM Then
            ' PM adds 12 to hours below 12, so 3 and 30 PM gives "15:30".
            pComps(0) = If(CInt(Me.Hour) = 12, Me.Hour, CStr(CInt(Me.Hour) + 12))
        End If
        pComps(1) = C_SEPARATOR_CHAR
        pComps(2) = Me.Minute
        Return String.Concat(pComps)
    End Function

    Public Overrides Function ToString() As String
        ' There is no separator before the marker: hour "7", minute "05", PM gives "7:05PM".
        ' Unused slots are Nothing, which String.Concat treats as empty.
        Dim pComps(4) As String

        pComps(0) = Me.Hour
        pComps(1) = C_SEPARATOR_CHAR
        pComps(2) = Me.Minute
        Select Case Me.AMPM
            Case AMPM_TIME.AM
                pComps(3) = "AM"
            Case AMPM_TIME.PM
                pComps(3) = "PM"
        End Select
        Return String.Concat(pComps)
    End Function

End Class
End Namespace
