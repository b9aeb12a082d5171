' Builds the list of committee position codes for a customer. FillList reads the customer ids and
' a begin date from column-reference parameters on the bound row, and CreateRequest turns them
' into four queries in one request set. If the customer enforces a committee structure, only
' positions in that committee's structure are listed; otherwise every active COM POSITION code is
' listed. The primary code from APP_TYPE becomes DefaultCode only when it is among the listed
' codes. The list is stored in the code cache under HashKey.
Imports System.ComponentModel
Imports CALNENIX.Common

Namespace API.Core
<Serializable()>
<Bindable(True)>
<TypeConverter(GetType(CodeConverter))>
<ListBindable(True)>
Public Class CommitteePositionCode
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    ''' <summary>
    ''' The ids are registered as column references, so FillList treats these strings as column
    ''' names in Row, not as the id values.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
        MyBase.New(Row, ColumnName)
        Parameters.Add("MasterCustomerId", MasterCustomerId, True)
        Parameters.Add("SubCustomerId", CStr(SubCustomerId), True)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim oDataTable As DataTable = Nothing
        Dim EffectiveDate As Date
        Dim SubCustomerId As Integer
        Dim ds As DataSet
        Dim oCodeList As CodeList
        Dim oRequestSet As Interfaces.IRequestSet
        Dim oResultSet As Interfaces.IResultSet
        Dim DR As DataRow
        Dim DefaultCode As String


        Dim MasterCustId As String = ""

        SubCustomerId = 0
        oRequestSet = Nothing
        ' A parameter is read only when it is a column reference and its column in the row is not
        ' null. A missing parameter leaves MasterCustId empty, SubCustomerId at 0 or EffectiveDate
        ' at the default Date. CreateRequest treats the default Date as no date filter.
        For Each oParameter As ICodeParameter In _Parameters
            If Utilities.StringsEqual(oParameter.Name, CodeParamName.MasterCustomerId) AndAlso oParameter.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                MasterCustId = CStr(_Row.Item(oParameter.Value))
            End If
            If Utilities.StringsEqual(oParameter.Name, CodeParamName.SubCustomerId) AndAlso oParameter.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                SubCustomerId = CInt(_Row.Item(oParameter.Value))
            End If
            If Utilities.StringsEqual(oParameter.Name, CodeParamName.BeginDate) AndAlso oParameter.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                EffectiveDate = CDate(_Row.Item(oParameter.Value))
            End If
        Next
        oRequestSet = CreateRequest(MasterCustId, SubCustomerId, EffectiveDate)


        oCodeList = New CodeList

        If Not oRequestSet Is Nothing Then
            oResultSet = App.GetData(oRequestSet)
            ds = oResultSet.Unpack

            ' The Exists table decides the source. Any row in it means the customer enforces its
            ' structure, so Det is used; no rows falls back to App. If Exists is absent,
            ' oDataTable stays Nothing and the list is left empty.
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                If Not ds.Tables("Exists") Is Nothing Then
                    oDataTable = ds.Tables("Exists")
                    If oDataTable.Rows.Count > 0 Then
                        oDataTable = ds.Tables("Det")
                    Else
                        oDataTable = ds.Tables("App")
                    End If
                End If
            End If
            ' A default code is taken only when exactly one non-null PRIMARY_CODE row came back.
            If Not ds Is Nothing AndAlso ds.Tables.Contains("defaultcode") AndAlso ds.Tables("defaultcode").Rows.Count = 1 AndAlso ds.Tables("defaultcode").Rows(0).Item(0) IsNot DBNull.Value Then
                DefaultCode = ds.Tables("defaultcode").Rows(0).Item(0).ToString
            End If

            If Not oDataTable Is Nothing Then
                For Each DR In oDataTable.Rows
                    ' Rows with a null CODE are skipped. The default code is compared with each
                    ' listed code ignoring case, so a primary code that Det excludes leaves
                    ' DefaultCode unset.
                    If Not DR.IsNull("CODE") Then
                        oCodeList.Add(CStr(DR.Item("CODE")), CStr(DR.Item("DESCR")))
                        ' set default code only if it's ACTIVE
                        If Not String.IsNullOrEmpty(DefaultCode) AndAlso DR.Item("CODE").ToString.ToLower.Equals(DefaultCode.ToLower) Then
                            oCodeList.DefaultCode = DefaultCode
                        End If

                    End If
                Next
            End If
        End If

        ' The list is stored even when it is empty, so a customer with no positions still gets a
        ' cached list.
        App.CodeCache.Store(Me.HashKey, oCodeList)
    End Sub
    ''' <summary>
    ''' Shared, so the requests can be built without an instance. The result tables are named
    ''' Exists, App, Det and defaultcode, which are the names FillList looks up.
    ''' </summary>
    Public Shared Function CreateRequest(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal BeginDate As Date) As Interfaces.IRequestSet
        Dim oRequestSet As New DataAccess.RequestSet
        Dim rs() As DataAccess.SelectRequest
        ' Single quotes are doubled because the id is placed inside quoted SQL literals. Nothing
        ' becomes an empty string.
        Dim sMasterCustomerId As String = If(MasterCustomerId, String.Empty).Replace("'", "''")


        ' ReDim rs(4) creates five slots, of which indexes 0 to 3 are filled.
        ReDim rs(4)
        rs(0) = New DataAccess.SelectRequest("Exists", Nothing)

        With rs(0)
            .AddTable("CUSTOMER", "CUST")
            .AddColumn("CUST.MASTER_CUSTOMER_ID")
            .AddCondition("CUST.ENFORCE_COM_STRUCT_FLAG='Y'")
            .AddCondition(String.Format("CUST.MASTER_CUSTOMER_ID='{0}'", sMasterCustomerId))
            .AddCondition(String.Format("CUST.SUB_CUSTOMER_ID='{0}'", SubCustomerId))
        End With

        oRequestSet.Add(rs(0))

        rs(1) = New DataAccess.SelectRequest("App", Nothing)

        With rs(1)
            .AddTable("APP_CODE", "APP")
            .AddColumn("APP.CODE")
            .AddColumn("APP.DESCR")
            .AddCondition("APP.SUBSYSTEM='COM'")
            .AddCondition("APP.TYPE='POSITION'")
            .AddCondition("APP.ACTIVE_FLAG='Y'")
            ' Ordered by DISPLAY_ORDER and then CODE, as Det is, so either source lists positions
            ' in the same order.
            .AddOrderBy("DISPLAY_ORDER", False)
            .AddOrderBy("CODE", False)
        End With

        oRequestSet.Add(rs(1))

        rs(2) = New DataAccess.SelectRequest("Det", Nothing)

        ' Joins structure master and detail rows on committee ids and begin date. It keeps only
        ' active positions that the committee's detail rows name.
        With rs(2)
            .AddTable("APP_CODE", "APP")
            .AddTable("COM_COMMITTEE_STRUCT_MAST", "MAST")
            .AddTable("COM_COMMITTEE_STRUCT_DTL", "DTL")
            .AddColumn("APP.CODE")
            .AddColumn("APP.DESCR")
            .AddCondition("APP.SUBSYSTEM='COM'")
            .AddCondition("APP.TYPE='POSITION'")
            .AddCondition("APP.ACTIVE_FLAG='Y'")
            .AddCondition("APP.CODE=DTL.POSITION_CODE")
            .AddCondition("MAST.COMMITTEE_MAST_CUST=DTL.COMMITTEE_MAST_CUST")
            .AddCondition("MAST.COMMITTEE_SUB_CUST=DTL.COMMITTEE_SUB_CUST")
            .AddCondition("MAST.BEGIN_DATE = DTL.BEGIN_DATE")
            ' A default Date means no date was given, so structures of any period match. Otherwise
            ' the master must have begun on or before the date and must not have ended before it.
            ' A null END_DATE counts as still open, so a structure that began earlier and has no
            ' end date matches.
            If BeginDate.Date <> Nothing Then
                .AddCondition(String.Format("MAST.BEGIN_DATE <={0}", Functions.QuoteString(Functions.InvariantDateFormat(BeginDate.Date))))
                .AddCondition(String.Format("(MAST.END_DATE >={0} Or MAST.END_DATE Is Null)", Functions.QuoteString(Functions.InvariantDateFormat(BeginDate.Date))))
            End If
            .AddCondition(String.Format("MAST.COMMITTEE_MAST_CUST='{0}'", sMasterCustomerId))
            .AddCondition(String.Format("MAST.COMMITTEE_SUB_CUST={0}", SubCustomerId))
            .AddOrderBy("DISPLAY_ORDER", False)
            .AddOrderBy("CODE", False)
        End With

        oRequestSet.Add(rs(2))

        ' The PRIMARY_CODE of the COM POSITION type in APP_TYPE supplies the candidate default
        ' code.
        rs(3) = New DataAccess.SelectRequest("defaultcode", Nothing)

        With rs(3)
            .AddTable("APP_TYPE", "APP")
            .AddColumn("APP.PRIMARY_CODE")
            .AddCondition("APP.SUBSYSTEM='COM'")
            .AddCondition("APP.TYPE='POSITION'")
            .AddCondition("APP.ACTIVE_FLAG='Y'")
        End With
        oRequestSet.Add(rs(3))
        Return oRequestSet
    End Function

    ''' <summary>
    ''' The names of the code parameters FillList reads, as the committee member schema adds them.
    ''' </summary>
    Private NotInheritable Class CodeParamName
        Public Const MasterCustomerId As String = "MasterCustomerId"
        Public Const SubCustomerId As String = "SubCustomerId"
        Public Const BeginDate As String = "BeginDate"
    End Class
End Class
End Namespace
