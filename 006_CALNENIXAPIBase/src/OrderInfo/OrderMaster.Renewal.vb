' Renews a whole order, or one line of it, by calling a database stored procedure and returning
' the order that procedure creates. Renew checks for unsaved changes, product rules, expired
' credit cards, renewability and inactive associates, then stores the line number and date window
' in fields. GetStoredProcedureRequest reads those fields, RenewExpiredCCInfo and the renewal
' setup defaults to build the parameter list, so Renew must set them before calling it. On success
' the procedure's error-number output is "0" and its message output is handed to an OrderMasters
' fill, which must find exactly one order. Failed checks return Nothing, mostly after asserting or
' adding a validation issue. Option Strict Off lets the Object values from the setup table and
' result rows convert to String implicitly.
Option Strict Off
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core.Metadata
Imports CALNENIX.API.Core.Customizations
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports OO = CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces.ImportExport

Namespace OrderInfo
    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster


        ''' <summary>
        ''' Builds the call to usp_ORD650_Process_SP from fields Renew sets just before calling it,
        ''' and from setup values returned by GetDefaultSetupforRenewal. Each setup value passes
        ''' through unchanged when present; otherwise a fixed default is sent instead.
        ''' </summary>
        Private Function GetStoredProcedureRequest() As IQueryRequest
            Dim storedProcedureRequest As IStoredProcedureRequest
            Dim filterCriteria As String
            ' Neither variable is assigned later, so ip_parent_product, ip_product_code and every
            ' fallback below that reuses ParentProduct pass Nothing.
            Dim ParentProduct As String = Nothing
            Dim ProductCode As String = Nothing
            Dim hp As Hashtable
            storedProcedureRequest = New StoredProcedureRequest("usp_ORD650_Process_SP")
            filterCriteria = String.Empty
            hp = New Hashtable
            ' A key missing from the returned table reads back as Nothing, which
            ' String.IsNullOrEmpty treats as empty, so the parameter's default is used.
            hp = GetDefaultSetupforRenewal()



            ' Line number 0 means renew the whole order, so only the order number filters
            ' ORDER_DETAIL. Single quotes are doubled to keep the value inside the SQL literal, so
            ' O'1 becomes 'O''1'.
            If _OrderLineNoToRenew = 0 Then
                filterCriteria = "ORDER_DETAIL.ORDER_NO = '" & Replace(OrderNumber, "'", "''") & "'"
            Else
                ' The line number is an Integer and is appended without quotes.
                filterCriteria = "ORDER_DETAIL.ORDER_NO = '" & Replace(OrderNumber, "'", "''") & "' " & _
                                 " and ORDER_DETAIL.ORDER_LINE_NO = " & _OrderLineNoToRenew
            End If

            ' With this response, lines whose FULFILL_STATUS_CODE is 'E' are dropped from the
            ' filter and so are not renewed.
            If Me.ExpiredOrdersMessageResponse = ExpiredOrdersMessageResponseEnum.NobutallowMSDchangestoexpiredOrders Then
                filterCriteria &= "  and ORDER_DETAIL.FULFILL_STATUS_CODE <> 'E'"
            End If


            ' Fixed context for the procedure: job id 0, caller ORD001 and run mode PROD. The
            ' operator alias is upper-cased before it is sent.
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_trs_job_id", 0, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_called_from", "ORD001", ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_user", Me.AddModOperatorAlias.ToUpper, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_run_mode", "PROD", ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_org_id", OrganizationId, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_org_unit_id", OrganizationUnitId, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_order_no_to_renew", OrderNumber, ParameterDirection.Input))
            ' Passes the same value as the filter, so 0 again means every line of the order.
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_order_line_no_to_renew", _OrderLineNoToRenew, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_parent_product", ParentProduct, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_product_code", ProductCode, ParameterDirection.Input))

            ' The date window comes from Renew, which sets both fields from the renewal date.
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_end_date_from", _RenewalStartDate, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_end_date_to", _RenewalEndDate, ParameterDirection.Input))
            ' The DBNull test comes first and OrElse short-circuits, so DBNull never reaches the
            ' String conversion for IsNullOrEmpty, which would throw. When the setup value is
            ' missing, the market code falls back to ParentProduct.
            If hp.Item("MARKET_CODE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("MARKET_CODE")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_market_code", ParentProduct, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_market_code", CStr(hp.Item("MARKET_CODE")), ParameterDirection.Input))
            End If
            If hp.Item("ORDER_METHOD") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("ORDER_METHOD")) = True Then
                ' Default order method is RETAIN.
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_order_method_code", "RETAIN", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_order_method_code", CStr(hp.Item("ORDER_METHOD")), ParameterDirection.Input))
            End If
            If hp.Item("CC_ON_FILE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("CC_ON_FILE")) = True Then
                ' Default credit-card-on-file choice is BOTH.
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_cc_on_file", "BOTH", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_cc_on_file", CStr(hp.Item("CC_ON_FILE")), ParameterDirection.Input))
            End If
            If hp.Item("RENEW_PROFORMA_ORDERS") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("RENEW_PROFORMA_ORDERS")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_renew_proforma_orders", "Y", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_renew_proforma_orders", CStr(hp.Item("RENEW_PROFORMA_ORDERS")), ParameterDirection.Input))
            End If
            If hp.Item("CREATE_INVOICED_ORDERS") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("CREATE_INVOICED_ORDERS")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_create_invoiced_order", "N", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_create_invoiced_order", CStr(hp.Item("CREATE_INVOICED_ORDERS")), ParameterDirection.Input))
            End If
            ' Setup and parameter names differ here: ACTIVATE_ZERO_DOLLAR_ORDERS feeds
            ' ip_activate_complementary_orders, so a rename must change both sides.
            If hp.Item("ACTIVATE_ZERO_DOLLAR_ORDERS") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("ACTIVATE_ZERO_DOLLAR_ORDERS")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_activate_complementary_orders", "Y", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_activate_complementary_orders", CStr(hp.Item("ACTIVATE_ZERO_DOLLAR_ORDERS")), ParameterDirection.Input))
            End If
            If hp.Item("USE_RATE_STRUCTURE_DEFAULT") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("USE_RATE_STRUCTURE_DEFAULT")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_use_rate_structure_default", "N", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_use_rate_structure_default", CStr(hp.Item("USE_RATE_STRUCTURE_DEFAULT")), ParameterDirection.Input))
            End If
            ' RENEW_BY_BILL_TO feeds ip_renew_by_billto, with default N.
            If hp.Item("RENEW_BY_BILL_TO") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("RENEW_BY_BILL_TO")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_renew_by_billto", "N", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_renew_by_billto", CStr(hp.Item("RENEW_BY_BILL_TO")), ParameterDirection.Input))
            End If
            If hp.Item("REFRESH_ZIP_LINKS") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("REFRESH_ZIP_LINKS")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_refresh_ziplink", "Y", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_refresh_ziplink", CStr(hp.Item("REFRESH_ZIP_LINKS")), ParameterDirection.Input))
            End If
            If hp.Item("ADD_DONATION_REQUEST") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("ADD_DONATION_REQUEST")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_add_donation_line", "N", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_add_donation_line", CStr(hp.Item("ADD_DONATION_REQUEST")), ParameterDirection.Input))
            End If
            If hp.Item("COPY_SHIP_VIA_FROM_ORDER_LINE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("COPY_SHIP_VIA_FROM_ORDER_LINE")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_Copy_Ship_Via_From_Order_Line", "N", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_Copy_Ship_Via_From_Order_Line", CStr(hp.Item("COPY_SHIP_VIA_FROM_ORDER_LINE")), ParameterDirection.Input))
            End If
            ' The four donation settings fall back to ParentProduct when they are blank.
            If hp.Item("DONATION_PARENT_PRODUCT") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("DONATION_PARENT_PRODUCT")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_parent_product", ParentProduct, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_parent_product", CStr(hp.Item("DONATION_PARENT_PRODUCT")), ParameterDirection.Input))
            End If
            ' DONATION_PRODUCT_CODE is sent as ip_donation_parent_code.
            If hp.Item("DONATION_PRODUCT_CODE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("DONATION_PRODUCT_CODE")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_parent_code", ParentProduct, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_parent_code", CStr(hp.Item("DONATION_PRODUCT_CODE")), ParameterDirection.Input))
            End If
            If hp.Item("DONATION_RATE_STRUCTURE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("DONATION_RATE_STRUCTURE")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_rate_structure", ParentProduct, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_rate_structure", CStr(hp.Item("DONATION_RATE_STRUCTURE")), ParameterDirection.Input))
            End If
            If hp.Item("DONATION_RATE_CODE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("DONATION_RATE_CODE")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_rate_code", ParentProduct, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_rate_code", CStr(hp.Item("DONATION_RATE_CODE")), ParameterDirection.Input))
            End If
            ' No donation override is ever sent; the amount is fixed at 0.
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_donation_override_amount", 0, ParameterDirection.Input))
            ' Renew sets this to "Y" or "N" from the expired-card response before building the
            ' request.
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_renew_expired_cc_info", RenewExpiredCCInfo, ParameterDirection.Input))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_filter_criteria", filterCriteria, ParameterDirection.Input))
            If hp.Item("INVOICE_ON_START_DATE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("INVOICE_ON_START_DATE")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_invoice_on_start_date", "Y", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_invoice_on_start_date", CStr(hp.Item("INVOICE_ON_START_DATE")), ParameterDirection.Input))
            End If

            ' Uses the financial batch of the current organization and unit when one exists;
            ' otherwise it sends an empty batch id.
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_batch_id", [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_batch_id", String.Empty, ParameterDirection.Input))
            End If
            ' Exists is tested first with AndAlso, so Item is read only for a batch that is
            ' present. The POS batch is sent only when that batch's PosFlag is True.
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).PosFlag = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_POS_BATCH", [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_POS_BATCH", String.Empty, ParameterDirection.Input))
            End If
            ' These are the only two output parameters. Renew requires exactly two rows in
            ' ParameterReturnValues, so adding another output also means changing that count
            ' check.
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("op_ErrorNo", "", ParameterDirection.Output))
            storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
            ' When there is no transfer order number, 0 is sent.
            If _RenewalTransferOrderNo Is DBNull.Value OrElse String.IsNullOrEmpty(_RenewalTransferOrderNo) Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_TransferRenewalOrderNumber", 0, ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_TransferRenewalOrderNumber", _RenewalTransferOrderNo, ParameterDirection.Input))
            End If

            If hp.Item("RETAIN_ORDER_PAYMENT_SCHEDULE") Is DBNull.Value OrElse String.IsNullOrEmpty(hp.Item("RETAIN_ORDER_PAYMENT_SCHEDULE")) = True Then
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_Retain_Order_Payment_Schedule", "N", ParameterDirection.Input))
            Else
                storedProcedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_Retain_Order_Payment_Schedule", CStr(hp.Item("RETAIN_ORDER_PAYMENT_SCHEDULE")), ParameterDirection.Input))
            End If

            ' Wrapped as a QueryRequest because Renew runs it through [Global].App.Execute.
            Return New QueryRequest(storedProcedureRequest)
        End Function

        ''' <summary>
        ''' Loads the membership associates of the order, or of one line when OrderLineNumber is
        ''' positive, and returns False at the first associate whose customer is inactive. It
        ''' returns True when there are no associates or when all of them are active.
        ''' </summary>
        Private Function IsAssociatesActive(ByVal OrderLineNumber As Integer) As Boolean
            Dim OML As IOrderMembershipAssociates
            OML = GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipAssociates")
            OML.Filter.Add("OrderNumber", OrderNumber)
            If OrderLineNumber > 0 Then
                OML.Filter.Add("OrderLineNumber", OrderLineNumber)
            End If
            OML.Fill()
            If OML.Count > 0 Then
                For Each om As IOrderMembershipAssociate In OML
                    If Not om.Customer.IsCustomerActive Then
                        Return False
                    End If
                Next
            End If
            Return True

        End Function

        ''' <summary>
        ''' Returns the renewed order, or Nothing when a check or a database call fails. The order
        ''' of steps matters: the fields used by GetStoredProcedureRequest are set only after every
        ''' check has passed.
        ''' </summary>
        Protected Overrides Function Renew(ByVal OrderLineNumber As Integer, ByVal RenewalDate As Date) As IOrderMaster
            Dim storedProcedureRequest As IStoredProcedureRequest
            Dim queryResult As IQueryResult
            Dim queryRequest As IQueryRequest
            Dim ErrorMessage As String
            Dim OrderMasters As IOrderMasters
            Dim IsActiveAssociatePresent As Boolean
            Dim DatasetHasChanges As Boolean
            Dim OD As IOrderDetail
            Dim CreditCardExpiredFlag As Boolean
            CreditCardExpiredFlag = False
            ' The procedure selects ORDER_DETAIL rows from the database, so pending in-memory
            ' edits would not be part of the renewal. Renewal stops while the dataset has changes.
            DatasetHasChanges = Container.Dataset.HasChanges
            ChangesToOrderExistsIssue.Assert(DatasetHasChanges, Me)
            If DatasetHasChanges Then
                Return Nothing
            End If

            ' Single-line renewal checks the line's product first: a CAC product type or a
            ' non-master product is rejected with a message.
            If OrderLineNumber > 0 Then
                OD = CType(Details.FindObject("OrderLineNumber", OrderLineNumber), IOrderDetail)
                If Not OD Is Nothing AndAlso Not OD.Product Is Nothing AndAlso StringsEqual(OD.Product.ProductTypeCodeString, "CAC") Then
                    Dim message As String
                    message = "Consolidated Associate products can only be renewed at the membership level."
                    ErrorOnRenewalIssue.Assert(True, Me, message)
                    Return Nothing
                Else
                    If Not OD Is Nothing AndAlso Not OD.Product Is Nothing _
                    Then
                        If OD.Product.MasterProductFlag = False Then
                            Dim message As String
                            message = "Sub-product cannot be renewed as Master Product."
                            ErrorOnRenewalIssue.Assert(True, Me, message)
                            Return Nothing
                        End If
                    End If
                End If

                ' Only a renewable line is checked for an expired card on its credit card profile.
                If Not OD Is Nothing AndAlso OD.IsOrderLineRenewable(False) Then
                    If Not OD.CCInfo Is Nothing _
                        AndAlso Not OD.CCInfo.CustomerCreditCardProfile Is Nothing _
                        AndAlso OD.CCInfo.CustomerCreditCardProfile.IsCardExpired Then
                        CreditCardExpiredFlag = True
                    End If
                End If
            Else
                ' Whole-order renewal stops scanning at the first renewable line that has an
                ' expired card.
                For Each OD In Details
                    If OD.IsOrderLineRenewable(False) Then
                        If Not OD.CCInfo Is Nothing _
                            AndAlso Not OD.CCInfo.CustomerCreditCardProfile Is Nothing _
                            AndAlso OD.CCInfo.CustomerCreditCardProfile.IsCardExpired Then
                            CreditCardExpiredFlag = True
                            Exit For
                        End If
                    End If
                Next
            End If
            CreditCardExpiredIssue.Assert(CreditCardExpiredFlag, Me)
            ' Looks up the issue asserted just above by its key, to see whether the user has
            ' answered it.
            Dim IsCCIssueResponded As IIssue = Me.ValidationIssues.Item(CreditCardExpiredIssue.GetKey(Me))
            ' Example: an expired card with a response of No gives "Y". An expired card left
            ' unanswered or answered otherwise gives "N", and no expired card also gives "N".
            If CreditCardExpiredFlag AndAlso _
                    Not IsCCIssueResponded Is Nothing AndAlso IsCCIssueResponded.Responded = True AndAlso _
                    IsCCIssueResponded.Response.StandardResponseValue = StandardResponseEnum.No Then
                RenewExpiredCCInfo = "Y"
            Else
                RenewExpiredCCInfo = "N"
            End If

            ' This exit adds no issue here; it relies on IsOrderRenewable with True.
            If Not IsOrderRenewable(OrderLineNumber, True) Then
                Return Nothing
            End If

            'code for Inactive Associate present in offer
            IsActiveAssociatePresent = IsAssociatesActive(OrderLineNumber)
            ' The issue is asserted when any associate is inactive, and renewal stops.
            InactiveAssociatePresentForRenewalIssue.Assert(Not IsActiveAssociatePresent, Me)
            If Not IsActiveAssociatePresent Then Return Nothing


            ' GetStoredProcedureRequest reads these fields, so they must be set before it is
            ' called below.
            _OrderLineNoToRenew = OrderLineNumber
            ' A Nothing date is Date.MinValue in year 1, so adding 1899 years moves the start to
            ' the beginning of year 1900. The end is then five years after the server date. A
            ' given date instead spans from that day to the same day five years later.
            If RenewalDate = Nothing Then
                _RenewalStartDate = RenewalDate.AddYears(1899)
                _RenewalEndDate = [Global].App.ServerDateTime.Date.AddYears(5)
            Else
                _RenewalStartDate = RenewalDate
                _RenewalEndDate = RenewalDate.AddYears(5)
            End If

            ' AddUserDefinedTypeToTempDB must succeed before the renewal procedure runs. Its first
            ' validation message becomes the renewal error.
            storedProcedureRequest = New StoredProcedureRequest("AddUserDefinedTypeToTempDB")
            queryResult = [Global].App.Execute(New QueryRequest(storedProcedureRequest))
            If Not queryResult.Success Then
                Me.ValidationIssues.Add(New ErrorOnRenewalIssue(Me, queryResult.ValidationMessages(0)))
                Return Nothing
            End If
            queryRequest = GetStoredProcedureRequest()
            queryResult = [Global].App.Execute(queryRequest)
            If Not queryResult.Success Then
                Me.ValidationIssues.Add(New ErrorOnRenewalIssue(Me, queryResult.ValidationMessages(0)))
                Return Nothing
            Else
                ' Expects one row for each of the two output parameters; any other count is
                ' treated as a failure.
                If Not queryResult.DataSet.Tables("ParameterReturnValues").Rows.Count = 2 Then
                    Me.ValidationIssues.Add(New ErrorOnRenewalIssue(Me, "Error fetching output results."))
                    Return Nothing
                End If

                ' Error number "0" means success, and the message output is then handed to
                ' OrderMasters.Fill. Only exactly one loaded order is returned; zero or several
                ' loaded orders fall through to the error below.
                If (queryResult.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@op_ErrorNo'")(0).Item("ParameterValue") = "0") Then
                    ErrorMessage = queryResult.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@op_ErrorMessage'")(0).Item("ParameterValue")
                    If ErrorMessage.Length > 0 Then
                        OrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
                        OrderMasters.Fill(ErrorMessage)
                        If OrderMasters.Count = 1 Then
                            Return OrderMasters(0)
                        End If
                    End If
                    ' Reached on success when the message is empty or does not load exactly one
                    ' order.
                    Me.ValidationIssues.Add(New ErrorOnRenewalIssue(Me, "Error while fetching renewed order number."))
                    Return Nothing
                ElseIf queryResult.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@op_ErrorNo'")(0).Item("ParameterValue") <> "0" Then
                    Me.ValidationIssues.Add(New ErrorOnRenewalIssue(Me, queryResult.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@op_ErrorMessage'")(0).Item("ParameterValue")))
                    Return Nothing
                Else
                    Me.ValidationIssues.Add(New ErrorOnRenewalIssue(Me, queryResult.DataSet.Tables(0).Rows(1)(1)))
                    Return Nothing
                End If
            End If
        End Function
    End Class
End Namespace
