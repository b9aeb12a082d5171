' Holds a bindable list of unapplied receipts for one organization and unit, loaded from a
' database view by customer role and date range. Fill passes its arguments to FillInformation,
' which builds a select string, runs it through ReturnDataTableQuery, resets the list and turns
' each returned row into a receipt made by CreateNew and appended with Add. The org and unit given
' to the constructor form the BusinessContext that the query filters on and that supplies the
' default date window. Receipts made or added through this class point back to the list through
' their Container property.
Imports CALNENIX.Common

Namespace AccountingInfo
	<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ToolboxItem(False), System.ComponentModel.ListBindable(True)>
	Public Class UnappliedReceiptList
		Inherits System.ComponentModel.BindingList(Of CALNENIX.API.Core.IUnappliedReceipt)
		Implements CALNENIX.API.Core.IUnappliedReceiptList

		Private _TotalBilledAmount As Decimal
		Private _TotalPaidAmount As Decimal
		Private _TotalAdjustment As Decimal
		Private _TotalRefundAmount As Decimal
		Private _TotalScheduledAmount As Decimal
		Private _TotalBalanceAmount As Decimal
		Private _TotalUnappliedAmount As Decimal
		Private _TotalNetBalanceAmount As Decimal
		''' <summary>
		''' Set once by the constructor; supplies the org and unit for the query filters and for the
		''' cached unit settings lookup.
		''' </summary>
		Private _BusinessContext As Core.BusinessContext

		''' <summary>
		''' Exposes the protected OnListChanged of BindingList, so holders of the interface can
		''' notify bound controls with arguments they build themselves.
		''' </summary>
		Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs) Implements Core.IUnappliedReceiptList.RaiseListChangedEvenet
			MyBase.OnListChanged(e)
		End Sub

		Public Sub Dispose() Implements Core.IUnappliedReceiptList.Dispose
			' An unapplied receipt holds no resources of its own, so the list is only reset.
			Reset()
		End Sub

		Public Default ReadOnly Property Item(ByVal Index As Integer) As Core.IUnappliedReceipt Implements Core.IUnappliedReceiptList.Item
			Get
				' An index outside 0 to Count - 1 throws CalnenixException.
				If Index >= 0 AndAlso Index < Count Then
					Return MyBase.Items(Index)
				Else
					Throw New CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.")
				End If
			End Get
		End Property

		Public Sub Reset() Implements Core.IUnappliedReceiptList.Reset
			' Clear removes every item, and BindingList reports it as a single Reset ListChanged
			' event rather than one event per item.
			Clear()
		End Sub

		''' <summary>
		''' The new receipt already points at this list but is not yet in it; it appears only after
		''' it is passed to Add.
		''' </summary>
		Public Function CreateNew() As Core.IUnappliedReceipt Implements Core.IUnappliedReceiptList.CreateNew
			Dim Result As New UnappliedReceipt

			Result.Container = Me

			Return Result
		End Function

		''' <summary>
		''' Returns the new item's index, which is Count - 1 because MyBase.Add appends at the end.
		''' Container is set before appending, so ListChanged handlers see the item already linked;
		''' a null Item throws before anything is added.
		''' </summary>
		Public Function Add(ByVal Item As Core.IUnappliedReceipt) As Integer Implements Core.IUnappliedReceiptList.Add
			Item.Container = Me

			MyBase.Add(Item)

			Return Count - 1
		End Function

		''' <summary>
		''' Replaces the list contents; see FillInformation for how each argument narrows the query.
		''' </summary>
		Public Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String) Implements Core.IUnappliedReceiptList.Fill
			FillInformation(MasterCustomerId, SubCustomerId, FillBy, FromDate, ToDate, Subsystem, OrderNo)
		End Sub

		''' <summary>
		''' FillBy picks which customer columns must match: BILL, SHIP or PAYOR test one id pair,
		''' the hyphenated forms OR two pairs, and ANY ORs all three. Any other value adds no
		''' customer condition, so only the org, unit, date and order filters apply.
		''' </summary>
		Private Sub FillInformation(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String)
			Dim ds As System.Data.DataSet = Nothing
			Dim sr As DataAccess.SimpleRequest = Nothing, PeriodCount As Integer
			Dim pSelect = New System.Text.StringBuilder
			Dim CurUnappliedReceipt As UnappliedReceipt

			With pSelect
				.Length = 0
				.Append(" select * from FAR_UNAPPLIED_RECEIPT_VW  ")
				' The always-true clause lets every later condition start with And, whichever of
				' them are added.
				.Append(" Where  1=1 ")
				If FillBy = "BILL" Then
					.Append(" And BILL_MASTER_CUSTOMER_ID = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And bill_sub_customer_id = " & SubCustomerId.ToString)
				ElseIf FillBy = "SHIP" Then
					.Append(" And SHIP_MASTER_CUSTOMER_ID = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And ship_sub_customer_id = " & SubCustomerId.ToString)
				ElseIf FillBy = "PAYOR" Then
					.Append(" And receipt_master_customer_id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And receipt_sub_customer_id = " & SubCustomerId.ToString)
				ElseIf FillBy = "BILL-SHIP" Then
					.Append(" And (( SHIP_MASTER_CUSTOMER_ID = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And ship_sub_customer_id = " & SubCustomerId.ToString & ")")
					.Append(" OR (BILL_MASTER_CUSTOMER_ID = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And bill_sub_customer_id = " & SubCustomerId.ToString & "))")
				ElseIf FillBy = "PAYOR-SHIP" Then
					.Append(" And (( Ship_Master_Customer_Id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And Ship_Sub_Customer_Id = " & SubCustomerId.ToString & ")")
					.Append(" OR (receipt_master_customer_id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And receipt_sub_customer_id = " & SubCustomerId.ToString & "))")
				ElseIf FillBy = "PAYOR-BILL" Then
					.Append(" And (( receipt_master_customer_id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And receipt_sub_customer_id = " & SubCustomerId.ToString & ")")
					.Append(" OR (Bill_Master_Customer_Id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And Bill_Sub_Customer_Id = " & SubCustomerId.ToString & "))")
				ElseIf FillBy = "ANY" Then
					.Append(" And (( receipt_master_customer_id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And receipt_sub_customer_id = " & SubCustomerId.ToString & ")")
					.Append(" OR (Ship_Master_Customer_Id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And Ship_Sub_Customer_Id = " & SubCustomerId.ToString & ")")
					.Append(" OR (Bill_Master_Customer_Id = " & Functions.QuoteString(MasterCustomerId))
					.Append(" And Bill_Sub_Customer_Id = " & SubCustomerId.ToString & "))")
				End If

				' Org and unit always restrict the rows, whatever FillBy is.
				.Append(" And org_id = " & Functions.QuoteString(Me.BusinessContext.OrgId))
				.Append(" And org_unit_id = " & Functions.QuoteString(Me.BusinessContext.OrgUnitId))

				' An empty FromDate defaults to today's server date, moved back by the unit's
				' DefaultFinancialAnalysis months when that is positive; a value of 3 moves the
				' start back three calendar months on the same day of the month. A zero or
				' negative value leaves the window starting today.
				If FromDate = "" Then
					FromDate = App.ServerDateTime.Date.ToShortDateString

					PeriodCount = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).DefaultFinancialAnalysis
					If PeriodCount > 0 Then
						FromDate = CDate(FromDate).AddMonths(0 - PeriodCount).ToShortDateString
					End If
				End If
				' FromDate is never empty by this point, so a lower bound is always applied, while
				' the upper bound is added only when ToDate is given.
				.Append(" And txn_date >= " & Functions.QuoteString(Functions.InvariantDateFormat(FromDate)))
				If ToDate <> "" Then
					.Append(" And txn_date <= " & Functions.QuoteString(Functions.InvariantDateFormat(ToDate)))
				End If

				If OrderNo <> "" Then
					.Append(" And order_no = " & Functions.QuoteString(OrderNo))
				End If
			End With

			' Every filter value is already embedded in the select text passed here.
			sr = New DataAccess.SimpleRequest("OrderTransactions", pSelect.ToString, Nothing)

			ds = ReturnDataTableQuery(sr)
			' The list is always cleared; rows are loaded only when at least one row comes back and
			' its first column is above zero.
			Reset()
			If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0).Item(0) > 0 Then

				For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
					CurUnappliedReceipt = CreateNew()

					With ds.Tables(0).Rows(i)
						CurUnappliedReceipt.OrderNumber = CStr(.Item("order_no"))
						CurUnappliedReceipt.ReceiptNumber = CStr(.Item("receipt_no"))
						CurUnappliedReceipt.TransactionDate = CDate(.Item("txn_date"))
						CurUnappliedReceipt.ReceiptStatusCodeString = CStr(.Item("Receipt_Status_code"))
						' Label and available-for-transfer may come back as DBNull. Checking the
						' string length maps them to an empty string and zero, while the other
						' columns are converted directly, so a null in any of them makes the
						' conversion throw.
						If .Item("Receipt_Label_Name").ToString.Length = 0 Then
							CurUnappliedReceipt.ReceiptLabelName = ""
						Else
							CurUnappliedReceipt.ReceiptLabelName = CStr(.Item("Receipt_Label_Name"))
						End If

						If .Item("Available_For_Transfer").ToString.Length = 0 Then
							CurUnappliedReceipt.AvailableForTransfer = 0D
						Else
							CurUnappliedReceipt.AvailableForTransfer = CDec(.Item("Available_For_Transfer"))
						End If

						CurUnappliedReceipt.CurrencyCodeString = CStr(.Item("actual_currency_code"))
						CurUnappliedReceipt.BaseAmount = CDec(.Item("base_amount"))
						CurUnappliedReceipt.ActualAmount = CDec((.Item("actual_amount")))
						' Only a value equal to Y sets the flag; any other value gives False.
						CurUnappliedReceipt.CreditCardFlag = (.Item("Credit_Card_flag") = "Y")

					End With

					' Me.Add sets Container again, after CreateNew already set it, and appends,
					' raising one ListChanged per row.
					Me.Add(CurUnappliedReceipt)
				Next
			End If
		End Sub

		''' <summary>
		''' Sends the request through App.GetData and unpacks the result set into a DataSet. Any
		''' exception goes back to the caller, and the Finally block clears the local RequestSet
		''' whether or not the call succeeds.
		''' </summary>
		Private Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SimpleRequest) As Data.DataSet
			Dim rs As DataAccess.RequestSet = Nothing
			Dim rss As Interfaces.IResultSet = Nothing

			Dim DataSet1 As DataSet = Nothing

			ReturnDataTableQuery = Nothing
			Try
				rs = New DataAccess.RequestSet

				rss = App.GetData(pSelectRequest)
				DataSet1 = rss.Unpack()
			Catch ex As Exception
				Throw ex
			Finally
				If Not rs Is Nothing Then
					rs.Clear()
					rs = Nothing
				End If
			End Try

			Return DataSet1
		End Function

		''' <summary>
		''' The only constructor; the org and unit given here fix the BusinessContext for the list's
		''' lifetime, since no member replaces it.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			Me._BusinessContext = New Core.BusinessContext(OrgId, OrgUnitId)
		End Sub

		Public ReadOnly Property BusinessContext() As Core.BusinessContext Implements Core.IUnappliedReceiptList.BusinessContext
			Get
				Return Me._BusinessContext
			End Get
		End Property

	End Class

End Namespace
