' Fills a list of active FND standard letters for the business context's organisation and
' organisation unit. The list can be narrowed to letter types whose OPTION_1 matches a given
' option. FillList derives _option1 from the parameters, BuildQuery turns it into SQL text, and
' the base Fill runs that text as a SimpleRequest. HashKey adds the org and org unit so lists for
' different organisations are cached apart.
Imports System.ComponentModel
Imports CALNENIX.DataAccess
Imports System.Text

Namespace API.Core
    <Serializable(), _
    Bindable(True), _
    ListBindable(True), _
    TypeConverter(GetType(CodeConverter))> _
    Public Class FNDStandardLetterList
        Inherits Code

        Private Const C_TABLE_NAME As String = "APP_STANDARD_LETTER"
        Private Const C_VALUE_MEMBER_NAME As String = "LETTER_ID"
        Private Const C_DISPLAY_MEMBER_NAME As String = "LETTER_DESCR"

        ''' <summary>
        ''' Letter-type option read by BuildQuery; it is set only by the loop in FillList, so
        ''' BuildQuery must run after that loop.
        ''' </summary>
        Private _option1 As String = String.Empty

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

        Protected Overrides Sub FillList()

            ' Retrieve the option param if there is one
            Dim param As ICodeParameter
            ' softcreditflag maps "y" (any case) to SOFT and any other value to HARD. option_1 is
            ' used as given. If both appear, the later parameter wins. _option1 is reset here,
            ' so a value from an earlier fill does not carry over.
            _option1 = String.Empty
            For Each param In _Parameters
                ' Column-reference parameters read the named _Row column. Any other case,
                ' including a null row value, falls to the literal branch and uses param.Value
                ' itself.
                If param.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(param.Value) Then
                    If param.Name.ToLower = "softcreditflag" Then
                        If _Row(param.Value).ToString().ToLower = "y" Then
                            _option1 = "SOFT"
                        Else
                            _option1 = "HARD"
                        End If
                    ElseIf param.Name.ToLower = "option_1" Then
                        _option1 = _Row(param.Value).ToString()
                    End If
                Else
                    If param.Name.ToLower = "softcreditflag" Then
                        If param.Value.ToLower = "y" Then
                            _option1 = "SOFT"
                        Else
                            _option1 = "HARD"
                        End If
                    ElseIf param.Name.ToLower = "option_1" Then
                        _option1 = param.Value
                    End If
                End If
            Next

            ' The SQL text goes both inside the request and as the separate argument to Fill.
            Dim simpleRequest As New SimpleRequest(C_TABLE_NAME, BuildQuery(), Nothing)
            Fill(simpleRequest, simpleRequest.SQL, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)

        End Sub

        Private Function BuildQuery() As String

            Dim baseSql As New StringBuilder()
            baseSql.Append("         SELECT  LETTER_ID, LETTER_DESCR ")
            baseSql.Append("         FROM    APP_STANDARD_LETTER ")
            ' Single quotes in the org and org unit ids are doubled so the values stay inside
            ' their SQL string literals; for example, A'B becomes A''B.
            baseSql.AppendFormat("   WHERE   ORG_ID = '{0}' AND ORG_UNIT_ID = '{1}' AND SUBSYSTEM = 'FND' AND ACTIVE_FLAG = 'Y' ", Replace(Me.BusinessContext.OrgId, "'", "''"), Replace(Me.BusinessContext.OrgUnitId, "'", "''"))

            ' With no option, letters of every type are returned. For example, softcreditflag = y
            ' gives _option1 = SOFT and keeps only letters whose LETTER_TYPE_CODE is an active FND
            ' LETTER_TYPE code with OPTION_1 = 'SOFT'.
            If Not String.IsNullOrEmpty(_option1) Then
                baseSql.Append("                 AND LETTER_TYPE_CODE IN ( SELECT    CODE ")
                baseSql.Append("                                           FROM      APP_CODE ")
                baseSql.Append("                                           WHERE     SUBSYSTEM = 'FND' AND TYPE = 'LETTER_TYPE' AND ACTIVE_FLAG = 'Y' ")
                baseSql.AppendFormat("                                                 AND OPTION_1 = '{0}' )", Replace(_option1, "'", "''"))
            End If

            Return baseSql.ToString()

        End Function

        Protected Overrides ReadOnly Property HashKey() As String
            Get
                ' For org 10 and unit 20, the key is the base key followed by :10:20.
                Return MyBase.HashKey & ":" & Me.BusinessContext.OrgId & ":" & Me.BusinessContext.OrgUnitId
            End Get
        End Property

    End Class
End Namespace
