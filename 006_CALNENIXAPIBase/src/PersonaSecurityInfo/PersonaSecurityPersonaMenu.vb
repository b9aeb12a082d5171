' Extends the generated persona menu record with a default menu id and a parsed view of its
' Command string. Reading CommandName, CommandType or CommandScheme runs Parse once, which returns
' the name and also fills the cached type and scheme fields. Those values are reused until the
' Command setter raises the refresh flag again. Parse splits the decoded command into scheme, path
' and query, and ParseParms turns the query into a key/value table that decides whether the
' command opens a named form.
Imports FW = CALNENIX.API.Core

Namespace PersonaSecurityInfo
    <Serializable()>
    Public Class PersonaSecurityPersonaMenu
        Inherits Generated.PersonaSecurityInfo.PersonaSecurityPersonaMenu
        ''' <summary>
        ''' Cached results of Parse; _CommandType and _CommandScheme are written only as side
        ''' effects of Parse, never by their own getters.
        ''' </summary>
        Dim _CommandName As String = String.Empty
        Dim _CommandType As String = String.Empty
        Dim _CommandScheme As String = String.Empty
        ''' <summary>
        ''' Starts True and is set True again after every Command change, so the first read of any
        ''' of the three parsed properties always parses.
        ''' </summary>
        Dim _RefreshCommandName As Boolean = True

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the PersonaMenu class when creating a new object.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the PersonaMenu class when loading an existing object. 
        ''' </summary>
        Public Sub New(ByVal Container As FW.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the PersonaMenu class when loading an existing object. 
        ''' </summary>
        Public Sub New(ByVal Container As FW.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Initializes the object when it is getting created using the New keyword.
        ''' Note: This New takes a schema object for use in creating new objects on the fly
        ''' </summary>
        Public Sub New(ByVal Schema As FW.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' Runs after the base defaults and fills MenuId from NextNumber called with the
            ' strings PSM_PERSONA_MENU and MENU_ID.
            MenuId = [Global].App.NextNumber("PSM_PERSONA_MENU", "MENU_ID")
        End Sub

        Public Overrides Property Command As String
            Get
                Return MyBase.Command
            End Get
            Set(value As String)
                MyBase.Command = value
                ' Invalidates the cached name, type and scheme so the next read reparses the new
                ' value.
                _RefreshCommandName = True
            End Set
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                If (_RefreshCommandName) Then
                    _CommandName = Parse(Command)
                    _RefreshCommandName = False
                End If
                Return _CommandName
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType As String
            Get
                ' Parse must run here even though only its side effect is needed, since
                ' _CommandType is assigned nowhere else.
                If (_RefreshCommandName) Then
                    _CommandName = Parse(Command)
                    _RefreshCommandName = False
                End If
                Return _CommandType
            End Get
        End Property


        Public Overrides ReadOnly Property CommandScheme As String
            Get
                If (_RefreshCommandName) Then
                    _CommandName = Parse(Command)
                    _RefreshCommandName = False
                End If
                Return _CommandScheme
            End Get
        End Property

        Private Function Parse(ByVal Value As String) As String
            Dim Result As String
            Dim CmdName As String
            Dim Cmds As Hashtable
            Dim CmdObject As String
            Dim TempString As String()
            Dim i As Integer
            Dim strCmd As String
            Dim strCmdParms As String
            Dim strMethod As String

            Result = String.Empty
            ' Backslashes become forward slashes so that Windows-style paths split on the same
            ' separator below.
            Value = System.Web.HttpUtility.UrlDecode(Value, System.Text.Encoding.ASCII).Replace("\", "/")

            i = If(Value.Length <= 10, Value.IndexOf("://"), Value.IndexOf("://", 0, 10))
            If (i >= 0) Then _CommandScheme = Value.Substring(0, i).ToLower() Else _CommandScheme = "cmd"
            If (i >= 0) Then
                If (i + 3 < Value.Length) Then
                    strCmd = Value.Substring(i + 3)
                Else
                    ' A scheme with nothing after it yields an empty name.
                    Return Result
                End If
            Else
                strCmd = Value
            End If

            ' Splits at the first question mark only, so any later ones stay in the parameter
            ' text.
            TempString = strCmd.Split("?".ToCharArray, 2)
            If (TempString.Length > 1) Then
                strCmd = TempString(0)
                strCmdParms = TempString(1)
            Else
                strCmdParms = ""
            End If

            ' For 'shell/menus/OpenView' the method is 'shell', the object is 'menus' and the name
            ' is 'OpenView'; a single segment gives method '.' and an empty object.
            TempString = strCmd.Split("/"c)
            If (TempString.Length > 1) Then
                strMethod = TempString(0)
                CmdName = TempString(TempString.Length - 1)
                If (TempString.Length > 2) Then
                    CmdObject = String.Join("/", TempString, 1, TempString.Length - 2)
                Else
                    CmdObject = ""
                End If
            Else
                strMethod = "."
                CmdName = TempString(0)
                CmdObject = ""
            End If

            Cmds = ParseParms(strCmdParms)

            _CommandType = "Other"
            ' A bare name such as 'Orders', with no slash, colon, backslash, question mark or
            ' equals sign, is itself a form name. An empty query still gives ParseParms one entry
            ' under the empty key, which is why that case is accepted here.
            If (Not String.IsNullOrEmpty(Value) AndAlso System.Text.RegularExpressions.Regex.IsMatch(Value, "^[^/:\\\?=]*$")) Then
                If ((Cmds.Count = 0) OrElse ((Cmds.Count = 1) AndAlso Cmds.Contains(""))) Then
                    Result = Value
                    _CommandType = "Form"
                    Return Result
                End If
            End If

            If (Not String.IsNullOrEmpty(CmdName)) Then
                Select Case (CmdName.ToLower)
                    Case "openview", "openwindow", "opendialog"
                        If ((Cmds.Count > 0) AndAlso (Not Cmds.Item("Name") Is Nothing)) Then
                            Result = CStr(Cmds.Item("Name"))
                            _CommandType = "Form"
                        End If
                    Case Else
                        Result = CmdName
                End Select
            End If

            Return Result
        End Function

        Private Function ParseParms(ByVal strParms As String) As Hashtable
            Dim NVpairs As String()
            Dim NVpair As String
            Dim htValue As New Hashtable
            Dim Params As String()

            ' Each '&' piece becomes one entry, so 'a=1&flag' gives a→1 and flag→True. Text after
            ' a second '=' is dropped, and a repeated key makes Hashtable.Add throw.
            Params = strParms.Split(New [Char]() {"&"c})
            For Each NVpair In Params
                NVpairs = NVpair.Split(New [Char]() {"="c})
                If (NVpairs.Length > 1) Then
                    htValue.Add(NVpairs(0), NVpairs(1))
                Else
                    htValue.Add(NVpairs(0), "True")
                End If
            Next

            Return htValue
        End Function
    End Class
End Namespace
