' Defines nine drop-down code lists, each a subclass of Code. Each one overrides FillList to fetch
' rows, turn them into code/description pairs in a CodeList, and leave that list in the
' application code cache. Five of them build a select request or a raw SQL string and pass it to
' the base Fill. OrganizationUnitLookup, the two dashboard lists and ProductClassCode write to
' [Global].App.CodeCache themselves. The dashboard lists read from an external report-listing
' interface rather than from database tables. Filters come from constructor arguments, private
' fields or the _Parameters collection, and the HashKey overrides decide which instances share one
' cached list.
Imports System.Text
Imports CALNENIX.Common
Imports CALNENIX.Exceptions
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports System.ComponentModel

Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
Public Class OrganizationUnitLookup
    Inherits Code
    ''' <summary>
    ''' Each alias equals its table name, so parameters bound to oTableApp_Org_Unit.Alias refer to
    ''' the APP_Org_Unit table by its own name.
    ''' </summary>
    Private Const C_TABLE1_NAME As String = "APP_Org_Unit"
    Private Const C_TABLE1_ALIAS As String = "APP_Org_Unit"
    Private Const C_TABLE2_NAME As String = "APP_Organization"
    Private Const C_TABLE2_ALIAS As String = "APP_Organization"
    Private Const C_TABLE3_NAME As String = "PSM_Group_Member"
    Private Const C_TABLE3_ALIAS As String = "PSM_Group_Member"
    ''' <summary>
    ''' The value and display columns are renamed to Code and Description in the result, and
    ''' FillList reads the rows back by these aliases.
    ''' </summary>
    Private Const C_VALUE_MEMBER_NAME As String = "Org_Unit_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "Org_Unit_Name"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Private _OrgId As String

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Public Property OrgId() As String
        Get
            Return _OrgId
        End Get
        Set(value As String)
            _OrgId = value
        End Set
    End Property

#Region " Code "

    ''' <summary>
    ''' Builds a DISTINCT select of unit id and name. It left-joins APP_Organization and then
    ''' PSM_Group_Member on Org_ID, so a unit with no organization or no group member still returns
    ''' one row. Distinct collapses the duplicates that several group members of one organization
    ''' would otherwise produce.
    ''' </summary>
    Private Function BuildQuery() As ISelectRequest
        Dim oRequest As ISelectRequest = New SelectRequest(C_TABLE1_NAME)
        oRequest.Distinct = True
        Dim oTableApp_Org_Unit As ISelectTable = New SelectTable(C_TABLE1_NAME, C_TABLE1_ALIAS)
        oTableApp_Org_Unit.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
        oTableApp_Org_Unit.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
        oRequest.Tables.Add(oTableApp_Org_Unit)

        Dim oTableApp_Organization As ISelectTable = New SelectTable(C_TABLE2_NAME, C_TABLE2_ALIAS)
        oRequest.Tables.Add(oTableApp_Organization)

        Dim oTablePsm_Group_Member As ISelectTable = New SelectTable(C_TABLE3_NAME, C_TABLE3_ALIAS)
        oRequest.Tables.Add(oTablePsm_Group_Member)


        ' A join lists its left table first; both joins match Org_ID to Org_ID with equality.
        Dim oTableJoin1 As ITableJoin = New TableJoin("APP_Org_Unit-App_Organization-Join", oTableApp_Org_Unit, oTableApp_Organization, JoinType.LeftOuterJoin)
        oTableJoin1.ColumnJoins.Add(New ColumnJoin("Org_ID", "Org_ID", QueryOperatorType.Equal))
        oRequest.TableJoins.Add(oTableJoin1)

        Dim oTableJoin2 As ITableJoin = New TableJoin("App_Organization-Psm_Group_Member-Join", oTableApp_Organization, oTablePsm_Group_Member, JoinType.LeftOuterJoin)
        oTableJoin2.ColumnJoins.Add(New ColumnJoin("Org_ID", "Org_ID", QueryOperatorType.Equal))
        oRequest.TableJoins.Add(oTableJoin2)


        ' Every parameter becomes an equality filter on the org unit table. A column reference
        ' takes its value from the bound row under the column's own name. It is skipped when there
        ' is no row or the cell is null. A literal parameter is used only when both its name and
        ' value are non-empty, so blank parameters never narrow the list.
        For Each oParamValue As ICodeParameter In _Parameters
            If oParamValue.IsColumnReference Then
                If Not _Row Is Nothing AndAlso Not _Row.IsNull(oParamValue.Value) Then
                    oRequest.Parameters.Add(New ParameterItem(oTableApp_Org_Unit.Alias, oParamValue.Value, oParamValue.Value, _Row(oParamValue.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                End If
            Else
                If Not String.IsNullOrEmpty(oParamValue.Name) AndAlso
                   Not String.IsNullOrEmpty(oParamValue.Value) Then
                    oRequest.Parameters.Add(New ParameterItem(oTableApp_Org_Unit.Alias, oParamValue.Name, oParamValue.Name, oParamValue.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                End If
            End If
        Next

        Return oRequest
    End Function

    ''' <summary>
    ''' Runs the query through [Global].App.Execute, and the Using block disposes the result once
    ''' the rows are copied. Rows whose Code is null are dropped. A null Description becomes
    ''' whatever Functions.NVLString returns for it.
    ''' </summary>
    Protected Overrides Sub FillList()
        Using oResults = [Global].App.Execute(BuildQuery())
            Dim oList As New CodeList
            For Each oRow As DataRow In oResults.DataSet.Tables(0).Rows
                If Not oRow.IsNull(C_VALUE_MEMBER_ALIAS) Then
                    oList.Add(oRow(C_VALUE_MEMBER_ALIAS), Functions.NVLString(oRow(C_DISPLAY_MEMBER_ALIAS)))
                End If
            Next
            ' The finished list replaces any cached entry for this HashKey; no blank option is
            ' added here.
            [Global].App.CodeCache.Store(HashKey, oList)
        End Using
    End Sub
#End Region
End Class

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class PersonaLookup
    Inherits Code
    Private Const C_TABLE1_NAME As String = "PSM_PERSONA"
    Private Const C_TABLE1_ALIAS As String = "PSM_PERSONA"
    Private Const C_VALUE_MEMBER_NAME As String = "PERSONA_CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "PERSONA_DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    ''' <summary>
    ''' Both fields start as empty strings, and FillList and HashKey treat a zero length as "no
    ''' filter".
    ''' </summary>
    Private _OrgId As String = ""
    Private _OrgUnitId As String = ""

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
    ''' <summary>
    ''' Takes the two filters directly instead of a business context or a bound row.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        _OrgId = OrgId
        _OrgUnitId = OrgUnitId
    End Sub
    Protected Overrides Sub FillList()
        Dim oRequest As ISelectRequest = New SelectRequest(C_TABLE1_NAME)
        oRequest.Distinct = True
        Dim oTablePSM_PERSONA As ISelectTable = New SelectTable(C_TABLE1_NAME, C_TABLE1_ALIAS)
        oTablePSM_PERSONA.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
        oTablePSM_PERSONA.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
        oRequest.Tables.Add(oTablePSM_PERSONA)
        ' ORG_ID and ORG_UNIT_ID are added as parameters only when non-empty. With both empty,
        ' every persona row is selected.
        If _OrgId.Length > 0 Then
            oRequest.Parameters.Add(C_TABLE1_NAME, "ORG_ID", "P_ORG_ID", _OrgId)
        End If
        If _OrgUnitId.Length > 0 Then
            oRequest.Parameters.Add(C_TABLE1_NAME, "ORG_UNIT_ID", "P_ORG_UNIT_ID", _OrgUnitId)
        End If
        Fill(oRequest, C_TABLE1_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, Me.IsValid(""), False)
    End Sub
#Region "HashKey"
    ''' <summary>
    ''' Appends each non-empty filter after a colon so lists for different scopes are cached apart.
    ''' For example, OrgId "10" and OrgUnitId "20" give "PersonaLookup:10:20", and OrgId "10" alone
    ''' gives "PersonaLookup:10".
    ''' </summary>
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Dim sb As String = Me.GetType.Name
            If _OrgId.Length > 0 Then
                sb &= ":" & _OrgId
            End If
            If _OrgUnitId.Length > 0 Then
                sb &= ":" & _OrgUnitId
            End If
            Return sb
        End Get
    End Property
#End Region
End Class


<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class BasePersonaLookup
    Inherits Code
    Private Const C_TABLE1_NAME As String = "PSM_PERSONA_BASE"
    Private Const C_TABLE1_ALIAS As String = "PSM_PERSONA_BASE"
    Private Const C_VALUE_MEMBER_NAME As String = "PERSONA_CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "PERSONA_DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
    Protected Overrides Sub FillList()
        Dim oRequest As ISelectRequest = New SelectRequest(C_TABLE1_NAME)
        oRequest.Distinct = True
        Dim oTablePSM_PERSONA As ISelectTable = New SelectTable(C_TABLE1_NAME, C_TABLE1_ALIAS)
        oTablePSM_PERSONA.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
        oTablePSM_PERSONA.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
        oRequest.Tables.Add(oTablePSM_PERSONA)
        Fill(oRequest, C_TABLE1_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, Me.IsValid(""), False)
    End Sub
#Region "HashKey"
    ''' <summary>
    ''' The key is just the type name, so all instances share one cached list.
    ''' </summary>
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Return Me.GetType.Name
        End Get
    End Property
#End Region
End Class

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class PersonaBODashboardLookup
    Inherits Code
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
    Protected Overrides Sub FillList()
        Dim strStatus As String = Nothing
        Dim reports As DataSet = Nothing
        Dim dashboardsList As New CodeList
        ' An empty list is cached under HashKey before the external call begins.
        [Global].App.CodeCache.Store(HashKey, dashboardsList)

        ' Any exception from the report call is discarded. In that case reports stays Nothing and
        ' the empty list is what gets stored.
        Try
            reports = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.GetReportsList(BusinessContext.OrgId, BusinessContext.OrgUnitId, "Flash", strStatus)
        Catch ex As Exception
        End Try

        ' The rows replace the contents of the base List, which is cleared first. Each row's id
        ' becomes the code and its Name the description.
        If Not reports Is Nothing AndAlso reports.Tables.Count > 0 Then
            dashboardsList = List
            dashboardsList.Clear()
            For Each reportRow As DataRow In reports.Tables(0).Rows
                dashboardsList.Add(reportRow("id"), reportRow("Name"))
            Next
        End If
        [Global].App.CodeCache.Store(HashKey, dashboardsList)
    End Sub
#Region "HashKey"
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Return Me.GetType.Name
        End Get
    End Property
#End Region
End Class

<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class BODashboardLookup
    Inherits Code
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
    Protected Overrides Sub FillList()
        Dim strStatus As String = Nothing
        Dim AllReports As DataSet = Nothing
        Dim Reports As DataSet = Nothing
        Dim webiReports As DataSet = Nothing
        Dim dashboardsList As New CodeList
        [Global].App.CodeCache.Store(HashKey, dashboardsList)

        ' The four lists are fetched in turn and merged into the first DataSet; Merge joins rows
        ' into tables of the same name. An exception at any step is discarded. Whatever was
        ' fetched and merged before it is still used below.
        Try
            AllReports = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.GetReportsList(BusinessContext.OrgId, BusinessContext.OrgUnitId, "Dashboards", strStatus)
            Reports = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.GetReportsList(BusinessContext.OrgId, BusinessContext.OrgUnitId, "Flash", strStatus)
            webiReports = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.GetReportsList(BusinessContext.OrgId, BusinessContext.OrgUnitId, "CrystalReport", strStatus)
            Dim webiReports2 As DataSet = CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.GetReportsList(BusinessContext.OrgId, BusinessContext.OrgUnitId, "Webi", strStatus)

            AllReports.Merge(Reports)
            AllReports.Merge(webiReports)
            AllReports.Merge(webiReports2)
        Catch ex As Exception
        End Try

        If Not AllReports Is Nothing AndAlso AllReports.Tables.Count > 0 Then
            dashboardsList = List
            dashboardsList.Clear()
            ' Sorting the default view by Name puts the entries in alphabetical order without
            ' changing the table rows.
            AllReports.Tables(0).DefaultView.Sort = "Name"
            For Each reportRow As DataRowView In AllReports.Tables(0).DefaultView
                ' The report Name is the code and its Path is the description, the reverse of
                ' PersonaBODashboardLookup, which uses the id as code.
                dashboardsList.Add(reportRow("Name"), reportRow("Path"))
            Next
        End If
        [Global].App.CodeCache.Store(HashKey, dashboardsList)
    End Sub
#Region "HashKey"
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Return Me.GetType.Name
        End Get
    End Property
#End Region
End Class

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class PostalCode
    Inherits Code
    Private Const C_TABLE_NAME As String = "APP_Postal_Code"
    Private Const C_TABLE_ALIAS As String = "APP_Postal_Code"
    Private Const C_VALUE_MEMBER_NAME As String = "Postal_Code"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Postal_Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "City"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "City"

    Private _PostalCode As String

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal PostalCode As String, ByVal BusinessObject As BusinessObject)
        MyBase.New(PostalCode)
        ' Turns off display-as-code for instances built from a postal code value; the context
        ' constructor leaves the base setting.
        _DisplayAsCode = False
        _PostalCode = PostalCode
        _BusinessObject = BusinessObject
    End Sub

    Public Property Postal_Code() As String
        Get
            Return _PostalCode
        End Get
        Set(ByVal Value As String)
            _PostalCode = Value
        End Set
    End Property

#Region " Code "

    ''' <summary>
    ''' The Postal_Code parameter is created without a value and is filled in by FillList just
    ''' before the query runs. Results are ordered by city first, then by postal code.
    ''' </summary>
    Private Function BuildQuery() As ISelectRequest
        Dim oRequest As ISelectRequest = New SelectRequest(C_TABLE_NAME)
        With oRequest
            .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
            With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                .ResultColumns.Add("Postal_Code", "Postal_Code")
                .ResultColumns.Add("City", "City")
            End With
            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "Postal_Code", "Postal_Code"))
            .OrderByColumns.Add(C_TABLE_ALIAS, "City", True)
            .OrderByColumns.Add(C_TABLE_ALIAS, "Postal_Code", True)
        End With
        Return oRequest
    End Function

    Protected Overloads Overrides Sub FillList()
        ' VB string equality treats Nothing as equal to "", so an unset code also reaches the
        ' placeholder fallback. When the placeholder is empty too, the code stays "" and that
        ' empty value is passed to the query.
        If Me.Postal_Code = "" Then
            If String.IsNullOrEmpty([Global].GlobalPlaceholder.Fetch("PostalCode")) Then
                Me.Postal_Code = ""
            Else
                Me.Postal_Code = [Global].GlobalPlaceholder.Fetch("PostalCode")
            End If
        End If
        Dim oRequest As ISelectRequest = BuildQuery()
        ' The parameter must be looked up by the name given in BuildQuery; renaming either one
        ' breaks this cast and lookup.
        CType(oRequest.Parameters("Postal_Code"), IRequestParameter).ParameterValue = Me.Postal_Code

        Me.Fill(oRequest, C_TABLE_ALIAS, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
    End Sub

#End Region

    ''' <summary>
    ''' Clears the postal code before the base class disposes its own state.
    ''' </summary>
    Protected Overrides Sub Dispose()
        _PostalCode = Nothing

        MyBase.Dispose()
    End Sub

End Class

<Serializable()> _
<TypeConverter(GetType(CodeConverter))> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class PrizeOptionLookup
    Inherits Code
    Private Const C_TABLE_NAME As String = "FND_PRIZE_OPTION"
    Private Const C_TABLE_ALIAS As String = "FND_PRIZE_OPTION"
    Private Const C_VALUE_MEMBER_NAME As String = "OPTION_CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "OPTION_DESCRIPTION"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"
    ''' <summary>
    ''' A Long, so the value formatted into the SQL text is only digits with an optional minus sign.
    ''' </summary>
    Private _PrizeID As Long

    Public Sub New(ByVal oBusinessContext As BusinessContext, ByVal PrizeID As Long)
        MyBase.New(oBusinessContext)
        Me._PrizeID = PrizeID
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal PrizeID As Long)
        MyBase.New(Row, ColumnName)
        Me._PrizeID = PrizeID
    End Sub

    Public Sub New(ByVal oBusinessObject As BusinessObject, ByVal PrizeID As Long)
        _BusinessObject = oBusinessObject
        Me._PrizeID = PrizeID
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject, ByVal PrizeID As Long)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
        Me._PrizeID = PrizeID
    End Sub

    Protected Overrides Sub FillList()
        ' Runs the raw SQL text and reads the rows by the real column names OPTION_CODE and
        ' OPTION_DESCRIPTION, because the query does not alias them.
        Dim request As DataAccess.SimpleRequest = Me.BuildQuery()
        Fill(request, request.SQL, C_TABLE_NAME,
             C_VALUE_MEMBER_NAME,
             C_DISPLAY_MEMBER_NAME, True, False)

    End Sub


    Private Function BuildQuery() As DataAccess.SimpleRequest

        Dim sQuery As New System.Text.StringBuilder

        sQuery.Append(" SELECT  OPTION_CODE, OPTION_DESCRIPTION FROM FND_PRIZE_OPTION WHERE ")

        ' For example, a PrizeID of 15 gives "WHERE  FND_PRIZE_ID = '15'", comparing against a
        ' quoted literal.
        sQuery.Append(String.Format(" FND_PRIZE_ID = '{0}'", Me._PrizeID.ToString()))

        Dim request As DataAccess.SimpleRequest = _
            New DataAccess.SimpleRequest(C_TABLE_NAME, sQuery.ToString(), Nothing)

        Return request
    End Function

End Class


<Serializable()> _
<Bindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
<ListBindable(True)> _
Public Class ProductClassCode
    Inherits AppCode

#Region " Constructors "
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    ''' <summary>
    ''' A non-empty ProductTypeCode is added as a literal parameter. FillList turns it into a row
    ''' filter rather than a SQL condition.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String, ByVal ProductTypeCode As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
        If Not String.IsNullOrEmpty(ProductTypeCode) Then
            Me.Parameters.Add("ProductTypeCode", ProductTypeCode, False)
        End If
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName, oBusinessObject)
    End Sub
#End Region

#Region " Code "
    Protected Overrides Sub FillList()

        Dim existingCodeList As CodeList
        Dim request As IRequestSet = New DataAccess.RequestSet
        Dim result As IResultSet, ds As DataSet
        Dim row As DataRow
        Dim param As ICodeParameter
        Dim s As String
        Dim hasPermission As Boolean

        ' A Subsystem is required, and its absence is raised as a critical error before any query
        ' runs. An empty Type defaults to PRODUCT_CLASS.
        If Me.Subsystem = "" Then
            Throw New CALNENIX.Exceptions.CalnenixException("AppCode list requires a Subsystem", Exceptions.CALNENIXExceptionSeverityLevel.Critical)
        End If
        If Me.Type.Length = 0 Then
            Me.Type = "PRODUCT_CLASS"
        End If

#Region "ClientFilteringLogic "
        'code assumes that the first entry will contain the subsystem
        ' the others are :: delimited set of key value pairs.
        Dim mycodelistkey As String = Me.HashKey

        ' When the key has more than two colon-separated parts and its second part is longer than
        ' two characters and not "MTG", the key is cut to its first two parts. For example,
        ' "K:ABC:x" becomes "K:ABC", while "K:MTG:x" and "K:AB:x" stay whole. The shortened key
        ' lets lists that differ only in the later parts share one cache entry.
        Dim splitKey() As String = mycodelistkey.Split(New Char() {":"c})
        If (splitKey.GetUpperBound(0) > 1) AndAlso (splitKey(1).Length > 2 AndAlso (Not Common.Utilities.StringsEqual(splitKey(1), "MTG"))) Then
            'We break this code list which is session specific to the retrieving list.
            mycodelistkey = String.Concat(splitKey(0), ":", splitKey(1))
        End If
#End Region

        existingCodeList = CType([Global].App.CodeCache.Fetch(mycodelistkey), CodeList)

        ' The database is queried only when the cached list is empty; otherwise the fetched list
        ' is stored again unchanged.
        If existingCodeList.Count = 0 Then
            Dim codeRequest As DataAccess.SelectRequest = New DataAccess.SelectRequest("app_code", Nothing)
            Dim sPrdTypeCode As String = ""
            With codeRequest
                .AddTable("app_code", "")
                .AddColumn("code")
                .AddColumn("descr")
                .AddColumn("option_1")
                .AddColumn("subsystem")
                .AddColumn("AccessPoint_Code")
                ' Only active codes are read, and the subsystem column is selected for the MTG
                ' test below.
                .AddCondition("active_flag='Y'")


                ' A parameter named producttypecode (any case) is captured into sPrdTypeCode
                ' instead of becoming a condition. Every other parameter becomes name='value' with
                ' single quotes doubled. A column reference whose row is missing or null goes
                ' through the literal branch with param.Value as written.
                For Each param In Me._Parameters
                    If param.IsColumnReference AndAlso Me._Row IsNot Nothing AndAlso Not Me._Row.IsNull(param.Value) Then
                        If Utilities.StringsEqual(param.Name.ToLower(), "producttypecode") Then
                            sPrdTypeCode = Me._Row(param.Value)
                        Else
                            .AddCondition(param.Name & "='" & Replace(CStr(Me._Row(param.Value)), "'", "''") & "'")
                        End If
                    Else
                        If Utilities.StringsEqual(param.Name.ToLower(), "producttypecode") Then
                            sPrdTypeCode = param.Value
                        Else
                            .AddCondition(param.Name & "='" & Replace(param.Value, "'", "''") & "'")
                        End If
                    End If
                Next

                ' Sorts by display_order and then by Code.
                .AddOrderBy("display_order, Code", False)
            End With
            request.Add(codeRequest)

            result = [Global].App.GetData(request)
            ds = result.Unpack()


            ' iCount is the index of the entry just added, which holds because the list was empty
            ' when filling began.
            Dim iCount As Integer = 0
            For Each row In ds.Tables(0).Rows
                If Not row.IsNull("CODE") Then
                    ' For an MTG row, with a product type code set and not equal to "P", the row
                    ' is kept only if OPTION_1's comma list names that code. For example, OPTION_1
                    ' "A,B" keeps the row for code "B" and drops it for "C". All other rows are
                    ' kept.
                    If Utilities.StringsEqual(row("SUBSYSTEM"), "MTG") AndAlso sPrdTypeCode.Length > 0 AndAlso Not sPrdTypeCode = "P" Then
                        hasPermission = False
                        For Each s In row("OPTION_1").ToString().Split(","c)
                            If Utilities.StringsEqual(s, sPrdTypeCode) Then
                                hasPermission = True
                                Exit For
                            End If
                        Next
                    Else
                        hasPermission = True
                    End If

                    If hasPermission Then
                        existingCodeList.Add(row("CODE"), row("DESCR"))
                        ' An entry with an AccessPoint_Code the current persona lacks permission
                        ' for stays in the list but is marked HasPermission = False.
                        If Not row.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(row("AccessPoint_Code")) Then
                            CType(existingCodeList(iCount), CodeEntry).HasPermission = False
                        End If
                        iCount += 1
                    End If
                End If
            Next
            iCount = 0
        End If

        ' The same list is stored under both the full HashKey and the possibly shortened key, so
        ' both lookups find it on later calls.
        [Global].App.CodeCache.Store(Me.HashKey, existingCodeList)
        [Global].App.CodeCache.Store(mycodelistkey, existingCodeList)
    End Sub

#End Region

End Class

<Serializable()> _
<TypeConverter(GetType(CodeConverter))> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class ProductRateStructure
    Inherits Code

    ''' <summary>
    ''' When true, the parameter value is parsed as a number itself instead of being read from the
    ''' bound row.
    ''' </summary>
    Private _IsForUI As Boolean = False

#Region " Constructors "
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal ProductId As Long, ByVal IsForUI As Boolean)
        MyBase.New(Row, ColumnName)
        ' The product id is stored as text in a parameter, and FillList appends it to the SQL.
        Me.Parameters.Add("ProductId", CStr(ProductId), True)
        _IsForUI = IsForUI
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
#End Region

#Region " Code "
    Protected Overrides Sub FillList()
        Dim query As New System.Text.StringBuilder

        Dim includeBlankOption As Boolean = True
        ' Joins rate_structure to product_pricing by rate_structure and to product by product_id.
        ' The rate structure's org and org unit must match the product's.
        query.Append("select rr.rate_structure, rr.descr ")
        query.Append("from rate_structure rr (nolock), product_pricing pp (nolock), product p (nolock) ")
        query.Append("where rr.rate_structure = pp.rate_structure and p.product_id = pp.product_id ")
        query.Append("and rr.org_id = p.org_id and rr.org_unit_id = p.org_unit_id ")
        query.Append("and pp.product_id = ")

        Dim param As ICodeParameter
        ' Each parameter appends a number to the text ending "pp.product_id = ". For the UI, "42"
        ' appends 42. A column reference appends the decimal value from the bound row. Any other
        ' parameter, or one with no row or a null cell, appends 0.
        For Each param In Me._Parameters
            If Me._IsForUI = True Then
                query.Append(Decimal.Parse(param.Value))
            ElseIf param.IsColumnReference AndAlso Me._Row IsNot Nothing AndAlso Not Me._Row.IsNull(param.Value) Then
                query.Append(CDec(Me._Row(param.Value)))
            Else
                query.Append("0")
            End If
        Next

        ' The same SQL text is passed both inside the request and as a separate argument;
        ' RATE_STRUCTURE and DESCR are read as the value and display columns.
        Me.Fill(New DataAccess.SimpleRequest("RATE_STRUCTURE", query.ToString(), Nothing), query.ToString(), "RATE_STRUCTURE", "RATE_STRUCTURE", "DESCR", includeBlankOption, False)

    End Sub

#End Region

#Region " HashKey "
    Protected Overrides ReadOnly Property HashKey() As String
        Get
            ' The key is the full type name plus ":" per parameter. Only column references add
            ' their upper-cased column name. For example, a reference to "product_id" gives
            ' "CALNENIX.API.Core.ProductRateStructure:PRODUCT_ID". The key carries the column name,
            ' not the row's value.
            Dim sbKey As New Text.StringBuilder
            Dim p As CodeParameter
            sbKey.Append(Me.GetType().FullName)
            If Me._Parameters IsNot Nothing Then
                For Each p In Me._Parameters
                    sbKey.Append(":")
                    If p.IsColumnReference Then
                        sbKey.Append(p.Value.ToUpper)
                    End If
                Next
            End If
            Return sbKey.ToString
        End Get
    End Property
#End Region

End Class


End Namespace
