' Builds the list of active call topics (subsystem MRM, type CALL_TOPIC) from App_Code, keeping
' only those the current persona may reach, and caches it under HashKey. FillList sends one select
' request through App.Execute and filters the returned rows by access-point permission for the
' context's organization and unit. It stores the resulting CodeList, and its Finally block then
' clears the result data.
Namespace API.Core
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.TypeConverter(GetType(CodeConverter))> _
Public Class CallTopicCode
    Inherits Code

#Region "Constructors"
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)

    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject

    End Sub
#End Region

#Region "Methods"
    Protected Overrides Sub FillList()
        Dim oRequestCollection As SqlObjects.QueryRequestCollection = Nothing
        Dim oSelectRequest As SqlObjects.SelectRequest = Nothing
        Dim oResultCollection As SqlObjects.QueryResultCollection = Nothing
        Dim oCodeList As CodeList = Nothing
        Dim Count As Integer = 0

        Try
            oRequestCollection = New SqlObjects.QueryRequestCollection

            'get calltopic (app_code)
            oSelectRequest = New SqlObjects.SelectRequest("CallTopicCode")
            With oSelectRequest
                'app_code
                .Tables.Add("App_Code", "App_Code")
                With .Tables("App_Code")
                    .ResultColumns.Add("Code", "Code")
                    .ResultColumns.Add("Descr", "Descr")
                    .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
                End With

                'add parameters
                .Parameters.Add(New SqlObjects.ParameterItem("App_Code", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                .Parameters.Add(New SqlObjects.ParameterItem("App_Code", "Subsystem", "Subsystem", "MRM", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                .Parameters.Add(New SqlObjects.ParameterItem("App_Code", "Type", "Type", "CALL_TOPIC", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
            End With
            ' The loop below picks out the result table by this request's name, compared in lower
            ' case.
            oRequestCollection.Add(New SqlObjects.QueryRequest(oSelectRequest, Nothing))

            'execute request against database
            oResultCollection = App.Execute(oRequestCollection)

            ' initialize codelist
            oCodeList = New CodeList

            For Each oResult As SqlObjects.QueryResult In oResultCollection

                ' Failed results and results without a DataSet are skipped without error, so a
                ' failed query still caches an empty list.
                If oResult.Success AndAlso Not oResult.DataSet Is Nothing Then
                    For Each ResultTable As DataTable In oResult.DataSet.Tables
                        If ResultTable.TableName.ToString.ToLower = "calltopiccode" Then
                            For Each ResultRow As DataRow In oResult.DataSet.Tables("calltopiccode").Rows
                                ' Rows with a null Code are dropped, and a null AccessPoint_Code
                                ' means no restriction. A row whose access point the persona lacks
                                ' is left out of the list entirely, rather than kept and marked.
                                If Not ResultRow.IsNull("Code") Then
                                    If ResultRow.IsNull("AccessPoint_Code") OrElse [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(ResultRow("AccessPoint_Code"), String)) Then
                                        oCodeList.Add(ResultRow("Code"), ResultRow("Descr"))
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If

            Next

            ' cache codelist
            App.CodeCache.Store(HashKey, oCodeList)

        Finally
            ' This block runs even when the fill throws. There is no Catch, so the exception still
            ' reaches the caller and nothing is stored in the cache for that attempt.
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
        End Try
    End Sub
#End Region

End Class
End Namespace
