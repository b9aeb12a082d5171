' Builds random passwords from a template, one output character per template character: an "a"
' draws a letter, an "n" a digit, an "s" a character from the special set, and anything else a
' character from all three sets joined. Each helper picks an index through GetRandom. GetRandom
' reads from one shared cryptographic generator and uses rejection sampling, so every index in
' range is equally likely.
Imports CALNENIX.API.Base
Namespace Global.CALNENIX
<Serializable()> _
Public Class RandomPasswordGenerator
    ''' <summary>
    ''' Default layout used by the parameterless overload: eight characters with a letter first, a
    ''' digit fourth and a special character seventh, while the other five come from the combined
    ''' set.
    ''' </summary>
    Public Const PASSWORD_TEMPLATE As String = "axxnxxsx"

    Private Shared _Chars As String = "abcdefghijklmnopqrsuvwxyzABCDEFGHIJKLMNOPQRSUVWXYZ"
    Private Shared _Numbers As String = "0123456789"
    Private Shared _SpecialChars As String = "_@#$%&"
    Private Shared _Random As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()

    Public Shared Function GeneratePassword() As String
        Return GeneratePassword(PASSWORD_TEMPLATE)
    End Function

    Public Shared Function GeneratePassword(ByVal Template As String) As String
        Return ReplaceChar(Template)
    End Function

    Private Shared Function ReplaceChar(ByVal Template As String) As String
        Dim Sb As New System.Text.StringBuilder

        For I As Integer = 0 To Template.Length - 1
            ' Template letters are matched case-insensitively, so "A" and "a" both mean a letter;
            ' an empty template gives an empty password.
            Select Case Template.Substring(I, 1).ToLower()

                Case "a"
                    Sb.Append(GetChar(1))
                Case "n"
                    Sb.Append(GetNumber(1))
                Case "s"
                    Sb.Append(GetSpecialChar(1))
                Case Else
                    Sb.Append(GetAllChar(1))

            End Select
        Next

        Return Sb.ToString()
    End Function

    Private Shared Function GetChar(ByVal Count As Integer) As String
        Dim Sb As New System.Text.StringBuilder

        For I As Integer = 0 To Count - 1
            ' GetRandom is given the last valid index, so the result spans 0 to Length - 1 and
            ' every character in the set can be picked.
            Sb.Append(_Chars.Substring((GetRandom(_Chars.Length - 1)), 1))
        Next

        Return Sb.ToString()
    End Function

    Private Shared Function GetNumber(ByVal Count As Integer) As String
        Dim Sb As New System.Text.StringBuilder

        For I As Integer = 0 To Count - 1
            Sb.Append(_Numbers.Substring((GetRandom(_Numbers.Length - 1)), 1))
        Next

        Return Sb.ToString()
    End Function

    Private Shared Function GetSpecialChar(ByVal Count As Integer) As String
        Dim Sb As New System.Text.StringBuilder

        For I As Integer = 0 To Count - 1
            Sb.Append(_SpecialChars.Substring((GetRandom(_SpecialChars.Length - 1)), 1))
        Next

        Return Sb.ToString()
    End Function

    Private Shared Function GetAllChar(ByVal Count As Integer) As String
        Dim AllChars As String = _Chars & _Numbers & _SpecialChars
        Dim Sb As New System.Text.StringBuilder

        For I As Integer = 0 To Count - 1
            Sb.Append(AllChars.Substring((GetRandom(AllChars.Length - 1)), 1))
        Next

        Return Sb.ToString()
    End Function

    Private Shared Function GetRandom(ByVal MaxNumber As Integer) As Integer
        Dim Range As UInteger = CUInt(MaxNumber) + 1UI
        ' Limit is the largest multiple of Range that fits, and raw values at or above it are
        ' drawn again so the final Mod is unbiased. For the ten digits, UInteger.MaxValue Mod 10
        ' is 5, so Limit is 4294967290 and only the top five raw values are rejected.
        Dim Limit As UInteger = UInteger.MaxValue - (UInteger.MaxValue Mod Range)
        Dim Bytes(3) As Byte
        Dim Value As UInteger
        Do
            _Random.GetBytes(Bytes)
            Value = BitConverter.ToUInt32(Bytes, 0)
        Loop While Value >= Limit
        Return CInt(Value Mod Range)
    End Function
End Class

End Namespace
