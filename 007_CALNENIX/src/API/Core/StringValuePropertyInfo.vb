' Maps a string-valued property to a DataRow column and renders string values as SQL literals.
' SetColumnValue is the write path. Empty input is stored as DBNull or left alone. Any other value
' is checked against the regular expression and minimum length, then truncated, recased by
' ApplyCapitalization and padded by ApplyStringPadding, in that order. GetColumnValue reads back,
' turning DBNull into an empty string. QuotedValue and UnicodeQuotedValue wrap SQLValue in quotes
' with embedded quotes doubled.
Imports CALNENIX.Common
Imports CALNENIX.Configuration
Imports CALNENIX.Enumerations
Imports System.Text.RegularExpressions
Imports System.Text

Namespace API.Core
''' <summary>
''' Strings in the database are Varchar datatype - and stored in the object as strings
''' </summary>
Public Class StringValuePropertyInfo
    Inherits ValuePropertyInfo
    Implements IStringValuePropertyInfo

    ''' <summary>
    ''' Zero means no rule; SetColumnValue only calls ApplyCapitalization when this is nonzero.
    ''' </summary>
    Friend _Capitalization As CapitalizationRuleEnum
    ''' <summary>
    ''' Zero or less disables each length check; MaxLength is also the width passed to padding.
    ''' </summary>
    Friend _MinLength, _MaxLength As Integer
    Friend _PaddingCharacter As Char
    ''' <summary>
    ''' Zero means no padding is applied.
    ''' </summary>
    Friend _PaddingDirection As StringPaddingDirectionEnum
    Friend _PaddingPrefix As String
    Friend _ValidationExpression As String

    Public Property Capitalization() As CapitalizationRuleEnum Implements IStringValuePropertyInfo.Capitalization
        Get
            Return _Capitalization
        End Get
        Set(ByVal Value As CapitalizationRuleEnum)
            _Capitalization = Value
        End Set
    End Property

    Public Property MaxLength() As Integer Implements IStringValuePropertyInfo.MaxLength
        Get
            Return _MaxLength
        End Get
        Set(ByVal Value As Integer)
            _MaxLength = Value
        End Set
    End Property

    Public Property MinLength() As Integer Implements IStringValuePropertyInfo.MinLength
        Get
            Return _MinLength
        End Get
        Set(ByVal Value As Integer)
            _MinLength = Value
        End Set
    End Property

    Public Property PaddingCharacter() As Char Implements IStringValuePropertyInfo.PaddingCharacter
        Get
            Return _PaddingCharacter
        End Get
        Set(ByVal Value As Char)
            _PaddingCharacter = Value
        End Set
    End Property

    Public Property PaddingDirection() As StringPaddingDirectionEnum Implements IStringValuePropertyInfo.PaddingDirection
        Get
            Return _PaddingDirection
        End Get
        Set(ByVal Value As StringPaddingDirectionEnum)
            _PaddingDirection = Value
        End Set
    End Property

    Public Property PaddingPrefix() As String Implements IStringValuePropertyInfo.PaddingPrefix
        Get
            Return _PaddingPrefix
        End Get
        Set(ByVal Value As String)
            _PaddingPrefix = Value
        End Set
    End Property

    Public Property ValidationExpression() As String Implements IStringValuePropertyInfo.ValidationExpression
        Get
            Return _ValidationExpression
        End Get
        Set(ByVal Value As String)
            _ValidationExpression = Value
        End Set
    End Property


    Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object
        ' A null column reads as an empty string, never Nothing or DBNull; a Guid column is
        ' returned as its text form.
        If Row.IsNull(_ColumnName) OrElse Row(_ColumnName) Is Nothing Then
            Return ""
        End If
        If (TypeOf Row(_ColumnName) Is System.Guid) Then
            Return Row(_ColumnName).ToString
        End If
        Return CStr(Row(_ColumnName))
    End Function

    Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject, ByVal Row As System.Data.DataRow, ByVal Value As Object)
        Dim NoValue As Boolean

        ' Nothing and DBNull are tested first so CStr never sees them; any other value, string or
        ' not, is judged by the length of its text.
        NoValue = Value Is Nothing OrElse TypeOf Value Is DBNull OrElse CStr(Value).Length = 0
        If (NoValue) Then
            ' For a required auto-numbered column, an empty value leaves the row unchanged. Any
            ' other empty value is stored as DBNull. Either way every check below is skipped.
            If _IsAutoNumbered AndAlso _IsRequired Then
                'ASSUME that unassigned autonumbers are assigned by the db
            Else
                Row(_ColumnName) = DBNull.Value
            End If
            Exit Sub
        End If

        Dim IsValid As Boolean = True

        ' Regex.IsMatch succeeds on a match anywhere in the text, so an expression needs its own
        ' anchors to constrain the whole value.
        If (_ValidationExpression IsNot Nothing AndAlso _ValidationExpression.Length > 0) Then
            If Not Regex.IsMatch(CStr(Value), _ValidationExpression) Then
                IsValid = False
            End If
        End If


        ' A value that is too short, or that failed the expression, is not written; the row keeps
        ' its previous value.
        If (_MinLength > 0 AndAlso (CStr(Value).Length < _MinLength)) Then

            IsValid = False

        ElseIf IsValid Then 'NoValue is false

            If (_MaxLength > 0 AndAlso (CStr(Value).Length > _MaxLength)) Then
                ' Truncation comes before recasing and padding: with MaxLength 5, "abcdefg"
                ' becomes "abcde". Value is an Object, so Substring is bound at run time.
                Value = Value.Substring(0, _MaxLength)
            End If

            If (_Capitalization <> 0) Then
                ' The column's current value is passed as the old value for the RetainCase rules;
                ' the ByRef argument writes the recased text back into Value.
                ApplyCapitalization(Value, _Capitalization, Row(_ColumnName))
            End If

            If (_PaddingDirection <> 0) Then
                ApplyStringPadding(Value, _MaxLength, _PaddingDirection, CStr(_PaddingCharacter), _PaddingPrefix)
            End If

            Row(_ColumnName) = Value

        End If

        ' Reached for every non-empty value, so Assert is told on each write whether this value
        ' was rejected.
        Obj.ValidationIssues.Assert(Not IsValid, New API.Core.Validation.InvalidPropertyValue(Obj, Me, _ColumnName))
    End Sub


    ''' <summary>
    ''' The RetainCase rules keep the new text as typed when it equals the old value ignoring case.
    ''' Under UpperCaseRetainCase, old "DeVries" and new "devries" leave "devries", but new "smith"
    ''' becomes "SMITH". A missing or DBNull old value always gets the case change.
    ''' </summary>
    Private Sub ApplyCapitalization(ByRef Value As String, ByVal Rule As CapitalizationRuleEnum, Optional ByVal OldValue As Object = Nothing)
        Select Case Rule
            Case CapitalizationRuleEnum.LowerCase
                Value = Value.ToLower
            Case CapitalizationRuleEnum.UpperCase
                Value = Value.ToUpper
            Case CapitalizationRuleEnum.ProperCase
                Value = ProperCase(Value)
            Case CapitalizationRuleEnum.LowerCaseRetainCase
                If (OldValue IsNot Nothing) Then
                    If (OldValue IsNot DBNull.Value) AndAlso ((CStr(OldValue).ToUpper = Value.ToUpper)) Then
                        Exit Sub
                    End If
                End If
                Value = Value.ToLower
            Case CapitalizationRuleEnum.UpperCaseRetainCase
                If (OldValue IsNot Nothing) Then
                    If (OldValue IsNot DBNull.Value) AndAlso (CStr(OldValue).ToUpper = Value.ToUpper) Then
                        Exit Sub
                    End If
                End If
                Value = Value.ToUpper
            Case CapitalizationRuleEnum.ProperCaseUnlessOverridden
                ' Proper casing is off only when the application setting reads "false" in any
                ' letter case; any other value leaves it on.
                If CALNENIX.Configuration.Settings.GetValue("UserInterface.AutomaticCapitalization", CALNENIX.Enumerations.Configuration.SettingsPropertyTypeEnum.Application).ToString.ToLower <> "false" Then


                    ' A new value equal to the old one ignoring case keeps its typed casing; a
                    ' DBNull old value goes straight to proper casing.
                    If (OldValue IsNot Nothing) Then
                            If OldValue Is DBNull.Value Then
                                GoTo PROPER_CASE
                            End If
                            If (CStr(OldValue).ToUpper = Value.ToUpper) Then
                                Exit Sub
                            End If
                    End If
PROPER_CASE:
                    Value = ProperCase(Value)
                End If
        End Select
    End Sub

    Public Sub ApplyStringPadding(ByRef Value As String, _
                                   ByVal MaxLength As Integer, _
                                   Optional ByVal Direction As StringPaddingDirectionEnum = StringPaddingDirectionEnum.LeftPadded, _
                                   Optional ByVal PadChar As String = "0", _
                                   Optional ByVal Prefix As String = "") Implements IStringValuePropertyInfo.ApplyStringPadding
        ' With the default pad character "0", only numeric text is padded. With MaxLength 5, "42"
        ' becomes "00042", while "0" pads to "00000" and, being zero, becomes an empty string.
        ' With prefix "AB" and MaxLength 6, "42" becomes "AB0042", the prefix counting toward the
        ' width. Text longer than the width is left unchanged by PadLeft and PadRight.
        If Value.Length = MaxLength Then
            Exit Sub
        End If

        If PadChar = "0" Then
            If (Not CALNENIX.Common.Functions.IsNumeric(Value)) Then
                Exit Sub
            End If
        End If

        If Direction = StringPaddingDirectionEnum.LeftPadded Then
            If Prefix = "" Then
                Value = Value.PadLeft(MaxLength, CChar(PadChar))
                If CALNENIX.Common.Functions.IsNumeric(Value) Then
                    If CLng(Value) = 0 Then Value = ""
                End If
            Else
                Value = Prefix & Value.PadLeft(MaxLength - Prefix.Length, CChar(PadChar))
            End If
        Else
            Value = Value.PadRight(MaxLength, CChar(PadChar))
        End If
    End Sub

    ''' <param name="Value">value to be proper cased</param>
    ''' <returns>a proper casted string</returns>
    Private Function ProperCase(ByVal Value As String) As String

        ' Works word by word on single spaces. A word made only of capitals, digits and non-word
        ' characters, such as "ABC" or "B2B", is kept as typed. A word longer than two letters
        ' that starts with mc gets "Mc" and a capital third letter, so "mcdonald" becomes
        ' "McDonald". After the first word, "and", "of" and "the" are kept as typed.
        Dim pc As New System.Text.StringBuilder
        Dim i, j As Integer
        Dim Chunks() As String = Value.Split(" "c)

        For i = 0 To Chunks.Length - 1
            If Regex.IsMatch(Chunks(i), "^[A-Z0-9|\W]+$") Then
                pc.Append(Chunks(i))
                pc.Append(" ")
                Continue For
            End If
            If (Chunks(i).Length > 2) AndAlso Chunks(i).ToUpper.StartsWith("MC") Then
                pc.Append("Mc" & Chunks(i).Substring(2, 1).ToUpper & Chunks(i).Substring(3))
            ElseIf i > 0 AndAlso Regex.IsMatch(Chunks(i).ToUpper, "^AND$|^OF$|^THE$") Then
                pc.Append(Chunks(i))
            Else
                ' Splitting with capture groups returns the text before the match, each group,
                ' then the text after. For "smith's" the pieces are "", "smith", "'", "s", "". The
                ' empty pieces are skipped and the s after an apostrophe stays lower case, giving
                ' "Smith's". A word with no non-word character comes back whole and gets a capital
                ' first letter.
                Dim Array() As String = Regex.Split(Chunks(i), "(.+)(\W+)(.+)")
                For j = 0 To Array.Length - 1
                    If Array(j) = "" Then Continue For

                    If j > 0 AndAlso Array(j - 1) = "'" AndAlso Array(j).ToLower = "s" Then
                        pc.Append(Array(j))
                    Else
                        pc.Append(Array(j).Substring(0, 1).ToUpper & Array(j).Substring(1).ToLower)
                    End If
                Next
            End If
            pc.Append(" ")
        Next

        ' Every word is followed by a space; Trim removes the final one.
        Return pc.ToString.Trim
    End Function

    Public Overrides Function UnicodeQuotedValue(ByVal Value As Object) As String
        If Value Is Nothing OrElse (Value Is DBNull.Value) Then
            Return "null"
        End If
        Dim ReturnValue As String
        ReturnValue = SQLValue(Value)
        ' Doubling embedded quotes keeps the literal intact: "O'Brien" becomes N'O''Brien'.
        ' Nothing or DBNull gives the unquoted word null.
        If ReturnValue.IndexOf("'") >= 0 Then
            ReturnValue = ReturnValue.Replace("'", "''")
        End If
        Return "N'" & ReturnValue & "'"
    End Function

    Public Overrides Function QuotedValue(ByVal Value As Object) As String
        If Value Is Nothing OrElse (Value Is DBNull.Value) Then
            Return "null"
        End If
        Dim ReturnValue As String
        ReturnValue = SQLValue(Value)
        If ReturnValue.IndexOf("'") >= 0 Then
            ReturnValue = ReturnValue.Replace("'", "''")
        End If
        Return "'" & ReturnValue & "'"
    End Function

    Public Overrides Function SQLValue(ByVal Value As Object) As String
        If Value Is Nothing OrElse (Value Is DBNull.Value) Then
            Return "null"
        End If
        If (TypeOf Value Is System.Guid) Then
            Return CType(Value, Guid).ToString
        End If
        Return CType(Value, String)
    End Function

    Public Overrides Property DefaultValue() As Object
        Get
            ' An unset default reads as DBNull, not Nothing, so the join builders in Relationship
            ' quote it as null.
            If (_DefaultValue Is Nothing) Then
                Return DBNull.Value
            Else
                Return _DefaultValue
            End If
        End Get
        Set(ByVal Value As Object)
            _DefaultValue = Value
        End Set
    End Property
End Class
End Namespace
