Namespace API.Core
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.TypeConverter(GetType(CodeConverter))> _
Public Class CustomerClassCode
    Inherits AppCode

#Region "Constructors"
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)

    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String, ByVal Option1 As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
        ' Adds an Option_1 parameter, which FillList matches with Like rather than equality.
        Parameters.Add("Option_1", Option1, False)

    End Sub


    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName, oBusinessObject)

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    '''This method override adds a filter based on the 
    ''' </summary>
    Protected Overrides Sub FillList()
        Dim Request1 As SqlObjects.SelectRequest = Nothing
        Dim Request2 As SqlObjects.SelectRequest = Nothing
        Dim oResultCollection As SqlObjects.QueryResultCollection = Nothing
        Dim oCodeList As CodeList = Nothing
        Dim oRequestCollection As SqlObjects.QueryRequestCollection = Nothing
        Dim Count As Integer = 0
        Dim PrimaryType As String = String.Empty

        Try
            oRequestCollection = New SqlObjects.QueryRequestCollection

            'Get customer class(app_code)
            Request1 = New SqlObjects.SelectRequest("CustomerClassCode")
            ' Only active codes are requested, ordered by Display_Order.
            With Request1
                'app_code
                .Tables.Add("App_Code", "App_Code")
                With .Tables("App_Code")
                    .ResultColumns.Add("Code", "Code")
                    .ResultColumns.Add("Descr", "Descr")
                    .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
                End With
                'add parameters
                .Parameters.Add(New SqlObjects.ParameterItem("App_Code", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))

                ' Parameters named option_1, in any case, are matched with Like and all others
                ' with equality. A column-reference parameter whose row is missing or whose column
                ' is null is skipped, so it does not narrow the list, whereas the address-type
                ' lookup returns an empty list in that case.
                For Each Param As ICodeParameter In _Parameters
                    If Param.IsColumnReference Then
                        If _Row IsNot Nothing AndAlso Not _Row.IsNull(Param.Value) Then
                            ' APTSFA - 53
                            If Param.Name.ToLower = "option_1" Then
                                .Parameters.Add(New SqlObjects.ParameterItem("App_Code", Param.Name, Param.Name, _Row(Param.Value), ParameterDirection.Input, SqlObjects.QueryOperatorType.Like))
                            Else
                                .Parameters.Add(New SqlObjects.ParameterItem("App_Code", Param.Name, Param.Name, _Row(Param.Value), ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                            End If
                        End If
                    ElseIf Not Param.IsColumnReference Then

                        ' APTSFA - 53
                        If Param.Name.ToLower = "option_1" Then
                            .Parameters.Add(New SqlObjects.ParameterItem("App_Code", Param.Name, Param.Name, Param.Value, ParameterDirection.Input, SqlObjects.QueryOperatorType.Like))
                        Else
                            .Parameters.Add(New SqlObjects.ParameterItem("App_Code", Param.Name, Param.Name, Param.Value, ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                        End If
                    End If
                Next

                .OrderByColumns.Add("App_Code", "Display_Order", True)
            End With

            oRequestCollection.Add(New SqlObjects.QueryRequest(Request1, Nothing))

            'Get primary from app_type
            Request2 = New SqlObjects.SelectRequest("Default")
            ' The primary code comes from App_Type for subsystem CUS and type CUSTOMER_CLASS
            ' regardless of the parameters. The parameter names pSUBSYSTEM and pType differ from
            ' the column names.
            With Request2
                'app_type
                .Tables.Add("App_Type", "App_Type")
                With .Tables("App_Type")
                    .ResultColumns.Add("Primary_Code", "Primary_Code")
                End With

                'add parameters
                .Parameters.Add(New SqlObjects.ParameterItem("App_Type", "SUBSYSTEM", "pSUBSYSTEM", "CUS", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                .Parameters.Add(New SqlObjects.ParameterItem("App_Type", "Type", "pType", "CUSTOMER_CLASS", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
            End With

            oRequestCollection.Add(New SqlObjects.QueryRequest(Request2, Nothing))

            'execute request against database
            oResultCollection = App.Execute(oRequestCollection)

            ' initialize codelist
            oCodeList = New CodeList


            ' Results are told apart by table name, compared in lower case against the request
            ' names: customerclasscode carries the codes and default carries the primary code.
            ' Failed results and results without a DataSet are skipped.
            For Each oResult As SqlObjects.QueryResult In oResultCollection
                If oResult.Success AndAlso Not oResult.DataSet Is Nothing Then
                    For Each ResultTable As DataTable In oResult.DataSet.Tables
                        If ResultTable.TableName.ToString.ToLower = "customerclasscode" Then
                            For Each ResultRow As DataRow In ResultTable.Rows
                                If Not ResultRow.IsNull("Code") Then
                                    ' Every row with a Code is added, even without permission.
                                    ' Count tracks the index of the entry just added, so it must
                                    ' advance only when an entry is added. For example, rows A (no
                                    ' access point) and B (access point denied) become entries 0
                                    ' and 1, and only entry 1 is marked HasPermission = False.
                                    oCodeList.Add(ResultRow("Code"), ResultRow("Descr"))
                                    If Not ResultRow.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(ResultRow("AccessPoint_Code"), String)) Then
                                        CType(oCodeList(Count), CodeEntry).HasPermission = False
                                    End If
                                    Count += 1
                                End If
                            Next
                            Count = 0
                        ElseIf ResultTable.TableName.ToString.ToLower = "default" Then
                            ' Only the first App_Type row is read, and a null Primary_Code leaves
                            ' the default empty.
                            If ResultTable.Rows.Count > 0 AndAlso Not ResultTable.Rows(0).IsNull("Primary_Code") Then
                                PrimaryType = ResultTable.Rows(0)("Primary_Code")
                            End If
                        End If
                    Next
                End If
            Next

            ' Set default code (for now we will make sure that the default code exists in the codelist)
            If Not String.IsNullOrEmpty(PrimaryType) AndAlso String.IsNullOrEmpty(oCodeList.GetCode(PrimaryType)) Then
                PrimaryType = String.Empty
            End If
            oCodeList.DefaultCode = PrimaryType

            ' cache codelist
            App.CodeCache.Store(HashKey, oCodeList)

        Finally
            ' This block runs even if the fill throws. There is no Catch, so errors reach the
            ' caller and the cache is not updated.
            If Not oRequestCollection Is Nothing Then
                oRequestCollection.Clear()
            End If
            If Not oResultCollection Is Nothing Then
                For Each oResult As SqlObjects.QueryResult In oResultCollection
                    If Not oResult.DataSet Is Nothing Then
                        oResult.DataSet.Clear()
                    End If
                    If Not oResult.ValidationMessages Is Nothing Then
                        oResult.ValidationMessages.Clear()
                    End If
                Next
            End If
            oResultCollection = Nothing

            Request2 = Nothing
            Request1 = Nothing
        End Try
    End Sub

#End Region
End Class

<Serializable(), ComponentModel.TypeConverter(GetType(CodeConverter)), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
Public Class CustomerClassCodeIndv
    Inherits CustomerClassCode

#Region "Constructors"
    ''' <summary>
    ''' Subsystem and Type are set after the base constructor, and FillList builds its SQL from
    ''' these two properties.
    ''' </summary>
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
        Subsystem = "CUS"
        Type = "CUSTOMER_CLASS"
    End Sub

    ''' <summary>
    ''' Here Subsystem and Type go through the base constructor; this constructor does not set them
    ''' itself.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

        MyBase.New(Row, ColumnName, oBusinessObject)

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Replaces the parameter-driven fill with a single SQL text query. The inherited parameters
    ''' and the App_Type primary code are not used, so this list gets no default code here.
    ''' </summary>
    Protected Overrides Sub FillList()
        Dim CustomerClassCodeSql As New System.Text.StringBuilder
        Dim i As Integer = 0
        Dim CodeResultSet As Interfaces.IResultSet
        Dim oRow As DataRow
        Dim oDataTable As DataTable
        Dim oCodeList As CodeList
        Dim Code As String = "Code"
        Dim Descr As String = "Descr"
        Dim TableName As String = "App_Code"

        With CustomerClassCodeSql
            .Append("select ")
            .Append(Code)
            .Append(", ")
            .Append(Descr)
            .Append(",AccessPoint_Code")
            .Append(" from ")
            .Append(TableName)
            .Append(" where ")
            ' Single quotes in Subsystem and Type are doubled so they stay inside the literals;
            ' for example, O'X becomes 'O''X'.
            .Append(" SUBSYSTEM = '" & Replace(Subsystem, "'", "''") & "'")
            .Append(" AND Type = '" & Replace(Type, "'", "''") & "'")
            .Append(" AND ACTIVE_FLAG = 'Y'")
            .Append(" AND OPTION_1 LIKE '%I%'") ' APTSFA - 53
            .Append(" Order By Display_Order ")
        End With

        CodeResultSet = App.GetData(New DataAccess.SimpleRequest(TableName, CustomerClassCodeSql.ToString, Nothing))
        oDataTable = CodeResultSet.Unpack().Tables(0)

        oCodeList = New CodeList

        ' Rows are added in order, so i equals the index of the entry just added. Rows whose
        ' access point the persona lacks are kept but marked HasPermission = False.
        For Each oRow In CodeResultSet.Unpack().Tables(0).Rows
            oCodeList.Add(CType(oRow(Code), String), CType(oRow(Descr), String))
            If Not oRow.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(oRow("AccessPoint_Code"), String)) Then
                CType(oCodeList(i), CodeEntry).HasPermission = False
            End If

            i += 1
        Next

        i = 0

        App.CodeCache.Store(HashKey, oCodeList)
    End Sub
#End Region

End Class

<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.TypeConverter(GetType(CodeConverter))> _
Public Class CustomerClassCodeCompany
    Inherits CustomerClassCode
    
#Region "Constructors"
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
        Subsystem = "CUS"
        Type = "CUSTOMER_CLASS"
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

        MyBase.New(Row, ColumnName, oBusinessObject)
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Runs the same query as the individual variant, except that OPTION_1 must contain C. A code
    ''' whose OPTION_1 is CI therefore appears in both lists.
    ''' </summary>
    Protected Overrides Sub FillList()
        
        Dim CustomerClassCodeSql As New System.Text.StringBuilder
        Dim i As Integer = 0
        Dim CodeResultSet As Interfaces.IResultSet
        Dim oRow As DataRow
        Dim oDataTable As DataTable
        Dim oCodeList As CodeList
        Dim Code As String = "Code"
        Dim Descr As String = "Descr"
        Dim TableName As String = "App_Code"

        With CustomerClassCodeSql
            .Append("select ")
            .Append(Code)
            .Append(", ")
            .Append(Descr)
            .Append(",AccessPoint_Code") ' APTSFA-53
            .Append(" from ")
            .Append(TableName)
            .Append(" where ") ' APTSFA - 53
            .Append(" SUBSYSTEM = '" & Replace(Subsystem, "'", "''") & "'")
            .Append(" AND Type = '" & Replace(Type, "'", "''") & "'")
            .Append(" AND ACTIVE_FLAG = 'Y'")
            .Append(" AND OPTION_1 LIKE '%C%'") ' APTSFA - 53
            .Append(" Order By Display_Order ")
        End With

        CodeResultSet = App.GetData(New DataAccess.SimpleRequest(TableName, CustomerClassCodeSql.ToString, Nothing))
        oDataTable = CodeResultSet.Unpack().Tables(0)

        oCodeList = New CodeList

        ' As in the individual variant, i follows the index of each added entry, so the permission
        ' flag lands on the right entry.
        For Each oRow In CodeResultSet.Unpack().Tables(0).Rows
            oCodeList.Add(CType(oRow(Code), String), CType(oRow(Descr), String))
            If Not oRow.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(oRow("AccessPoint_Code"), String)) Then
                CType(oCodeList(i), CodeEntry).HasPermission = False
            End If
            
            i += 1
        Next

        i = 0

        App.CodeCache.Store(HashKey, oCodeList)
    End Sub
#End Region

End Class
End Namespace
