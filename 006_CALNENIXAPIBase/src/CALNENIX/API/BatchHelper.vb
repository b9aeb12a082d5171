' Gives a user a direct-posting AR batch to work in and releases it again. AutoOpenBatchForUser
' first looks for an AVAILABLE batch that the user already edits for today; if there is none, it
' creates and saves a new batch. It then flips that batch to EDITING and, only if that update
' succeeds, registers it in Global.FinancialBatches. CloseBatchForUser loads the batch by org,
' unit and id, closes it for editing and clears the org/unit entries in Global.FinancialBatches.
Imports CALNENIX.API.Base
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Generated.Common
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Client.Implementation
Imports CALNENIX.IdentityString
Imports UpdateRequest = CALNENIX.SqlObjects.UpdateRequest

Namespace Global.CALNENIX.API
<Serializable>
Public Class BatchHelper

    ''' <summary>
    ''' The constructor takes the column name before the parameter name, the reverse of this
    ''' method's argument order; every caller here passes the same string for both.
    ''' </summary>
    Private Shared Function GetQueryParameterItem(ByVal TableName As String, ByVal ParameterName As String, ByVal ColumnName As String, ByVal ColumnValue As String) As ParameterItem
        Dim Temp As New ParameterItem(TableName, ColumnName, ParameterName, ColumnValue)
        Return Temp
    End Function

    ''' <summary>
    ''' Matches org, unit, DIRECT_POSTING type, AVAILABLE status, the user as editing operator and
    ''' today's server date, so a batch from an earlier day is never reused. Returns the first row's
    ''' Batch, or an empty string when the query fails or finds no rows.
    ''' </summary>
    Private Shared Function GetOpenBatchForUser(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal UserId As String) As String
        Dim TableName As String = "FAR_BATCH"
        Dim Batch As String = String.Empty
        Dim Request As SqlObjects.SelectRequest = New SqlObjects.SelectRequest(TableName)
        Request.Tables.Add(TableName)
        Request.Tables(0).ResultColumns.Add("Batch")
        Request.QueryParameters.Add(GetQueryParameterItem(TableName, "ORG_ID", "ORG_ID", OrgId))
        Request.QueryParameters.Add(GetQueryParameterItem(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId))
        Request.QueryParameters.Add(GetQueryParameterItem(TableName, "BATCH_TYPE_CODE", "BATCH_TYPE_CODE", "DIRECT_POSTING"))
        Request.QueryParameters.Add(GetQueryParameterItem(TableName, "BATCH_STATUS_CODE", "BATCH_STATUS_CODE", "AVAILABLE"))
        Request.QueryParameters.Add(GetQueryParameterItem(TableName, "EDITING_OPERATOR", "EDITING_OPERATOR", UserId))
        Request.QueryParameters.Add(GetQueryParameterItem(TableName, "BATCH_DATE", "BATCH_DATE", App.ServerDateTime.Date))
        Dim Result As IQueryResult = App.Execute(Request)
        If Result.Success AndAlso Result.DataSet IsNot Nothing AndAlso Result.DataSet.Tables IsNot Nothing AndAlso Result.DataSet.Tables(0).Rows.Count > 0 Then
            Batch = Result.DataSet.Tables(0).Rows(0)("Batch")
        End If
        Return Batch
    End Function

    ''' <summary>
    ''' Success means exactly one row changed to EDITING; zero rows (no such batch) or several rows
    ''' both give False.
    ''' </summary>
    Private Shared Function MarkBatchAsEditing(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal Batch As String) As Boolean
        Dim Request As IUpdateRequest = New UpdateRequest("FAR_BATCH")
        Request.UpdateParameters.Add("FAR_BATCH", "BATCH_STATUS_CODE", "P_BATCH_STATUS_CODE", "EDITING")
        Request.Parameters.Add("FAR_BATCH", "BATCH", "pBATCH", Batch)
        Request.Parameters.Add("FAR_BATCH", "ORG_ID", "pORG_ID", OrgId)
        Request.Parameters.Add("FAR_BATCH", "ORG_UNIT_ID", "pORG_UNIT_ID", OrgUnitId)
        Dim Result As IQueryResult = App.Execute(Request)
        If Result.Success = False OrElse Result.RowsAffected <> 1 Then
            Return False
        End If

        Return True
    End Function

    Public Shared Function AutoOpenBatchForUser(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal UserId As String) As Boolean
        Dim Batch As String = GetOpenBatchForUser(OrgId, OrgUnitId, UserId)
        ' An empty result from the lookup is the signal to create a new batch.
        If String.IsNullOrEmpty(Batch) Then
            'No open batch for current user found.
            Dim Batches As AccountingInfo.IARBatches = GetCollection(OrgId, OrgUnitId, Enumerations.NamespaceEnum.AccountingInfo, "ARBatches")
            Dim Temp As AccountingInfo.IARBatch = Batches.AddNew()
            With Temp
                ' The new batch gets the DIRECT_POSTING type so it matches what
                ' GetOpenBatchForUser looks for.
                .BatchTypeCode = .BatchTypeCode.List("DIRECT_POSTING").ToCodeObject
                .Comments = "Automatically created for User " & UserId
            End With
            Batches.Save()
            ' Any validation issue or an empty collection after saving ends the call with False,
            ' before anything is marked or registered; otherwise the first item's Batch is used as
            ' the key.
            If Batches.ValidationIssues.Count > 0 OrElse Batches.Count = 0 Then
                Return False
            Else
                Batch = Batches(0).Batch
            End If

        End If
        ' The batch is registered with today's date only after the status update touched exactly
        ' one row; otherwise the call returns False.
        If MarkBatchAsEditing(OrgId, OrgUnitId, Batch) Then
            [Global].FinancialBatches.Add(OrgId, OrgUnitId, Batch, "DIRECT_POSTING", App.ServerDateTime.Date)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns True whether or not a matching batch was found; when none matches, nothing is closed
    ''' or cleared.
    ''' </summary>
    Public Shared Function CloseBatchForUser(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal Batchid As String, ByVal UserId As String) As Boolean
        Dim Batches As AccountingInfo.IARBatches = GetCollection(OrgId, OrgUnitId, Enumerations.NamespaceEnum.AccountingInfo, "ARBatches")
        Batches.Filter.Add("OrganizationId", OrgId)
        Batches.Filter.Add("OrganizationUnitId", OrgUnitId)
        Batches.Filter.Add("Batch", Batchid)
        Batches.Fill()
        If Batches.Count > 0 Then
            Batches.Item(0).CloseBatchForEdit()
            [Global].FinancialBatches.Clear(OrgId, OrgUnitId)
        End If
        Return True
    End Function


End Class
End Namespace
