' Supplies lookup lists of value and description pairs for qualification, job title, tax category
' and training screens. Each class is a Code subclass that overrides FillList to build a query and
' pass it to the inherited Fill, naming which returned column is the value and which is the
' display text. The APP_CODE, APP_TYPE and APP_SUBCODE classes build SelectRequest objects with
' equality filters. Some of those filters come from the caller's _Parameters, and some from
' columns of the bound _Row; when no row is bound, those filters compare against "". The training
' classes instead build SQL text limited to the business context's org and org unit, and add both
' ids to HashKey.
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
''' <summary>
''' Lists active APP_CODE rows of subsystem SUB and type QUALIFICATION_METHOD, narrowed further by a
''' sub-system value read from the bound row and by the caller's OPTION_1.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
Public Class QualificationMethodCode
    Inherits CALNENIX.API.Core.Code

#Region " Class Constants "

  ''' <summary>
  ''' The value and display names equal their aliases, so the filled list keeps the database names
  ''' CODE and DESCR, which FillList passes to Fill as members.
  ''' </summary>
  Private Const C_TABLE_NAME As String = "APP_CODE"
  Private Const C_TABLE_ALIAS As String = "APP_CODE"
  Private Const C_VALUE_MEMBER_NAME As String = "CODE"
  Private Const C_VALUE_MEMBER_ALIAS As String = "CODE"
  Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
  Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCR"

#End Region

#Region " Class Interface "

  ''' <summary>
  ''' No row is bound through this constructor, so the OPTION_2 lookup in FillList leaves the
  ''' sub-system as "".
  ''' </summary>
  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  ''' <summary>
  ''' The base receives the row and column, and the business object is kept in _BusinessObject;
  ''' FillList later reads column-referenced parameter values from _Row.
  ''' </summary>
  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  Protected Overrides Sub FillList()
    Dim Request As ISelectRequest = Nothing
    Dim strOption1 As String = ""
    Dim strSubSystem As String = ""

    ' Parameter names are uppercased before comparison, so "option_1" also matches. If a name
    ' appears twice, the later value wins because each match overwrites the variable, and any
    ' other parameter names are ignored.
    For Each oParameter As ICodeParameter In _Parameters
      If StringsEqual(oParameter.Name.ToUpper, "OPTION_1") Then
        strOption1 = oParameter.Value
      ElseIf StringsEqual(oParameter.Name.ToUpper, "OPTION_2") Then
        ' The OPTION_2 parameter holds a column name, not a value. The sub-system is read from
        ' that column of the bound row, so this lookup needs the row-bound constructor. A DBNull
        ' column or a missing row gives "" here, and the list is then filtered on OPTION_2 = "".
        If _Row IsNot Nothing Then strSubSystem = _Row(oParameter.Value).ToString
      End If
    Next
    ' AccessPoint_Code is selected along with CODE and DESCR, but it is not passed to Fill as the
    ' value or display member.
    Request = New SelectRequest(C_TABLE_NAME)
    With Request
      .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
      With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
        .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
        .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
        .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
      End With
      ' Ordering by description and then by code keeps the order fixed when two codes share a
      ' description.
      .OrderByColumns.Add(C_TABLE_ALIAS, C_DISPLAY_MEMBER_NAME, True)
      .OrderByColumns.Add(C_TABLE_ALIAS, C_VALUE_MEMBER_NAME, True)

      ' Fixed equality filters ACTIVE_FLAG = 'Y', SUBSYSTEM = 'SUB' and TYPE =
      ' 'QUALIFICATION_METHOD' are always applied before the caller-dependent ones.
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "TYPE", "TYPE", "QUALIFICATION_METHOD", ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "OPTION_2", "OPTION_2", strSubSystem, ParameterDirection.Input, QueryOperatorType.EQ))
      ' Both items test column OPTION_1 with EQ under distinct names OPTION_1 and OPTION_12,
      ' joined by AND and OR respectively. For example, a caller OPTION_1 of "X" yields
      ' comparisons against 'ALL' and against 'X'. With no OPTION_1 parameter, the second
      ' comparison is against "".
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "OPTION_1", "OPTION_1", "ALL", ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.AND_OPERATOR, True))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "OPTION_1", "OPTION_12", strOption1, ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.OR_OPERATOR, False, True))

    End With

    ' Fill is given the aliases, so the list binds its value to CODE and its text to DESCR.
    Me.Fill(Request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
  End Sub

#End Region

End Class

''' <summary>
''' Works like QualificationMethodCode with type JOB_TITLE, but has no sub-system filter taken from
''' the bound row.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
Public Class JobTitleCode
    Inherits CALNENIX.API.Core.Code

#Region " Class Constants "

  Private Const C_TABLE_NAME As String = "APP_CODE"
  Private Const C_TABLE_ALIAS As String = "APP_CODE"
  Private Const C_VALUE_MEMBER_NAME As String = "CODE"
  Private Const C_VALUE_MEMBER_ALIAS As String = "CODE"
  Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
  Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCR"

#End Region

#Region " Class Interface "

  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  Protected Overrides Sub FillList()
    Dim Request As ISelectRequest = Nothing
    Dim strOption1 As String = ""

    ' Only OPTION_1 is read here; without it, strOption1 stays "" and the OR comparison below is
    ' against an empty string.
    For Each oParameter As ICodeParameter In _Parameters
      If StringsEqual(oParameter.Name.ToUpper, "OPTION_1") Then
        strOption1 = oParameter.Value
      End If
    Next
    Request = New SelectRequest(C_TABLE_NAME)
    With Request
      .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
      With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
        .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
        .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
        .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
      End With
      .OrderByColumns.Add(C_TABLE_ALIAS, C_DISPLAY_MEMBER_NAME, True)
      .OrderByColumns.Add(C_TABLE_ALIAS, C_VALUE_MEMBER_NAME, True)

      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input, QueryOperatorType.EQ))
      ' JOB_TITLE selects the job title codes among the SUB subsystem codes in APP_CODE.
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "TYPE", "TYPE", "JOB_TITLE", ParameterDirection.Input, QueryOperatorType.EQ))
      ' This is the same OPTION_1 pair as in QualificationMethodCode: 'ALL' joined with AND, then
      ' the caller's value under the name OPTION_12 joined with OR.
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "OPTION_1", "OPTION_1", "ALL", ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.AND_OPERATOR, True))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "OPTION_1", "OPTION_12", strOption1, ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.OR_OPERATOR, False, True))

    End With

    Me.Fill(Request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
  End Sub

#End Region

End Class

''' <summary>
''' Reads APP_TYPE rather than APP_CODE and lists the active SUB types whose OPTION_2 is
''' QUALIFICATION. The TYPE value is exposed as SECTION.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class QualificationSection
  Inherits CALNENIX.API.Core.Code

#Region " Class Constants "

  Private Const C_TABLE_NAME As String = "APP_TYPE"
  Private Const C_TABLE_ALIAS As String = "APP_TYPE"
  Private Const C_VALUE_MEMBER_NAME As String = "TYPE"
  ''' <summary>
  ''' Unlike the APP_CODE classes, the aliases differ from the column names: TYPE comes back as
  ''' SECTION and DESCR as DESCRIPTION. Fill is given the aliases, while ordering and filters use
  ''' the column names.
  ''' </summary>
  Private Const C_VALUE_MEMBER_ALIAS As String = "SECTION"
  Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
  Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCRIPTION"

#End Region

#Region " Class Interface "

  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  Protected Overrides Sub FillList()
    Dim Request As ISelectRequest = Nothing
    Dim strOption1 As String = ""

    ' Only OPTION_1 is taken from the parameters; this class never reads _Row, so both
    ' constructors yield the same list.
    For Each oParameter As ICodeParameter In _Parameters
      If StringsEqual(oParameter.Name.ToUpper, "OPTION_1") Then
        strOption1 = oParameter.Value
      End If
    Next

    Request = New SelectRequest(C_TABLE_NAME)
    With Request
      .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
      With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
        .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
        .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
      End With
      ' C_TABLE_NAME and C_TABLE_ALIAS hold the same string, so ordering and filters by table name
      ' refer to the same table entry as the result columns.
      .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
      .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)

      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input, QueryOperatorType.EQ))
      ' OPTION_2 is fixed here rather than taken from a row, and there is no TYPE filter because
      ' TYPE is the value column being listed.
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "OPTION_2", "OPTION_2", "QUALIFICATION", ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "OPTION_1", "OPTION_1", "ALL", ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.AND_OPERATOR, True))
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "OPTION_1", "OPTION_12", strOption1, ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.OR_OPERATOR, False, True))

    End With

    Me.Fill(Request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
  End Sub

#End Region

End Class

''' <summary>
''' Lists active SUB codes in APP_CODE whose TYPE equals a section read from the bound row; CODE is
''' exposed as QUESTION and DESCR as DESCRIPTION.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class QualificationSectionCode
  Inherits CALNENIX.API.Core.Code

#Region " Class Constants "

  Private Const C_TABLE_NAME As String = "APP_CODE"
  Private Const C_TABLE_ALIAS As String = "APP_CODE"
  Private Const C_VALUE_MEMBER_NAME As String = "CODE"
  Private Const C_VALUE_MEMBER_ALIAS As String = "QUESTION"
  Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
  Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCRIPTION"

#End Region

#Region " Class Interface "

  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  Protected Overrides Sub FillList()
    Dim Request As ISelectRequest = Nothing
    Dim strOption1 As String = ""
    Dim strSection As String = ""

    ' The two checks are separate Ifs, but a name can match only one of them.
    For Each oParameter As ICodeParameter In _Parameters
      If StringsEqual(oParameter.Name.ToUpper, "OPTION_1") Then
        strOption1 = oParameter.Value
      End If
      ' The TYPE parameter's Value is used as a column name of the bound row, whether or not it is
      ' flagged as a column reference. For example, Value "SECTION" on a row whose SECTION is "Q1"
      ' filters TYPE = 'Q1'. A null column or no row leaves "".
      If StringsEqual(oParameter.Name.ToUpper, "TYPE") Then
        If _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
          strSection = _Row(oParameter.Value).ToString
        End If
      End If
    Next
    Request = New SelectRequest(C_TABLE_NAME)
    With Request
      .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
      With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
        .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
        .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
        .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
      End With
      .OrderByColumns.Add(C_TABLE_ALIAS, C_DISPLAY_MEMBER_NAME, True)
      .OrderByColumns.Add(C_TABLE_ALIAS, C_VALUE_MEMBER_NAME, True)

      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input, QueryOperatorType.EQ))
      ' This filter is always added, so without a bound row or section value the list is limited
      ' to rows with TYPE = ''.
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "TYPE", "TYPE", strSection, ParameterDirection.Input, QueryOperatorType.EQ))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "OPTION_1", "OPTION_1", "ALL", ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.AND_OPERATOR, True))
      .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "OPTION_1", "OPTION_12", strOption1, ParameterDirection.Input, QueryOperatorType.EQ, ConjunctionType.OR_OPERATOR, False, True))

    End With

    ' The list binds on the QUESTION and DESCRIPTION aliases, not on CODE and DESCR.
    Me.Fill(Request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
  End Sub

#End Region

End Class

''' <summary>
''' Lists active SUB subcodes from APP_SUBCODE for one TYPE and CODE pair, both read from the bound
''' row; SUBCODE is exposed as RESPONSE. OPTION_1 is not supported here.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
Public Class QualificationSectionSubCode
    Inherits CALNENIX.API.Core.Code

    ' Define table name.
    Private Const C_TABLE_NAME As String = "APP_SUBCODE"
    Private Const C_TABLE_ALIAS As String = "APP_SUBCODE"
    Private Const C_VALUE_MEMBER_NAME As String = "SUBCODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "RESPONSE"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCRIPTION"

    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim Request As ISelectRequest = Nothing
        Dim strType As String = String.Empty
        Dim strCode As String = String.Empty

        ' Only parameters flagged IsColumnReference are used, so a literal TYPE or CODE parameter
        ' is ignored. For example, TYPE → column SECTION and CODE → column QUESTION on a row
        ' holding "Q1" and "A" filter TYPE = 'Q1' and CODE = 'A'.
        For Each oParameter As ICodeParameter In _Parameters
            If oParameter.IsColumnReference AndAlso StringsEqual(oParameter.Name.ToUpper, "TYPE") Then
                ' The IsNull check keeps a DBNull column from being turned into text; the value
                ' then stays String.Empty.
                If _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                    strType = _Row(oParameter.Value).ToString
                End If
            End If
            If oParameter.IsColumnReference AndAlso StringsEqual(oParameter.Name.ToUpper, "CODE") Then
                If _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                    strCode = _Row(oParameter.Value).ToString
                End If
            End If
        Next
        Request = New SelectRequest(C_TABLE_NAME)
        With Request
            .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
            With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
            End With
            .OrderByColumns.Add(C_TABLE_ALIAS, C_DISPLAY_MEMBER_NAME, True)
            .OrderByColumns.Add(C_TABLE_ALIAS, C_VALUE_MEMBER_NAME, True)

            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.EQ))
            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input, QueryOperatorType.EQ))
            ' Both filters are added even when empty, so a missing row or null columns give TYPE =
            ' '' and CODE = ''.
            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "TYPE", "TYPE", strType, ParameterDirection.Input, QueryOperatorType.EQ))
            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "CODE", "CODE", strCode, ParameterDirection.Input, QueryOperatorType.EQ))

        End With

        ' Fill binds on the RESPONSE and DESCRIPTION aliases.
        Me.Fill(Request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)

    End Sub

End Class

''' <summary>
''' This is intended to be used only inside bobject getLookups
''' because it lacks context and doesn't load accurately in SearchRecords.
''' In bobject, pass Row as Nothing. e.g. myBO.Attributes(x).GetLookup(aBizContext)
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True),
     System.ComponentModel.TypeConverter(GetType(CodeConverter))>
Public Class TaxCategoryCodeLookup
    Inherits CALNENIX.API.Core.Code

#Region " Class Constants "

    ''' <summary>
    ''' The value alias "Code" differs from the column name "CODE" only in letter case, and FillList
    ''' passes the column names to Fill.
    ''' </summary>
    Private Const C_TABLE_NAME As String = "APP_CODE"
    Private Const C_TABLE_ALIAS As String = "APP_CODE"
    Private Const C_VALUE_MEMBER_NAME As String = "CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCR"

#End Region

#Region " Class Interface "

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' This row-bound constructor takes no business object, unlike the row constructors of the
    ''' other classes here.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String)
        MyBase.New(Row, ColumnName)
    End Sub

    ''' <summary>
    ''' Calls the parameterless base constructor, so neither a business context nor a row is passed
    ''' to the base; only _BusinessObject is set.
    ''' </summary>
    Public Sub New(oBusinessObject As CALNENIX.API.Core.BusinessObject)
        MyBase.New()
        Me._BusinessObject = oBusinessObject
    End Sub

#End Region

#Region " Overriden Procedures "

    ''' <summary>
    ''' The query is built by a separate function and is independent of _Parameters and _Row, so
    ''' every instance gets the same list.
    ''' </summary>
    Protected Overrides Sub FillList()
        Dim Request As ISelectRequest = Me.BuildQuery()

        Me.Fill(Request, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
    End Sub

#End Region

#Region " Public Procedures "

    ''' <summary>
    ''' Tables.Add is given alias then name, but both constants hold APP_CODE. No ACTIVE_FLAG filter
    ''' is added, so inactive tax category codes are listed too.
    ''' </summary>
    Private Function BuildQuery() As ISelectRequest
        Dim oRequest As New SelectRequest(C_TABLE_NAME)

        With oRequest
            .Tables.Add(C_TABLE_ALIAS, C_TABLE_NAME)
            With .Tables(C_TABLE_ALIAS, C_TABLE_ALIAS)
                .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
            End With

            ' The shorter ParameterItem constructor leaves direction and operator to its defaults;
            ' TYPE and SUBSYSTEM are fixed and no caller input changes them.
            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "TYPE", "TYPE", "TAX1_CATEGORY_CODE"))
            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "SUBSYSTEM", "SUBSYSTEM", "FND"))
            .OrderByColumns.Add(C_TABLE_ALIAS, C_DISPLAY_MEMBER_NAME, True)
            .OrderByColumns.Add(C_TABLE_ALIAS, C_VALUE_MEMBER_NAME, True)
        End With

        Return oRequest
    End Function

#End Region

End Class

''' <summary>
''' Lists the training programs of the current org and org unit, with PROGRAM_ID as the value and
''' PROGRAM_TITLE as the text.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
Public Class TranscriptProgram
  Inherits CALNENIX.API.Core.Code

#Region " Class Interface "

  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  Protected Overrides Sub FillList()
    ' Builds SQL text rather than a SelectRequest; the org and org unit ids are passed through
    ' QuoteString before being concatenated into the WHERE clause.
    Dim oSql As New Text.StringBuilder

    With oSql
      .Append("SELECT PROGRAM_ID, PROGRAM_TITLE FROM TRN_PROGRAM ")
      .AppendFormat(" WHERE ORG_ID = {0} ", BusinessContext.OrgId.QuoteString())
      .AppendFormat("   AND ORG_UNIT_ID = {0} ", BusinessContext.OrgUnitId.QuoteString())
    End With
    ' This Fill overload takes a SimpleRequest wrapping the SQL along with the SQL string itself,
    ' then the table name, value column and display column.
    Me.Fill(New SimpleRequest("TRN_PROGRAM", oSql.ToString), oSql.ToString, "TRN_PROGRAM", "PROGRAM_ID", "PROGRAM_TITLE")
  End Sub

  ''' <summary>
  ''' The list depends on the context's org and org unit, so both are appended to the base key. For
  ''' example, base "K", org "A" and unit "B" give "K:A:B", keeping different org units apart.
  ''' </summary>
  Protected Overrides ReadOnly Property HashKey As String
    Get
      Return MyBase.HashKey & ":" & BusinessContext.OrgId & ":" & BusinessContext.OrgUnitId
    End Get
  End Property

#End Region

End Class

''' <summary>
''' Lists the exams of the current org and org unit from TRN_EXAM, with EXAM_CODE as the value and
''' DESCRIPTION as the text.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class ExamCode
  Inherits CALNENIX.API.Core.Code

#Region " Class Interface "

  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  ''' <summary>
  ''' The same org and org unit scoping as TranscriptProgram applies, built as quoted SQL text.
  ''' </summary>
  Protected Overrides Sub FillList()
    Dim oSql As New Text.StringBuilder

    With oSql
      .Append("SELECT EXAM_CODE, DESCRIPTION FROM TRN_EXAM ")
      .AppendFormat(" WHERE ORG_ID = {0} ", BusinessContext.OrgId.QuoteString())
      .AppendFormat("   AND ORG_UNIT_ID = {0} ", BusinessContext.OrgUnitId.QuoteString())
    End With
    Me.Fill(New SimpleRequest("TRN_EXAM", oSql.ToString), oSql.ToString, "TRN_EXAM", "EXAM_CODE", "DESCRIPTION")

  End Sub

  ''' <summary>
  ''' The key includes org and org unit for the same reason as in TranscriptProgram.
  ''' </summary>
  Protected Overrides ReadOnly Property HashKey As String
    Get
      Return MyBase.HashKey & ":" & BusinessContext.OrgId & ":" & BusinessContext.OrgUnitId
    End Get
  End Property

#End Region

End Class

''' <summary>
''' Lists the courses of the current org and org unit from TRN_COURSE, with COURSE_CODE as the value
''' and DESCRIPTION as the text.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
Public Class CourseCode
  Inherits CALNENIX.API.Core.Code

#Region " Class Interface "

  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  ''' <summary>
  ''' The query is built the same way as in ExamCode; only the table and columns differ.
  ''' </summary>
  Protected Overrides Sub FillList()
    Dim oSql As New Text.StringBuilder

    With oSql
      .Append("SELECT COURSE_CODE, DESCRIPTION FROM TRN_COURSE ")
      .AppendFormat(" WHERE ORG_ID = {0} ", BusinessContext.OrgId.QuoteString())
      .AppendFormat("   AND ORG_UNIT_ID = {0} ", BusinessContext.OrgUnitId.QuoteString())
    End With
    Me.Fill(New SimpleRequest("TRN_COURSE", oSql.ToString), oSql.ToString, "TRN_COURSE", "COURSE_CODE", "DESCRIPTION")

  End Sub

  ''' <summary>
  ''' Org and org unit are appended to the key as in the other training lookups.
  ''' </summary>
  Protected Overrides ReadOnly Property HashKey As String
    Get
      Return MyBase.HashKey & ":" & BusinessContext.OrgId & ":" & BusinessContext.OrgUnitId
    End Get
  End Property

#End Region

End Class

''' <summary>
''' Lists test codes from TRN_EXAM_DETAIL for the current org and org unit, optionally narrowed by
''' columns of the bound row.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class TestCode
  Inherits CALNENIX.API.Core.Code

#Region " Class Interface "

  Public Sub New(oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub

  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
    Me._BusinessObject = oBusinessObject
  End Sub

#End Region

#Region " Overriden Procedures "

  Protected Overrides Sub FillList()
    Dim oSql As New Text.StringBuilder

    With oSql
      .Append("SELECT TEST_CODE, DESCRIPTION FROM TRN_EXAM_DETAIL ")
      .AppendFormat(" WHERE ORG_ID = {0} ", BusinessContext.OrgId.QuoteString())
      .AppendFormat("   AND ORG_UNIT_ID = {0} ", BusinessContext.OrgUnitId.QuoteString())
      ' Each column-reference parameter adds one AND condition, and only when a row is bound; the
      ' parameter's Value serves both as the SQL column and as the row column, so the two names
      ' must match. The parameter Name is not used.
      For Each oParameter As ICodeParameter In Me._Parameters
        If oParameter.IsColumnReference AndAlso Me._Row IsNot Nothing Then
          If Not Me._Row.IsNull(oParameter.Value) Then
            ' For example, Value "EXAM_CODE" on a row holding "E1" appends AND EXAM_CODE = the
            ' quoted "E1". CType converts a non-string column with Visual Basic conversion rules.
            .AppendFormat(" AND {0} = {1} ", oParameter.Value, CType(Me._Row(oParameter.Value), String).QuoteString())
          Else
            ' A null row column still adds the condition, now compared with a quoted empty string,
            ' so the list holds only rows whose column equals ''.
            .AppendFormat(" AND {0} = {1} ", oParameter.Value, "".QuoteString())
          End If
        End If
      Next
    End With
    Me.Fill(New SimpleRequest("TRN_EXAM_DETAIL", oSql.ToString), oSql.ToString, "TRN_EXAM_DETAIL", "TEST_CODE", "DESCRIPTION")

  End Sub

  ''' <summary>
  ''' The key adds org and org unit only; the row-derived conditions appended in FillList are not
  ''' part of it.
  ''' </summary>
  Protected Overrides ReadOnly Property HashKey As String
    Get
      Return MyBase.HashKey & ":" & BusinessContext.OrgId & ":" & BusinessContext.OrgUnitId
    End Get
  End Property

#End Region

End Class
End Namespace
