' Builds a fixed list of order lines for one org, org unit and order number, filled once during
' construction. The constructor passes its arguments to FillOrderLineList, which either adds one
' placeholder entry or queries order_detail and adds one entry per returned row. GetDataTableQuery
' sends the query text through the application data layer and unpacks the result into a DataSet.
' List returns that same list instance, and nothing refills it afterwards.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AccountingInfo
    ''' <summary>
    ''' Read-Only (static) list of orderline filtered by org,orgunit,ordernumber
    ''' </summary>
    <Serializable()>
    <ComponentModel.ListBindable(True)> <ComponentModel.Bindable(True)>
    <ComponentModel.ToolboxItem(False)> Public Class OrderLineList
        Implements IOrderLineList

#Region "IOrderLineList"

        ''' <summary>
        ''' Created empty by the field initialiser before the constructor runs, so List returns an
        ''' empty list rather than Nothing when no lines are found.
        ''' </summary>
        Private _OrderLineList As ICodeList = New CodeList()

        Public Sub New(OrgId As String, OrgUnitId As String, OrderNumber As String)
            FillOrderLineList(OrgId, OrgUnitId, OrderNumber)
        End Sub

        ReadOnly Property List As ICodeList Implements IOrderLineList.List
            Get
                Return _OrderLineList
            End Get
        End Property

#End Region

#Region " Public Functions "

        Private Sub FillOrderLineList(OrgId As String, OrgUnitId As String, OrderNumber As String)
            Dim sql As New StringBuilder
            Dim dataset As DataSet
            Dim dr As DataRow

            ' A null or empty order number skips both branches, leaving the list empty with no
            ' database call.
            If Not String.IsNullOrEmpty(OrderNumber) Then

                'If this is an unapplied receipt, then add an orderline of 0
                If OrderNumber.StartsWith("0") Then
                    ' An order number with a leading zero, such as "0123", gets only this one
                    ' entry keyed "0" and never reaches the query.
                    _OrderLineList.Add("0", "Unapplied Receipt")
                Else

                    sql.AppendLine(" select order_line_no, " &
                                   "description " &
                                   "from order_detail " &
                                   "(nolock) " &
                                   "where order_no = ")
                    sql.Append(Functions.QuoteString(OrderNumber))
                    sql.AppendLine(" and org_id = ")
                    sql.Append(Functions.QuoteString(OrgId))
                    sql.AppendLine(" and org_unit_id = ")
                    sql.Append(Functions.QuoteString(OrgUnitId))
                    sql.AppendLine(" order by order_line_no ")

                    dataset = GetDataTableQuery(sql.ToString)

                    ' A missing result, a result with other than exactly one table, or an empty
                    ' table all leave the list empty without raising an error.
                    If dataset IsNot Nothing AndAlso dataset.Tables.Count = 1 AndAlso dataset.Tables(0).Rows.Count > 0 Then
                        For Each dr In dataset.Tables(0).Rows
                            _OrderLineList.Add(dr("order_line_no").ToString(), dr("order_line_no").ToString() & " - " & dr("description").ToString())
                        Next
                    End If
                End If

            End If

        End Sub

        Private Function GetDataTableQuery(SQL As String) As DataSet
            GetDataTableQuery = Nothing
            Dim simpleRequest As CALNENIX.DataAccess.SimpleRequest = Nothing
            Dim requestSet As CALNENIX.DataAccess.RequestSet = Nothing
            Dim oResultSet As CALNENIX.Interfaces.IResultSet = Nothing

            Try
                simpleRequest = New CALNENIX.DataAccess.SimpleRequest("OrderBalanceWriteoff", SQL, Nothing)

                requestSet = New CALNENIX.DataAccess.RequestSet()
                oResultSet = [Global].App.GetData(simpleRequest)
                ' There is no Catch, so an exception from GetData or Unpack propagates out through
                ' the constructor.
                GetDataTableQuery = oResultSet.Unpack()
            Finally
                If requestSet IsNot Nothing Then
                    requestSet.Clear()
                    requestSet = Nothing
                End If
            End Try
        End Function

#End Region

    End Class   'OrderLineList

End Namespace
