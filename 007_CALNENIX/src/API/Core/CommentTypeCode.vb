' Loads the active customer comment-type codes from App_Code into the shared code cache, keeping
' only the entries the current persona may use. FillList builds one select request and runs it
' through the application's query executor. It then filters the returned rows by access-point
' permission and stores the resulting code list under HashKey. The Finally block empties every
' returned dataset and validation message list, whether the load succeeded or threw.
Imports System.ComponentModel
Namespace API.Core
<Serializable()> _
<TypeConverter(GetType(CodeConverter))> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class CommentTypeCode
    Inherits Code
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' Binds the code to a column of a data row and keeps the owning business object for the base
    ''' class.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject

    End Sub


    Protected Overrides Sub FillList()

        Dim iSelectRequest As SqlObjects.ISelectRequest = Nothing
        Dim oQueryResults As SqlObjects.QueryResultCollection = Nothing
        Dim oQueryReqColl As SqlObjects.QueryRequestCollection = Nothing
        Dim oCodeList As CodeList = Nothing
        Dim iSelectTable As SqlObjects.ISelectTable
        Dim iCode As Integer = 0
        Const C_APP_CODE As String = "App_Code"

        Try
            oQueryReqColl = New SqlObjects.QueryRequestCollection

            ' The request name also names the result table, which is why the loop below looks for
            ' a table called CommentTypeCode.
            iSelectRequest = New SqlObjects.SelectRequest("CommentTypeCode")
            With iSelectRequest
                .Tables.Add(C_APP_CODE, C_APP_CODE)
                iSelectTable = .Tables(C_APP_CODE)
                iSelectTable.ResultColumns.Add("Code", "Code")
                iSelectTable.ResultColumns.Add("Descr", "Descr")
                iSelectTable.ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
                iSelectTable = Nothing

                ' These three inputs restrict App_Code to rows that are active, belong to the CUS
                ' subsystem and have type COMMENT_TYPE.
                .Parameters.Add(New SqlObjects.ParameterItem(C_APP_CODE, "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input))
                .Parameters.Add(New SqlObjects.ParameterItem(C_APP_CODE, "Subsystem", "Subsystem", "CUS", ParameterDirection.Input))
                .Parameters.Add(New SqlObjects.ParameterItem(C_APP_CODE, "Type", "Type", "COMMENT_TYPE", ParameterDirection.Input))

            End With
            oQueryReqColl.Add(New SqlObjects.QueryRequest(iSelectRequest))
            oQueryResults = [Global].App.Execute(oQueryReqColl)
            oCodeList = New CodeList

            For Each qr As SqlObjects.IQueryResult In oQueryResults
                If qr.Success Then
                    If qr.DataSet IsNot Nothing Then
                        For Each dt As DataTable In qr.DataSet.Tables
                            ' The table name is compared in lower case, so any casing of
                            ' CommentTypeCode is accepted.
                            If dt.TableName.ToString.ToLower = "commenttypecode" Then
                                For Each oCodeRow As DataRow In qr.DataSet.Tables("CommentTypeCode").Rows
                                    ' Rows with a null Code are skipped. A null AccessPoint_Code
                                    ' admits the row, and otherwise the persona for the context's
                                    ' organisation and unit must hold that access point. Codes
                                    ' that fail the check are left out of the list entirely.
                                    If Not oCodeRow.IsNull("Code") Then
                                        If oCodeRow.IsNull("AccessPoint_Code") OrElse [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission(oCodeRow("AccessPoint_Code")) Then
                                            oCodeList.Add(oCodeRow("Code"), oCodeRow("Descr"))
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            Next

            ' The list is stored even when it is empty; if the query throws, this line is never
            ' reached and nothing is cached.
            [Global].App.CodeCache.Store(HashKey, oCodeList)

        Finally
            If oQueryResults IsNot Nothing Then
                For Each oQueryResult As SqlObjects.IQueryResult In oQueryResults
                    If oQueryResult.DataSet IsNot Nothing Then
                        oQueryResult.DataSet.Clear()
                    End If
                    If oQueryResult.ValidationMessages IsNot Nothing Then
                        oQueryResult.ValidationMessages.Clear()
                    End If
                Next
            End If
            oQueryResults = Nothing
        End Try

    End Sub


End Class

End Namespace
