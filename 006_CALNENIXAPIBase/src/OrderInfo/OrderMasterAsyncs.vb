' Turns staged asynchronous donation and pledge orders into production orders, receipts and
' solicitor links, and queues the batch job that drives that work. ProcessToProduction(Batch) only
' checks the batch and submits a job for application FND640. ProcessToProduction(OrderAsyncId,
' TRSId) does the per-order work: it loads the staged master, builds one order with a line per
' pending detail, attaches receipt commands to it, and saves the orders together with any new
' solicitor links. Details that pay an existing pledge never become order lines; they go either to
' a stored procedure or to an unapplied receipt that is saved at once. Status, failure reason and
' order number are written back to each staged detail. The fields _TrsId and _UAR_Order_Number
' pass values between methods within one call.
Imports System.Text

Namespace OrderInfo
	<Serializable()> _
	Public Class OrderMasterAsyncs
		Inherits CALNENIX.API.Generated.OrderInfo.OrderMasterAsyncs

		''' <summary>
		''' Credit card interface used only by AddReceiptRelatedInfoFromAsync, to look up the stored
		''' authorization answer for a staged master's CCTransactionId.
		''' </summary>
		Private _CreditCardInterface As Core.ICCProcessingInterface = New CALNENIX.API.Core.CCProcessingInterface
		''' <summary>
		''' Order number of the most recent unapplied receipt transaction.
		''' CreateUnappliedReceiptTransaction writes it, and CreateOrderMasterAndDetails reads it
		''' right after CreateUnappliedReceipt returns, so the detail records the receipt that
		''' settled it.
		''' </summary>
		Private _UAR_Order_Number As String
		''' <summary>
		''' Job id passed to ProcessToProduction(OrderAsyncId, TRSId). It is stamped on each detail
		''' examined and sent to the pledge-payment procedure, so it must be set before
		''' CreateOrderMasterAndDetails runs.
		''' </summary>
		Private _TrsId As Long = 0
		Private _FirstCallToOpenBatch As Boolean = True

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			'This calls the base class to create the existing object.
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

#Region " Process to Production "

		''' <summary>
		''' Validates a batch and queues its processing instead of performing it. The checks run in
		''' this order: already finalized, any AR batch open, empty name, concurrency, then job
		''' submission. The returned string is an error message, or on success the new job's id as
		''' text, which is empty if no job object came back.
		''' </summary>
		Public Overrides Function ProcessToProduction(Batch As String) As String

			Dim oJobSetupList As API.ReportingInfo.IReportingUserSetupList = Nothing
			Dim strErrorMessage As String = ""
			Dim oARBatches As API.AccountingInfo.IARBatches = Nothing
			Dim blnIsJobAlreadyRunning As Boolean = False
			Dim oSQLPara As API.ReportingInfo.IReportingUserParameter


			' Runs before the empty-name check. An empty Batch that matches no unprocessed rows
			' therefore gets the already-finalized message, not the selection message.
			If BatchAlreadyProcessed(Batch) Then
				strErrorMessage = "All receipts in this batch has already been finalized. Please choose another batch."
				Return strErrorMessage
			End If

			oARBatches = MyBase.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARBatches")
			' Any open AR batch blocks finalization, not only the one named in Batch.
			If Not oARBatches.CurrentOpenBatch() Is Nothing Then
				strErrorMessage = "Batch is currently open. Close the batch before finalizing receipts and donations."
				Return strErrorMessage
			End If

			If Batch.Length = 0 Then
				strErrorMessage = "Batch has to be selected in order to finalize receipts."
				Return strErrorMessage
			End If

			' Despite its name, blnIsJobAlreadyRunning ends up True when submission may go ahead:
			' either the application allows concurrent runs, or no recent FND640 job exists.
			' Example: with concurrency off and a NEW job scheduled 3 hours ago,
			' IsJobAlreadyRunning returns True, the flag becomes False, and the concurrency
			' message is returned.
			blnIsJobAlreadyRunning = IsConcurrentRunningAllowed("FND640")
			If Not blnIsJobAlreadyRunning Then
				blnIsJobAlreadyRunning = Not IsJobAlreadyRunning("FND640")
			End If

			If blnIsJobAlreadyRunning Then
				' Only the first FND640 setup flagged DEFAULTFLAG Y is used. Its BATCH and FILTER
				' parameters are overwritten in memory before the job is created from it, so the
				' job runs for this batch with the always-true filter 1=1.
				oJobSetupList = MyBase.GetCollection(Enumerations.NamespaceEnum.ReportingInfo, "ReportingUserSetupList")
				With oJobSetupList
					.Filter.Add("APPLICATION", "FND640")
					.Filter.Add("DEFAULTFLAG", "Y")
					.Fill()
				End With
				If Not oJobSetupList Is Nothing AndAlso oJobSetupList.Count > 0 Then
					'change the parameters per posting type before submitting the job - batch here
					For Each oSQLPara In oJobSetupList(0).Parameters
						Select Case oSQLPara.ParameterName
							Case "BATCH"
								oSQLPara.DefaultValue = Batch
							Case "FILTER"
								oSQLPara.DefaultValue = "1=1"
						End Select
					Next
					strErrorMessage = SubmitBatchJob(oJobSetupList(0))
				Else
					strErrorMessage = "At least one Default job set up has to be present in order for this process to execute. Please set up a default job schedule."
				End If
			Else
				strErrorMessage = "Concurrent run of Job is not allowed"
			End If

			Return strErrorMessage

		End Function

		''' <summary>
		''' True when ORD_MASTER_ASYNC_DETAILS_VW holds no row for this batch with
		''' PROCESSED_TO_PRODUCTION_FLAG 'N', meaning nothing is left to finalize. A batch with no
		''' rows at all also counts as processed. If the query returns no table, the result is
		''' False.
		''' </summary>
		Private Function BatchAlreadyProcessed(Batch As String) As Boolean

			Dim ds As DataSet = Nothing
			Dim result As CALNENIX.Interfaces.IResultSet
			Dim sbSql As New StringBuilder()
			Dim oSimpleRequest As DataAccess.SimpleRequest = Nothing

			With sbSql
				.Append(" Select top 1 batch from ORD_MASTER_ASYNC_DETAILS_VW where Batch = ")
				.Append(CALNENIX.Common.Functions.QuoteString(Batch))
				.Append(" and PROCESSED_TO_PRODUCTION_FLAG='N'")
			End With

			oSimpleRequest = New DataAccess.SimpleRequest("ProcessedCount", sbSql.ToString, Nothing)
			result = Global.App.GetData(oSimpleRequest)
			ds = result.Unpack()
			If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count() = 0 Then
				Return (True)
			End If

			Return False

		End Function

		''' <summary>
		''' Does the per-order work that the queued job asks for. The staged master is first looked
		''' up in this collection, and the collection is filtered and filled only on a miss. Orders
		''' are built in a fresh OrderMasters collection and solicitor links in a shared
		''' FundRaisingCustomerSolicitorTeams collection, and both are saved together at the end.
		''' ProcessAsyncMaster's own result is not checked; the return value comes only from
		''' SaveProcessedOrders.
		''' </summary>
		Public Overrides Function ProcessToProduction(ByVal OrderAsyncId As Long, ByVal TRSId As Long) As Boolean

            ' Must be set before ProcessAsyncMaster, which reads _TrsId when stamping details.
            _TrsId = TRSId
			Dim oFundRaisingCustomerSolicitorTeams As API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams

			Dim oOrderMasters As API.OrderInfo.IOrderMasters
			Dim oOrderMasterAsync As API.OrderInfo.IOrderMasterAsync

			oFundRaisingCustomerSolicitorTeams = MyBase.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingCustomerSolicitorTeams")

			'create a blank set of order master records that will have their detail objects filled in as we go along
			oOrderMasters = MyBase.GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderMasters")
			oOrderMasterAsync = MyBase.FindObject("OrderMasterAsyncId", OrderAsyncId)
			If oOrderMasterAsync Is Nothing Then
				MyBase.Filter.Add("OrderMasterAsyncId", OrderAsyncId)
				MyBase.Fill(False, True, True)
				oOrderMasterAsync = MyBase.FindObject("OrderMasterAsyncId", OrderAsyncId)
			End If

			ProcessAsyncMaster(oOrderMasterAsync, oOrderMasters, oFundRaisingCustomerSolicitorTeams)

			If Not SaveProcessedOrders(oOrderMasters, oFundRaisingCustomerSolicitorTeams) Then
				Return False
			End If

			Return True

		End Function

		''' <summary>
		''' Makes Batch the one AR batch open for editing and returns an empty string on success, or
		''' an error message. The order matters: the target batch is fetched and checked as
		''' AVAILABLE first, any other open batch is then closed through the target batch object,
		''' and only then is the target opened. If Batch is already the open one, nothing is closed
		''' and OpenBatchForEdit is still called.
		''' </summary>
		Public Overrides Function OpenBatchForProcess(ByVal Batch As String) As String

			Dim strErrors As String = String.Empty
			Dim oARBatch As API.AccountingInfo.IARBatch = GetBatchToOpen(Batch)
			Dim blnOpenResult As Boolean
			Dim oARBatches As API.AccountingInfo.IARBatches

			' GetBatchToOpen returns Nothing both when the batch is not found exactly once and
			' when its status is not AVAILABLE, so this one message covers all of those cases.
			If oARBatch Is Nothing Then
				strErrors = "Batch " & Batch & " is being edited by another application or the batch does not exists or there is no authorization to open this batch."
			End If

			If strErrors.Length = 0 Then
				oARBatches = MyBase.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARBatches")

				If Not oARBatches.CurrentOpenBatch() Is Nothing AndAlso _
					oARBatches.CurrentOpenBatch().Batch <> Batch Then

					'CLOSE ALL OTHER OPEN BATCH THAT IS OPEN FOR EDIT 
					blnOpenResult = oARBatch.CloseASpecificBatch(oARBatches.CurrentOpenBatch().Batch)

					If Not blnOpenResult Then
						' Reports the first validation issue that the failed close left on the
						' target batch. The later open step is skipped because strErrors is now
						' non-empty.
						strErrors = oARBatch.ValidationIssues(0).Message
					End If
				End If
			End If

			If strErrors.Length = 0 Then

				blnOpenResult = oARBatch.OpenBatchForEdit()

				If Not blnOpenResult Then
					' When opening fails, the availability issue is asserted against the batch
					' before its first issue's message is read as the error.
					AccountingInfo.BatchCanBeEditedOnlyIfAvailableIssue.Assert(True, oARBatch)
					strErrors = oARBatch.ValidationIssues(0).Message
				End If

			End If
			Return strErrors

        End Function

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Creates one job from the setup with status NEW, using the setup's description, priority
        ''' and queue, and the server time as its time. It saves the setup's job list and returns
        ''' the new job's id as text, or an empty string if CreateJob returned nothing.
        ''' </summary>
        Private Function SubmitBatchJob(ByVal oUserSetup As API.ReportingInfo.IReportingUserSetup) As String
            Dim oJob As API.ReportingInfo.IReportingJob = Nothing

            With oUserSetup
                oJob = .Jobs.CreateJob(.Application, _
                .SetupCode, _
               "NEW", _
                .Description, _
                .JobPriority, _
                .JobQueue.Code, _
                "", _
                Global.App.ServerDateTime, _
                0, _
                Nothing)

                .Jobs.Save()

                If Not oJob Is Nothing Then
                    Return oJob.ReportingJobId.ToString()
                Else
                    Return ""
                End If
            End With

        End Function

        ''' <summary>
        ''' Returns AllowConcurrentRunsFlag of the first ReportingApplications row for Application.
        ''' When no row exists, concurrency counts as not allowed. The Using block disposes the
        ''' collection.
        ''' </summary>
        Private Function IsConcurrentRunningAllowed(ByVal Application As String) As Boolean
            Using oApplications As API.ReportingInfo.IReportingApplications = MyBase.GetCollection(Enumerations.NamespaceEnum.ReportingInfo, "ReportingApplications")
                With oApplications
                    .Filter.Add("APPLICATION", Application)
                    .Fill()
                End With
                If Not oApplications Is Nothing AndAlso oApplications.Count > 0 Then
                    Return (oApplications(0).AllowConcurrentRunsFlag)
                End If
                Return (False)
            End Using

        End Function

        ''' <summary>
        ''' True when any job of Application with status SUBMITTED, RUNNING, STARTED or NEW has a
        ''' desired start time less than 24 hours before or after the server time. Jobs in those
        ''' statuses that are older or further in the future do not count.
        ''' </summary>
        Private Function IsJobAlreadyRunning(ByVal Application As String) As Boolean

            Dim bJobAlreadyRunning As Boolean
            Using oReportingJobs As API.ReportingInfo.IReportingJobs = MyBase.GetCollection(Enumerations.NamespaceEnum.ReportingInfo, "ReportingJobs")
                bJobAlreadyRunning = False
                With oReportingJobs
                    .Filter.Add("APPLICATION", Application)
                    .Filter.Add("StatusCode", Enumerations.QueryOperatorEnum.In, "'SUBMITTED','RUNNING','STARTED','NEW'")
                    .Fill()
                    .Sort("DesiredStartTime", ComponentModel.ListSortDirection.Ascending)
                End With
                If Not oReportingJobs Is Nothing AndAlso oReportingJobs.Count > 0 Then
                    For i As Integer = 0 To oReportingJobs.Count - 1
                        ' The two DateDiff calls bound the gap in minutes from both sides.
                        ' Example: a start 10 hours ago gives -600 and 600, both under 1440, so it
                        ' counts. A start 30 hours ago gives 1800 in the second test, so it does
                        ' not.
                        If (DateDiff(DateInterval.Minute, Convert.ToDateTime(Global.App.ServerDateTime), oReportingJobs(i).DesiredStartTime) < 1440) _
                            And (DateDiff(DateInterval.Minute, oReportingJobs(i).DesiredStartTime, Convert.ToDateTime(Global.App.ServerDateTime)) < 1440) Then
                            'At least one job last submitted for the same application in the last 24 hrs is present. Cannot submit another job unless it is explicitly allowed.
                            bJobAlreadyRunning = True
                            Exit For
                        End If
                    Next
                End If
                Return (bJobAlreadyRunning)
            End Using

        End Function

        ''' <summary>
        ''' Turns one staged master into at most one order. When that order has no validation
        ''' issues, the receipt commands and the staged master's own commands are attached to it as
        ''' AdditionalRequests. Receipt building must follow order building: the receipt amount is
        ''' summed from details whose processed flag changed in this run, and transactions are
        ''' matched to order lines by the numbers written back to the details. Returns whether an
        ''' order was built.
        ''' </summary>
        Private Function ProcessAsyncMaster(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync, OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, FundRaisingCustomerSolicitorTeams As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams) As Boolean
            Dim oOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster = Nothing

            'do not create a New Order when there are no detail lines 
            If AsyncMaster.Details.Count > 0 Then
                oOrderMaster = CreateOrderMasterAndDetails(AsyncMaster, OrderMasters, FundRaisingCustomerSolicitorTeams)

				If Not oOrderMaster Is Nothing AndAlso oOrderMaster.ValidationIssues.Count() = 0 Then
					oOrderMaster.AdditionalRequests = GetReceiptRequests(AsyncMaster, oOrderMaster)
					' Taken only after GetReceiptRequests, so the ReceiptNumber copied onto the
					' staged master is already set when its commands are built.
					oOrderMaster.AdditionalRequests.Add(DirectCast(AsyncMaster, Core.IBusinessObject).GetCommands())
				End If
			End If

            Return (Not oOrderMaster Is Nothing)
        End Function

        ''' <summary>
        ''' Validates all built orders. Only when no issues are found does it save new solicitor
        ''' links first and then the orders, returning the order save result. With no orders,
        ''' nothing is saved and the result is True, so a master whose details all failed or went to
        ''' pledge payments still reports success.
        ''' </summary>
        Private Function SaveProcessedOrders(OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, FundRaisingCustomerSolicitorTeams As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams) As Boolean
            'save the order master and detail records that were just created
            If OrderMasters.Count > 0 Then
                OrderMasters.Validate()
                If OrderMasters.ValidationIssues.Count() = 0 Then
                    If FundRaisingCustomerSolicitorTeams.Count > 0 Then
                        FundRaisingCustomerSolicitorTeams.Save()
                    End If
                    Return OrderMasters.Save()
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Fills ARBatches for the current org and org unit, filtered by Batch. Returns the batch
        ''' only when exactly one row matches and its status is AVAILABLE; zero or several matches
        ''' leave the result Nothing.
        ''' </summary>
        Private Function GetBatchToOpen(ByVal Batch As String) As API.AccountingInfo.IARBatch
            Dim oARBatch As API.AccountingInfo.IARBatch = Nothing
            Dim oARBatches As API.AccountingInfo.IARBatches = MyBase.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARBatches")
            oARBatches.Fill(BusinessContext.OrgId, BusinessContext.OrgUnitId, Batch)
            If oARBatches.Count = 1 Then
                oARBatch = oARBatches(0)
                If oARBatch.BatchStatusCodeString <> "AVAILABLE" Then
                    Return Nothing
                End If
            End If
            Return oARBatch
        End Function

        ''' <summary>
        ''' Walks the staged details, builds at most one order for them, and writes each detail's
        ''' outcome back onto it. Only details that are not yet processed and still PENDING are
        ''' touched, so a rerun skips lines already created or failed. Returns Nothing when no line
        ''' reached the order or the order was discarded for validation issues. The early exits
        ''' return whatever order exists at that point.
        ''' </summary>
        Private Function CreateOrderMasterAndDetails(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync, OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, FundRaisingCustomerSolicitorTeams As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams) As CALNENIX.API.OrderInfo.IOrderMaster
            Dim oOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster = Nothing
            Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
            Dim blnErrors As Boolean

            For Each oDetail As API.OrderInfo.IOrderDetailAsync In AsyncMaster.Details
                If Not oDetail.ProcessedToProductionFlag AndAlso oDetail.ProcessingStatusCodeString = "PENDING" Then
                    ' Stamped before the branch, so every detail examined here carries the job id
                    ' whatever its outcome.
                    oDetail.TRSJobId = _TrsId
                    ' Pledge payments never become order lines. If the bill customer has an FND
                    ' pledge schedule, the stored procedure applies the payment. Otherwise an
                    ' unapplied receipt is saved at once, and the detail is marked processed with
                    ' status UNAPPLIED_RECEIPT, the receipt's order number and order line number
                    ' 0. In both cases the method returns immediately, so later details are not
                    ' visited in this call. One call covers all pledge details because
                    ' GetPledgeAmount sums every detail flagged ExistingPledgePaymentFlag.
                    If oDetail.ExistingPledgePaymentFlag Then
                        If IsPledgeValidforCustomer(AsyncMaster) Then
                            CreatePledgePayment(AsyncMaster, oDetail, _TrsId)
                        Else
                            If CreateUnappliedReceipt(AsyncMaster) Then
                                oDetail.ProcessedToProductionFlag = True
                                ' ProcessingStatusCode is read-only on the detail, so it is
                                ' unlocked before each assignment in this file.
                                DirectCast(oDetail, Core.IBusinessObject).ReadOnly("ProcessingStatusCode") = False
                                oDetail.ProcessingStatusCode = AsyncMaster.ProcessingStatusCode.List("UNAPPLIED_RECEIPT").ToCodeObject

                                oDetail.OrderNumber = _UAR_Order_Number
                                oDetail.OrderLineNumber = 0
                                oDetail.OrderFailedReason = String.Empty

                                ' No order is saved on this path, so the staged container is saved
                                ' here to persist the new status and the receipt order number.
                                DirectCast(AsyncMaster, Core.IBusinessObject).Container.Save()

                            End If
                        End If
                        Return oOrderMaster
                    Else
                        ' CCTransactionId goes through CDbl, so it must be numeric text;
                        ' non-numeric text throws. A positive id means the gift was paid by card,
                        ' and the authorization is checked before any order line is built. Zero
                        ' skips the check.
                        If CDbl(AsyncMaster.CCTransactionId) > 0 Then
                            If Not ValidCCAuthRecord(AsyncMaster.CCTransactionId) Then
                                DirectCast(oDetail, Core.IBusinessObject).ReadOnly("ProcessingStatusCode") = False
                                oDetail.ProcessingStatusCode = AsyncMaster.ProcessingStatusCode.List("FAILED").ToCodeObject
                                oDetail.OrderFailedReason = "Either no valid credit card authorization was found Or recipt exists for authorization."
                                ' Saved immediately, because no order save will carry this
                                ' detail's change. Stops the loop and returns the order built so
                                ' far, which is Nothing if this was the first detail.
                                DirectCast(AsyncMaster, Core.IBusinessObject).Container.Save()
                                Return oOrderMaster
                            End If
                        End If

                        'this line flags a condition for createing the order master
                        If oOrderMaster Is Nothing Then
                            ' The order is created lazily, for the ship customer, on the first
                            ' detail that gets this far. All later details of this master reuse
                            ' it.
                            oOrderMaster = OrderMasters.CreateNewOrder(AsyncMaster.ShipMasterCustomerId,
                                                                       AsyncMaster.ShipSubCustomerId,
                                                                       0, Nothing, Nothing, Nothing, 1, Nothing, 0)

                            ' The bill customer comes from CreateNewOrder. It is replaced only
                            ' when the staged master names a bill customer that differs in master
                            ' id or sub id.
                            If AsyncMaster.BillMasterCustomerId.Length > 0 Then
                                If AsyncMaster.BillMasterCustomerId <> oOrderMaster.BillMasterCustomerId OrElse
                                    AsyncMaster.BillSubCustomerId <> oOrderMaster.BillSubCustomerId Then
                                    oOrderMaster.BillMasterCustomerId = AsyncMaster.BillMasterCustomerId
                                    oOrderMaster.BillSubCustomerId = AsyncMaster.BillSubCustomerId
                                End If
                            End If
                            ' Forces the order's currency to the currency of the staged master's
                            ' organization when CreateNewOrder picked a different one.
                            If oOrderMaster.CurrencyCodeString <> CachedApplicationData.ApplicationDataCache.ApplicationOrganization(AsyncMaster.OrganizationId).CurrencyCodeString Then
                                oOrderMaster.CurrencyCode = oOrderMaster.CurrencyCode.List(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(AsyncMaster.OrganizationId).CurrencyCodeString).ToCodeObject
                            End If
                        End If

                        ' A line is added unless the order already has validation issues and an
                        ' earlier line reported errors. blnErrors starts False, so the first line
                        ' is always attempted.
                        If oOrderMaster.ValidationIssues.Count() = 0 OrElse Not blnErrors Then
                            blnErrors = CreateOrderDetail(oOrderMaster, oDetail, AsyncMaster, FundRaisingCustomerSolicitorTeams)
                        End If

                        ' blnErrors reflects issues on the whole order, not only on this line.
                        ' Once the order has an issue, every later detail that reaches here is
                        ' also marked FAILED with the order's first issue message.
                        If blnErrors Then
                            'flag the admissionasyncdetail as failed if an error occurred
                            DirectCast(oDetail, Core.IBusinessObject).ReadOnly("ProcessingStatusCode") = False
                            oDetail.ProcessingStatusCode = AsyncMaster.ProcessingStatusCode.List("FAILED").ToCodeObject
                            oDetail.OrderFailedReason = oOrderMaster.ValidationIssues(0).Message
                        End If
                    End If
                End If
            Next

            ' If the order collected validation issues, the lines already put on it fail with it
            ' (no longer created, with no order number), and the async container is saved so the
            ' FAILED statuses persist. The order is then dropped. A Nothing result keeps
            ' ProcessAsyncMaster from attaching receipt requests.
            If Not oOrderMaster Is Nothing AndAlso oOrderMaster.ValidationIssues.Count > 0 Then
                For Each oDetail As API.OrderInfo.IOrderDetailAsync In AsyncMaster.Details
                    ' Only lines placed on this order match: CreateOrderDetail set both
                    ' ProcessedToProductionFlag and OrderNumber on them. Details processed in
                    ' earlier runs carry other order numbers.
                    If oDetail.ProcessedToProductionFlag AndAlso oDetail.OrderNumber = oOrderMaster.OrderNumber Then
                        oDetail.ProcessedToProductionFlag = False
                        DirectCast(oDetail, Core.IBusinessObject).ReadOnly("ProcessingStatusCode") = False
                        oDetail.ProcessingStatusCode = AsyncMaster.ProcessingStatusCode.List("FAILED").ToCodeObject
                        oDetail.OrderFailedReason = oOrderMaster.ValidationIssues(0).Message
                        oDetail.OrderNumber = String.Empty
                        oDetail.OrderLineNumber = 0
                    End If
                Next
                DirectCast(AsyncMaster, Core.IBusinessObject).Container.Save()
                oOrderMaster = Nothing
            End If

            Return oOrderMaster
        End Function

        ''' <summary>
        ''' Adds one line to OrderMaster from a staged detail and copies the product, codes, fund,
        ''' appeal and campaign. Only if the new line has no validation issues are the price,
        ''' fundraising data and solicitor link set. In that case the staged detail is also marked
        ''' processed with PLEDGE_CREATED or GIFT_CREATED and given its order and line numbers.
        ''' Returns True when the order as a whole has issues. A line with its own issues on a clean
        ''' order returns False and leaves the staged detail's flag, status and numbers unchanged.
        ''' </summary>
        Private Function CreateOrderDetail(OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster, AsyncDetail As CALNENIX.API.OrderInfo.IOrderDetailAsync, AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync, FundRaisingCustomerSolicitorTeams As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams) As Boolean
            Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail

            oOrderDetail = OrderMaster.Details.AddNew()

            With oOrderDetail
                .ProductId = AsyncDetail.ProductId
                ' An empty staged description keeps the line's existing description.
                If AsyncDetail.Description.Length > 0 Then
                    .Description = AsyncDetail.Description
                End If
                .KeyCode = AsyncDetail.KeyCode
                .ListCode = AsyncDetail.ListCode
                .MarketCode = AsyncDetail.MarketCode
                .Fund = AsyncDetail.Fund
                .Appeal = AsyncDetail.Appeal
                .Campaign = AsyncDetail.Campaign

                If oOrderDetail.ValidationIssues.Count = 0 Then
                    ' Pledge products get a total price and possibly a payment schedule; any other
                    ' type gets the staged amount as the unit price.
                    If .ProductTypeCodeString = "PLEDGE" Then
                        AddPledgeSpecificsToDetail(OrderMaster, oOrderDetail, AsyncDetail)
                    Else
                        .DisplayUnitPrice = AsyncDetail.Amount
                    End If

                    ' Fundraising fields are copied only when the line has a fundraising detail
                    ' object. Recurring-gift status, frequency and next date are each set only
                    ' when the staged value is non-empty or later than DateTime.MinValue.
                    If Not .OrderFundRaisingDetail Is Nothing Then
                        .OrderFundRaisingDetail.AnonymousFlag = AsyncDetail.AnonymousFlag
                        If AsyncDetail.ListDonorAs.Length > 0 Then
                            .OrderFundRaisingDetail.ListDonorAs = AsyncDetail.ListDonorAs
                        End If

                        If AsyncDetail.RecurringGiftFlag Then
                            .OrderFundRaisingDetail.RecurringGiftFlag = True
                            If AsyncDetail.RecurringGiftStatusCodeString.Length > 0 Then
                                .OrderFundRaisingDetail.RecurringGiftStatusCode = .OrderFundRaisingDetail.RecurringGiftStatusCode.List(AsyncDetail.RecurringGiftStatusCodeString).ToCodeObject()
                            End If
                            If AsyncDetail.GiftFrequencyCodeString.Length > 0 Then
                                .OrderFundRaisingDetail.GiftFrequencyCode = .OrderFundRaisingDetail.GiftFrequencyCode.List(AsyncDetail.GiftFrequencyCodeString).ToCodeObject()
                            End If
                            If AsyncDetail.NextRecurringGiftDate > DateTime.MinValue Then
                                .OrderFundRaisingDetail.NextRecurringGiftDate = AsyncDetail.NextRecurringGiftDate
                            End If
                        End If
                    End If

                    ' The link is recorded against the staged master's bill customer, not the ship
                    ' customer the order was created for.
                    AddSolicitorLink(FundRaisingCustomerSolicitorTeams, AsyncMaster.BillMasterCustomerId, AsyncMaster.BillSubCustomerId, AsyncDetail.SolicitorMastCust, AsyncDetail.SolicitorSubCust)

                    'flag the orderasyncdetail as success and flag the product onetime setup complete
                    AsyncDetail.ProcessedToProductionFlag = True

                    'Set the processing status code to gift or pledge created
                    DirectCast(AsyncDetail, Core.IBusinessObject).ReadOnly("ProcessingStatusCode") = False

                    If .ProductTypeCodeString = "PLEDGE" Then
                        AsyncDetail.ProcessingStatusCode.Code = "PLEDGE_CREATED"
                    Else
                        AsyncDetail.ProcessingStatusCode.Code = "GIFT_CREATED"
                    End If

                    DirectCast(AsyncDetail, Core.IBusinessObject).ReadOnly("ProcessingStatusCode") = True

                    ' These numbers link the staged detail to its order line.
                    ' CreateFinancialTransactions and the failure rollback in
                    ' CreateOrderMasterAndDetails both match on them.
                    AsyncDetail.OrderNumber = oOrderDetail.OrderNumber
                    AsyncDetail.OrderLineNumber = oOrderDetail.OrderLineNumber
                    AsyncDetail.OrderFailedReason = String.Empty
                End If

            End With

            Return OrderMaster.ValidationIssues.Count() > 0

        End Function

        ''' <summary>
        ''' A total pledge larger than this payment makes the line a multi-payment pledge. The unit
        ''' price becomes the total, and a schedule is created from the frequency code, the order
        ''' date, the period converted to Int32 and the staged amount. Example: total 1200 with
        ''' amount 100 gives unit price 1200 and a schedule. Total 100 with amount 100, or any lower
        ''' total, gives price 100 with no schedule.
        ''' </summary>
        Private Sub AddPledgeSpecificsToDetail(OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster, OrderDetail As CALNENIX.API.OrderInfo.IOrderDetail, AsyncDetail As CALNENIX.API.OrderInfo.IOrderDetailAsync)

            If AsyncDetail.TotalPledgeAmount > AsyncDetail.Amount Then
                OrderDetail.DisplayUnitPrice = AsyncDetail.TotalPledgeAmount
                OrderDetail.CreatePaymentSchedule(AsyncDetail.PledgePaymentFrequencyCodeString,
                                                  OrderMaster.OrderDate.Date,
                                                  Convert.ToInt32(AsyncDetail.PledgePeriod),
                                                  AsyncDetail.Amount)
            Else
                OrderDetail.DisplayUnitPrice = AsyncDetail.Amount
            End If
        End Sub

        ''' <summary>
        ''' Builds one new receipt for the staged master, with a transaction per paid order line. It
        ''' returns the receipt's pending commands instead of saving, so ProcessAsyncMaster can
        ''' attach them to the order.
        ''' </summary>
        Private Function GetReceiptRequests(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync, OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster) As CALNENIX.Interfaces.IRequestSet
            Dim oARReceipts As API.AccountingInfo.IARReceipts
            Dim oARReceipt As API.AccountingInfo.IARReceipt

            oARReceipts = MyBase.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts")
            oARReceipt = oARReceipts.AddNew()
            AddReceiptRelatedInfoFromAsync(AsyncMaster, oARReceipt, False)
            CreateFinancialTransactions(OrderMaster, oARReceipt, AsyncMaster)
            Return oARReceipts.GetCommands()

        End Function

        ''' <summary>
        ''' Adds one payment transaction per order line with a positive BaseTotalAmount; zero-value
        ''' lines get none. Each transaction copies order, product, invoice, customer and fulfil
        ''' status from the line, and batch and exchange rate from the receipt. Its date comes from
        ''' the financial batch when one exists for the org and unit, otherwise from the server
        ''' date.
        ''' </summary>
        Private Sub CreateFinancialTransactions(OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster, ARReceipt As CALNENIX.API.AccountingInfo.IARReceipt, AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync)
            Dim oTransaction As API.AccountingInfo.IARTransaction = Nothing

            'create a receipt for each master record
            'create a transaction for each order detail line
            For Each oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail In OrderMaster.Details
                If oOrderDetail.BaseTotalAmount > 0 Then

                    oTransaction = ARReceipt.Transactions.CreateNew
                    oTransaction.OrderNumber = oOrderDetail.OrderNumber
                    oTransaction.OrderLineNumber = oOrderDetail.OrderLineNumber
                    oTransaction.TransactionTypeCode = oTransaction.TransactionTypeCode.List("1").ToCodeObject()
                    oTransaction.Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication")
                    If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                        oTransaction.TransactionDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                    Else
                        oTransaction.TransactionDate = App.ServerDateTime.Date
                    End If
                    oTransaction.Subsystem = oOrderDetail.Subsystem
                    oTransaction.ProductId = oOrderDetail.ProductId
                    oTransaction.InvoiceNumber = oOrderDetail.InvoiceNumber
                    oTransaction.InvoiceDate = oOrderDetail.InvoiceDate
                    oTransaction.BillMasterCustomerId = oOrderDetail.OrderMaster.BillMasterCustomerId
                    oTransaction.BillSubCustomerId = oOrderDetail.OrderMaster.BillSubCustomerId
                    oTransaction.ShipMasterCustomerId = oOrderDetail.ShipMasterCustomerId
                    oTransaction.ShipSubCustomerId = oOrderDetail.ShipSubCustomerId
                    oTransaction.OrderLineFulfillStatusCode = oOrderDetail.FulfillStatusCodeString
                    oTransaction.Batch = ARReceipt.Batch
                    oTransaction.Xrate = ARReceipt.Xrate
                    oTransaction.XrateDate = ARReceipt.XrateDate

                    ' The amount comes from the staged detail with the same order and line number,
                    ' not from the order line's own totals. If no detail matches, ActualAmount
                    ' keeps the value CreateNew gave it.
                    For Each oDetail As API.OrderInfo.IOrderDetailAsync In AsyncMaster.Details
                        If oDetail.OrderNumber = oOrderDetail.OrderNumber AndAlso oDetail.OrderLineNumber = oOrderDetail.OrderLineNumber Then
                            'Negate the amount since this is not posting properly.
                            oTransaction.ActualAmount = oDetail.Amount * -1
                            Exit For
                        End If
                    Next

                    ' The base amount equals the actual amount when the receipt is in the order's
                    ' base currency; otherwise it is the actual amount divided by the receipt
                    ' rate. Example: -100 at Xrate 1.25 gives a base of -80.
                    If ARReceipt.CurrencyCode = OrderMaster.BaseCurrency Then
                        oTransaction.BaseAmount = oTransaction.ActualAmount
                    Else
                        oTransaction.BaseAmount = oTransaction.ActualAmount / oTransaction.Xrate
                    End If
                    oTransaction.ActualCurrencyCode = ARReceipt.CurrencyCode
                    oTransaction.PaymentAmount = oTransaction.ActualAmount
                    oTransaction.PaymentXrate = ARReceipt.Xrate
                    oTransaction.PaymentCurrencyCode = ARReceipt.CurrencyCode
                    ARReceipt.Transactions.Add(oTransaction)
                End If
            Next

        End Sub
        ''' <summary>
        ''' Fills the receipt header from the staged master. With a positive card transaction id,
        ''' the stored authorization answer supplies the receipt number and card details. For an
        ''' unapplied receipt, the amount is the sum of the pledge-payment details; otherwise it is
        ''' the sum of details whose processed flag turned on during this run. The receipt number is
        ''' finally copied back onto the staged master.
        ''' </summary>
        Private Sub AddReceiptRelatedInfoFromAsync(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync, ARReceipt As CALNENIX.API.AccountingInfo.IARReceipt, boolUnappliedReceipt As Boolean)
            Dim oCCReqAnswer As API.CreditCardInfo.ICreditCardReqAnswer = Nothing

            If CDbl(AsyncMaster.CCTransactionId) > 0 Then
                oCCReqAnswer = _CreditCardInterface.GetCreditCardRequestAnswer(AsyncMaster.OrganizationId, _
                                                                         AsyncMaster.OrganizationUnitId, _
                                                                         AsyncMaster.CCTransactionId, _
                                                                         0, _
                                                                         String.Empty, _
                                                                         "Null", _
                                                                         "Y", _
                                                                         String.Empty, _
                                                                         String.Empty, _
                                                                         0)

                If Not oCCReqAnswer Is Nothing Then
                    ARReceipt.ReceiptNumber = oCCReqAnswer.ReceiptNumber
                End If
            End If

            Dim decPledgeAmounts As Decimal
            If boolUnappliedReceipt Then
                decPledgeAmounts = GetPledgeAmount(AsyncMaster)
            Else
                For Each oAsyncDetail As API.OrderInfo.IOrderDetailAsync In AsyncMaster.Details
                    ' A detail counts only if it is processed now and its original flag value was
                    ' N, so lines finished in earlier runs are excluded. Example: with details of
                    ' 50, 25 and 10, where the first two just became gift lines and the third
                    ' failed, the amount is 75.
                    If (oAsyncDetail.ProcessedToProductionFlag AndAlso DirectCast(oAsyncDetail, Core.IBusinessObject).GetOriginalPropertyValue("ProcessedToProductionFlag").ToString() = "N") Then
                        decPledgeAmounts = decPledgeAmounts + oAsyncDetail.Amount
                    End If
                Next
            End If

            'set the properties that can be set prior to valiation errors
            With ARReceipt
                .BillMasterCustomerId = AsyncMaster.BillMasterCustomerId
                .BillSubCustomerId = AsyncMaster.BillSubCustomerId
                .MasterCustomerId = AsyncMaster.BillMasterCustomerId
                .SubCustomerId = AsyncMaster.BillSubCustomerId

                .ReceiptTypeCode = .ReceiptTypeCode.List(AsyncMaster.ReceiptTypeCodeString).ToCodeObject
                .ActualAmount = decPledgeAmounts
                .CheckReference = AsyncMaster.CheckReference
                If Not oCCReqAnswer Is Nothing Then
                    .CCReferenceDecrypted = oCCReqAnswer.CCAcctNumber
                    ' The current lock state of CCExpirationDate is saved, lifted for the
                    ' assignment, and then restored.
                    Dim PickerOpen = DirectCast(ARReceipt, Core.IBusinessObject).ReadOnly("CCExpirationDate")
                    DirectCast(ARReceipt, Core.IBusinessObject).ReadOnly("CCExpirationDate") = False
                    .CCExpirationDate = oCCReqAnswer.CCExpirationDate
                    DirectCast(ARReceipt, Core.IBusinessObject).ReadOnly("CCExpirationDate") = PickerOpen
                    .CCName = oCCReqAnswer.CCName
                    .CCAddress1 = oCCReqAnswer.Address1
                    .CCCity = oCCReqAnswer.City
                    .CCState = oCCReqAnswer.State
                    .CCPostalCode = oCCReqAnswer.PostalCode
                    .CCCountryCode = oCCReqAnswer.CountryCode
                    'When the receipt is being created by a process other than the user intervened, PreviousAuthorizationId should be set, which will prevent 
                    'further authorizations
                    .PreviousAuthorizationId = CLng(AsyncMaster.CCTransactionId)
                    .PreValidateCreditAndAuthorize()
                    ' Cleared again once PreValidateCreditAndAuthorize has run.
                    .PreviousAuthorizationId = 0
                End If
            End With

            ' Copied even when no card answer was found. In that case it is whatever number the
            ' new receipt already has.
            AsyncMaster.ReceiptNumber = ARReceipt.ReceiptNumber
        End Sub

        ''' <summary>
        ''' The card authorization is valid only when its CCP_REQ_ANS row is approved, not yet
        ''' settled, and its receipt number matches no FAR_RECEIPT row. A missing row or any failed
        ''' condition gives False.
        ''' </summary>
        Private Function ValidCCAuthRecord(ByVal CCReqAnsId As Long) As Boolean
            Dim ds As DataSet = Nothing

            ds = FundRaisingInfo.FundRaisingCommon.ExecuteSQL("Select 1 from CCP_REQ_ANS (nolock) where CCP_REQ_ANS_ID=" & CCReqAnsId.ToString & " and APPROVED_FLAG = 'Y' and SETTLEMENT_NO is null" & _
                                            " and NOT EXISTS (select 1 from FAR_RECEIPT (nolock) where FAR_RECEIPT.RECEIPT_NO = CCP_REQ_ANS.RECEIPT_NO)", "EVENTREGISTRANT")

            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' True when an active link exists in FND_CUSTOMER_SOLICITOR_TEAM for this customer,
        ''' solicitor, org and org unit. Active means END_DATE is null or not before today. The
        ''' DATEADD/DATEDIFF expression truncates the current timestamp to midnight, so a link
        ''' ending today still counts.
        ''' </summary>
        Private Function SolicitorLinkExists(ByVal MasterCustomer As String,
                                               ByVal SubCustomer As Integer,
                                               ByVal SolicitorMasterCustomer As String,
                                               ByVal SolicitorSubCustomer As Integer) As Boolean
            Dim ds As DataSet = Nothing
            Dim sbSQL As New StringBuilder()

            With sbSQL
                .Append("SELECT 1 FROM FND_CUSTOMER_SOLICITOR_TEAM (nolock) WHERE SOLICITOR_MAST_CUST=")
                .Append(CALNENIX.Common.Functions.QuoteString(SolicitorMasterCustomer))
                .Append(" AND SOLICITOR_SUB_CUST= ")
                .Append(SolicitorSubCustomer.ToString())
                .Append(" AND ORG_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(BusinessContext.OrgId))
                .Append(" AND ORG_UNIT_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(BusinessContext.OrgUnitId))
                .Append("  AND MASTER_CUSTOMER_ID=")
                .Append(CALNENIX.Common.Functions.QuoteString(MasterCustomer))
                .Append(" AND SUB_CUSTOMER_ID= ")
                .Append(SubCustomer.ToString())
                .Append(" AND (END_DATE IS NULL OR END_DATE >= DATEADD(DAY, 0, DATEDIFF(DAY,0,CURRENT_TIMESTAMP))) ")
            End With
            ds = FundRaisingInfo.FundRaisingCommon.ExecuteSQL(sbSQL.ToString, "SOLICITOR_LINK")

            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Adds a solicitor link only when a solicitor master id is given and the same link is
        ''' neither already in the collection nor active in the database. SaveProcessedOrders saves
        ''' the collection later.
        ''' </summary>
        Private Sub AddSolicitorLink(FundRaisingCustomerSolicitorTeams As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams,
                                      ByVal MasterCustomer As String,
                                      ByVal SubCustomer As Integer,
                                      ByVal SolicitorMasterCustomer As String,
                                      ByVal SolicitorSubCustomer As Integer)
            Dim oFundRaisingCustomerSolicitorTeam As API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam

            If SolicitorMasterCustomer.Length > 0 Then
                For Each oFundRaisingCustomerSolicitorTeam In FundRaisingCustomerSolicitorTeams
                    If oFundRaisingCustomerSolicitorTeam.MasterCustomerId = MasterCustomer AndAlso
                        oFundRaisingCustomerSolicitorTeam.SubCustomerId = SubCustomer AndAlso
                        oFundRaisingCustomerSolicitorTeam.SolicitorMasterCustomer = SolicitorMasterCustomer AndAlso
                        oFundRaisingCustomerSolicitorTeam.SolicitorSubCustomer = SolicitorSubCustomer Then
                        Return
                    End If
                Next

                'Scenario:: User processing multiple orders having pending items when a solicitor link already exists. 
                'In this scenario, local order object has no idea of the solicitor link added for the order being processed at the DB since the object is not refilled post save.
                'So check DB for existing solicitor link before adding
                If Not SolicitorLinkExists(MasterCustomer, SubCustomer, SolicitorMasterCustomer, SolicitorSubCustomer) Then
                    Dim oSolicitorLink = FundRaisingCustomerSolicitorTeams.AddNew
                    oSolicitorLink.MasterCustomerId = MasterCustomer
                    oSolicitorLink.SubCustomerId = SubCustomer
                    oSolicitorLink.SolicitorMasterCustomer = SolicitorMasterCustomer
                    oSolicitorLink.SolicitorSubCustomer = SolicitorSubCustomer
                End If
            End If

        End Sub

        ''' <summary>
        ''' Currency of the current business org, taken from cached organization data. It is used to
        ''' round the base amount of unapplied receipt transactions.
        ''' </summary>
        Private ReadOnly Property BaseCurrency() As String
            Get
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
            End Get
        End Property

        'determine if there is at least one record in ORDER_MASTER and ORDER_DETAIL and ORDER_PAYMENT_SCHEDULE
        'for this customer and FND as a subsystem.  
        'If at least one record is found, this is a flag to immdediately apply this to an existing pledge after creation
        Private Function IsPledgeValidforCustomer(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync) As Boolean
            ' Only orders with status code A or P in the current org and org unit count, and only
            ' those with FND lines that have schedule rows. The bill customer is taken from the
            ' staged master.
            Dim sbSql As New StringBuilder
            Dim ds As DataSet = Nothing
            Dim result As Boolean = False

            With sbSql
                .Append("SELECT OPS.ORDER_NO FROM ORDER_MASTER OM, ORDER_DETAIL OD, ORDER_PAYMENT_SCHEDULE OPS ")
                .Append(" WHERE OPS.ORDER_NO = OM.ORDER_NO And OD.ORDER_NO = OPS.ORDER_NO ")
                .Append(" AND OD.ORDER_LINE_NO = OPS.ORDER_LINE_NO ")
                .Append(" AND OM.BILL_MASTER_CUSTOMER_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(AsyncMaster.BillMasterCustomerId.ToString()))
                .Append(" AND OM.BILL_SUB_CUSTOMER_ID = ")
                .Append(AsyncMaster.BillSubCustomerId.ToString())
                .Append(" AND OM.ORG_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(BusinessContext.OrgId))
                .Append(" AND OM.ORG_UNIT_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(BusinessContext.OrgUnitId))
                .Append(" AND (OM.ORDER_STATUS_CODE = 'A' OR OM.ORDER_STATUS_CODE = 'P')")
                .Append(" AND OD.SUBSYSTEM = 'FND'")
            End With

            ds = FundRaisingInfo.FundRaisingCommon.ExecuteSQL(sbSql.ToString, "SCHEDULE_PAYMENT")

            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                result = True
            End If
            Return result

        End Function

        ''' <summary>
        ''' Sums the amounts of every staged detail flagged ExistingPledgePaymentFlag, whatever its
        ''' processing status. The sum is used both as the unapplied receipt amount and as the
        ''' amount sent to the pledge-payment procedure. Example: pledge payments of 40 and 60 on
        ''' one master give 100.
        ''' </summary>
        Private Function GetPledgeAmount(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync) As Decimal
            Dim decPledgeAmounts As Decimal = 0
            For Each oAsyncDetail As API.OrderInfo.IOrderDetailAsync In AsyncMaster.Details
                If oAsyncDetail.ExistingPledgePaymentFlag Then
                    decPledgeAmounts = decPledgeAmounts + oAsyncDetail.Amount
                End If
            Next
            Return decPledgeAmounts
        End Function

        ''' <summary>
        ''' Unlike the order receipt, this receipt is saved immediately and the save result is
        ''' returned. Building its transaction also sets _UAR_Order_Number, which the caller reads
        ''' only when this returns True.
        ''' </summary>
        Private Function CreateUnappliedReceipt(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync) As Boolean
            Dim oARReceipts As API.AccountingInfo.IARReceipts
            Dim oARReceipt As API.AccountingInfo.IARReceipt

            oARReceipts = MyBase.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARReceipts")
            oARReceipt = oARReceipts.AddNew()
            AddReceiptRelatedInfoFromAsync(AsyncMaster, oARReceipt, True)
            CreateUnappliedReceiptTransaction(AsyncMaster, oARReceipt)
            Dim oRequests = oARReceipts.GetCommands()
            Dim result = oARReceipts.Save()
            Return result
        End Function

        ''' <summary>
        ''' Builds the single UAR transaction for an unapplied receipt from the receipt's
        ''' ActualAmount, so AddReceiptRelatedInfoFromAsync must run first. The order number comes
        ''' from the far_txn counter with its first character dropped and the rest left-padded with
        ''' zeros to the original length. Example: 91234 becomes 01234.
        ''' </summary>
        Private Function CreateUnappliedReceiptTransaction(AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync, ARReceipt As CALNENIX.API.AccountingInfo.IARReceipt) As CALNENIX.API.AccountingInfo.IARTransaction
            Dim intFinancialTransactionCount As Integer = 0
            Dim decTransAmount As Decimal = 0

            With ARReceipt
                decTransAmount = .ActualAmount
            End With
            Dim oReceiptTransaction As API.AccountingInfo.IARTransaction = ARReceipt.Transactions.CreateNew

            With oReceiptTransaction
                .BillMasterCustomerId = AsyncMaster.BillMasterCustomerId
                .BillSubCustomerId = AsyncMaster.BillSubCustomerId
                .ShipMasterCustomerId = AsyncMaster.ShipMasterCustomerId
                .ShipSubCustomerId = AsyncMaster.ShipSubCustomerId
                .OrderNumber = App.NextNumber("far_txn", "order_no").ToString()
                intFinancialTransactionCount = .OrderNumber.Length
                .OrderNumber = .OrderNumber.Remove(0, 1).PadLeft(intFinancialTransactionCount, "0"c)
                _UAR_Order_Number = .OrderNumber
                .OrderLineNumber = 0
                .TransactionTypeCode = .TransactionTypeCode.List("1").ToCodeObject()
                .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    .TransactionDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                Else
                    .TransactionDate = Global.App.ServerDateTime.Date
                End If
                .Subsystem = "UAR"
                .ProductId = 0
                .Batch = AsyncMaster.Batch
                .Xrate = ARReceipt.Xrate
                .XrateDate = ARReceipt.XrateDate
                .ActualCurrencyCode = ARReceipt.CurrencyCode
                .PaymentXrate = ARReceipt.Xrate
                .PaymentCurrencyCode = ARReceipt.CurrencyCode
                ' The transaction amount is the receipt amount negated and rounded for the payment
                ' currency. Example: a receipt of 150.00 gives -150.00.
                .ActualAmount = Common.Currency.Round((decTransAmount * -1), .PaymentCurrencyCode)
                .PaymentAmount = .ActualAmount
                .PaymentAmount = Common.Currency.Round((.ActualAmount * -1), .PaymentCurrencyCode)
                ' The base amount divides by the receipt rate and rounds in the org base currency.
                ' Example: -150 at Xrate 1.5 gives -100.
                .BaseAmount = Common.Currency.Round((.ActualAmount / .Xrate), BaseCurrency)
            End With

            ARReceipt.Transactions.Add(oReceiptTransaction)

            Return oReceiptTransaction
        End Function

        ''' <summary>
        ''' Applies the staged pledge payments through the stored procedure and reports whether it
        ''' succeeded. The batch date is read with FinancialBatches.Item and no Exists check, so a
        ''' financial batch must be present for the current org and org unit. The ids go through
        ''' CInt, so values beyond the Int32 range throw an OverflowException. The amount is the sum
        ''' of all pledge-payment details, not only AsyncDetail.
        ''' </summary>
        Private Function CreatePledgePayment(ByVal AsyncMaster As CALNENIX.API.OrderInfo.IOrderMasterAsync,
                                             ByVal AsyncDetail As CALNENIX.API.OrderInfo.IOrderDetailAsync,
                                             ByVal TrsJobId As Long) As Boolean
            Dim batchDate As Date = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Dim oRequestSet = CommandForPledgePayment(CInt(TrsJobId),
                                                 CInt(AsyncMaster.OrderMasterAsyncId),
                                                 CInt(AsyncDetail.OnsiteOrderLineNumber),
                                                 CInt(AsyncMaster.CCTransactionId),
                                                 AsyncMaster.BillMasterCustomerId,
                                                 AsyncMaster.BillSubCustomerId,
                                                 GetPledgeAmount(AsyncMaster),
                                                 AsyncMaster.OrganizationId,
                                                 AsyncMaster.OrganizationUnitId,
                                                 AsyncMaster.Batch,
                                                 batchDate,
                                                 AsyncMaster.ReceiptTypeCodeString,
                                                 AsyncMaster.CurrencyCode)
            Return ExecutePledgePayment(oRequestSet)
        End Function

        ''' <summary>
        ''' Runs the request set and succeeds only when the first row of the first returned table
        ''' has a true Success column. No table or no row counts as failure.
        ''' </summary>
        Private Function ExecutePledgePayment(ByVal oRequestSet As DataAccess.RequestSet) As Boolean
            Dim ds As DataSet = Nothing
            Dim result = [Global].SaveData(oRequestSet)
            ds = result.Unpack()
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso
               CBool(ds.Tables(0).Rows(0).Item("Success")) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Builds one call to usp_ApplyPledgePaymentsFromDonationReceipts with sixteen positional
        ''' arguments, whose order must match the procedure's parameters. Text values are quoted,
        ''' while the bill sub customer id, the amount and the trailing 0 are written bare. The
        ''' operator alias and the payment application are upper-cased. CStr formats the batch date
        ''' with the current culture, so the procedure receives culture-dependent date text.
        ''' </summary>
        Private Function CommandForPledgePayment(ByVal pTrsJobId As Integer,
                                                  ByVal pOrderMasterAsyncId As Integer,
                                                  ByVal pOnsiteOrderLineNo As Integer,
                                                  ByVal pCCTransactionId As Integer,
                                                  ByVal pBillMasterCustomerId As String,
                                                  ByVal pBillSubCustomerId As Integer,
                                                  ByVal pActualAmountToApply As Decimal,
                                                  ByVal pOrganizationId As String,
                                                  ByVal pOrganizationUnitId As String,
                                                  ByVal pBatch As String,
                                                  ByVal pBatchDate As Date,
                                                  ByVal pReceiptTypeCodeString As String,
                                                  ByVal pCurrencyCode As String) As DataAccess.RequestSet
            Dim sbSql As New StringBuilder
            Dim comma As String = ","
            Dim oRequestSet As New DataAccess.RequestSet
            Dim oRequest As DataAccess.SimpleRequest

            With sbSql
                .Append("usp_ApplyPledgePaymentsFromDonationReceipts ")
                .Append(CALNENIX.Common.Functions.QuoteString(pTrsJobId.ToString()))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pOrderMasterAsyncId.ToString()))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pOnsiteOrderLineNo.ToString()))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pCCTransactionId.ToString()))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pBillMasterCustomerId.ToString()))
                .Append(comma)
                .Append(pBillSubCustomerId.ToString())
                .Append(comma)
                .Append(CALNENIX.Common.Functions.InvariantDecimal(pActualAmountToApply))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pOrganizationId))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pOrganizationUnitId))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(AddModOperatorAlias.ToUpper))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pBatch))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(CStr(pBatchDate)))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pReceiptTypeCodeString))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString(pCurrencyCode))
                .Append(comma)
                .Append(CALNENIX.Common.Functions.QuoteString([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper))
                .Append(comma)
                .Append(0.ToString())
            End With

            oRequest = New DataAccess.SimpleRequest("Pledge Payment", sbSql.ToString, Nothing)
            oRequestSet.Add(oRequest)

            Return oRequestSet

        End Function

#End Region

	End Class

End Namespace
