Imports Microsoft.VisualBasic

Imports System
Imports System.xml
Imports System.Text
Imports System.Data
Imports System.Web
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Globalization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Utilities
Imports CALNENIX.API.Helper.ExtensionMethods

Imports API = CALNENIX.API

Namespace OrderInfo

    Partial Public Class OrderTransfer

#Region "Local Private members"
        Private _OrderNumberFromWhichTransferred As String
        Private _OrderLineToBeTransferred As Integer
        Private _TransferToProductID As Long
        Private _TransferredFromOrderMaster As API.OrderInfo.IOrderMaster
        Private _MainTransferredOrderDetailLine As API.OrderInfo.IOrderDetail
        Private _OriginalOrderLines As API.OrderInfo.IOrderDetails
        Private _NewOrderMaster As API.OrderInfo.IOrderMaster
        Private _NewMainTransferToOrderLine As API.OrderInfo.IOrderDetail
        Private _TransferToOrderMaster As API.OrderInfo.IOrderMaster
#End Region

#Region "Private Methods"
        Private Sub RemoveExistingNewLines()
            For idx As Integer = _TransferredFromOrderMaster.Details.Count - 1 To 0 Step -1
                If _TransferredFromOrderMaster.Details(idx).ObjectState = BusinessObjectState.Created Then
                    _TransferredFromOrderMaster.Details.RemoveAt(idx)
                ElseIf _TransferredFromOrderMaster.Details(idx).ObjectState = BusinessObjectState.Modified AndAlso
                _TransferredFromOrderMaster.Details(idx).RelatedLineNumber = _OrderLineToBeTransferred Then
                    _TransferredFromOrderMaster.Details(idx).[ReadOnly](NameOf(IOrderDetail.TransferToOrder)) = False
                    _TransferredFromOrderMaster.Details(idx).TransferToOrder = ""
                    _TransferredFromOrderMaster.Details(idx).[ReadOnly](NameOf(IOrderDetail.TransferToOrderLineNumber)) = False
                    _TransferredFromOrderMaster.Details(idx).TransferToOrderLineNumber = 0
                End If
            Next

            If _NewOrderMaster IsNot Nothing Then
                For idx As Integer = _NewOrderMaster.Details.Count - 1 To 0 Step -1
                    If _NewOrderMaster.Details(idx).ObjectState = BusinessObjectState.Created Then
                        _NewOrderMaster.Details.RemoveAt(idx)
                    End If
                Next
            End If
        End Sub
        Private Function CreateNewDetailLine(ByRef orderMaster As API.OrderInfo.IOrderMaster,
                                             ByRef newOrderDetail As API.OrderInfo.IOrderDetail) As Boolean

            Dim result As Boolean = False

            If IsMasterProductTransfer Then
                newOrderDetail = orderMaster.Details.AddNew()

                newOrderDetail.TransferFromOrder = _OrderNumberFromWhichTransferred
                newOrderDetail.TransferFromOrderLineNumber = _OrderLineToBeTransferred
                newOrderDetail.ShipMasterCustomerID = XferToShipMasterCustomerId
                newOrderDetail.ShipSubCustomerID = XferToShipSubCustomerId
                newOrderDetail.ProductID = TransferToProductID
                newOrderDetail.IsProrationRequired = False

                If XferToNewProduct Then
                    newOrderDetail.[ReadOnly](NameOf(IOrderDetail.OrderDate)) = False
                    newOrderDetail.OrderDate = GetOrderDate()
                    newOrderDetail.[ReadOnly](NameOf(IOrderDetail.OrderDate)) = True

                    If newOrderDetail.CurrencyCode <> orderMaster.OrganizationInfo.CurrencyCodeString Then
                        SetOrderDetailExchangeRate(newOrderDetail)
                        UpdateAmountsAfterXRateChange(newOrderDetail)
                    End If
                End If
                Return Not orderMaster.IsDetailErrorExists
            End If
            orderMaster.NewTransferDetailCycleBeginDate = TransferDate
            orderMaster.NewTransferDetailCycleEndDate = NewEndDate
            result = orderMaster.AddSubProduct(TransferToProductID, _MainTransferredOrderDetailLine.RelatedLineNumber)

            For Each newOrderDetail In orderMaster.Details
                If newOrderDetail.RelatedLineNumber = _MainTransferredOrderDetailLine.RelatedLineNumber And
                    newOrderDetail.ObjectState = BusinessObjectState.Created Then
                    Exit For
                End If
            Next
            Return result
        End Function
        Private Sub UpdateComponentsInfoAfterTransfer()
            If XferToNewOrder Then
                _TransferredFromOrderMaster.ChangeDetailComponentsInfoOnTransfer(_MainTransferredOrderDetailLine.OrderLineNumber, 0, TransferDate)
                _NewOrderMaster.ChangeDetailComponentsInfoOnTransfer(0, _NewMainTransferToOrderLine.OrderLineNumber, TransferDate)
            Else
                _TransferredFromOrderMaster.ChangeDetailComponentsInfoOnTransfer(_MainTransferredOrderDetailLine.OrderLineNumber, _NewMainTransferToOrderLine.OrderLineNumber, TransferDate)
            End If
        End Sub
        Private Function SetMainTransferredDetailLineCycleEndDate() As Boolean
            Dim issues As ISubscriptionIssues

            issues = Me.GetCollection(NamespaceEnum.SubscriptionInfo, "SubscriptionIssues")

            'Determine the endDates for Original line
            If OriginalBeginDate > TransferDate Then
                'If OrderTransfer is performed in future set the Original End date to the Original Begin date
                If _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                    TransferredLineEndIssue = _MainTransferredOrderDetailLine.StartIssue
                    OriginalEndDate = _MainTransferredOrderDetailLine.CycleBeginDate
                Else
                    OriginalEndDate = _MainTransferredOrderDetailLine.CycleBeginDate
                End If
            Else
                If _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                    issues.Filter.Add("ProductID", CStr(_MainTransferredOrderDetailLine.ProductId))
                    issues.Fill()
                    For Each issue As ISubscriptionIssue In issues
                        If issue.IssueDate = NewBeginDate Then
                            Dim xFer As New ListDictionary
                            With xFer
                                .Add("ProductId", issue.ProductId)
                                .Add("IssueSeq", issue.IssueSeq - 1)
                            End With
                            If issues.FindObject(xFer) IsNot Nothing Then
                                TransferredLineEndIssue = issue.IssueSeq - 1
                            Else
                                TransferredLineEndIssue = issue.IssueSeq
                            End If
                            OriginalEndDate = GetEndDateForSubscriptionOrderLine(_MainTransferredOrderDetailLine.ProductId,
                                                    _MainTransferredOrderDetailLine.CycleBeginDate,
                                                    _MainTransferredOrderDetailLine.StartIssue,
                                                    TransferDate)
                            If OriginalEndDate = Date.MinValue Then
                                Return False
                            End If
                            Exit For
                        End If
                    Next
                Else
                    If (TransferDate.Day = Date.DaysInMonth(TransferDate.Year, TransferDate.Month)) Or TransferDate = OriginalBeginDate Then
                        OriginalEndDate = TransferDate
                    Else
                        OriginalEndDate = DateAdd(DateInterval.Day, -1, TransferDate)
                    End If
                End If
            End If
            Return True
        End Function
        Private Sub AssignDatesToXferredLines()
            'Assign EndIssue, if the line is a subscription
            If _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                _MainTransferredOrderDetailLine.[ReadOnly](NameOf(IOrderDetail.EndIssue)) = False
                _MainTransferredOrderDetailLine.EndIssue = TransferredLineEndIssue
            End If

            'Assign Original endDate to the original product
            _MainTransferredOrderDetailLine.PreventRecursion = True
            _MainTransferredOrderDetailLine.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
            _MainTransferredOrderDetailLine.CycleEndDate = OriginalEndDate
            _MainTransferredOrderDetailLine.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = True
            _MainTransferredOrderDetailLine.PreventRecursion = False

            'Assign the new endDate to the new product
            _NewMainTransferToOrderLine.PreventRecursion = True
            _NewMainTransferToOrderLine.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
            _NewMainTransferToOrderLine.CycleEndDate = NewEndDate
            _NewMainTransferToOrderLine.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = True

            'Grace Date on the New Detail line is set from the EndDate
            _NewMainTransferToOrderLine.[ReadOnly](NameOf(IOrderDetail.GraceDate)) = False
            _NewMainTransferToOrderLine.GraceDate = CDate(_NewMainTransferToOrderLine.CycleEndDate.AddMonths(_NewMainTransferToOrderLine.RateCodeItem.GraceUnits).ToShortDateString)
            _NewMainTransferToOrderLine.[ReadOnly](NameOf(IOrderDetail.GraceDate)) = True
            _NewMainTransferToOrderLine.PreventRecursion = False

            If CALNENIX.Common.Utilities.StringInArr(_MainTransferredOrderDetailLine.Subsystem, {"MBR", "SUB"}) Then
                Dim newOrder As API.OrderInfo.IOrderMaster = _NewMainTransferToOrderLine.OrderMaster
                Dim preventRecursion As Boolean

                For idx As Integer = 0 To newOrder.Details.Count - 1
                    If newOrder.Details(idx).CycleEndDate <> NewEndDate And
                        newOrder.Details(idx).OrderLineNumber <> _NewMainTransferToOrderLine.OrderLineNumber And
                        newOrder.Details(idx).RelatedLineNumber = _NewMainTransferToOrderLine.OrderLineNumber And
                        newOrder.Details(idx).ObjectState = BusinessObjectState.Created And
                        CALNENIX.Common.Utilities.StringInArr(newOrder.Details(idx).Subsystem, {"MBR", "SUB"}) Then

                        newOrder.Details(idx).[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
                        preventRecursion = newOrder.Details(idx).PreventRecursion
                        newOrder.Details(idx).PreventRecursion = True
                        newOrder.Details(idx).CycleEndDate = NewEndDate
                        newOrder.Details(idx).[ReadOnly](NameOf(IOrderDetail.GraceDate)) = False
                        newOrder.Details(idx).GraceDate = CDate(newOrder.Details(idx).CycleEndDate.AddMonths(newOrder.Details(idx).RateCodeItem.GraceUnits).ToShortDateString)
                        newOrder.Details(idx).PreventRecursion = preventRecursion
                        newOrder.Details(idx).IsProrationRequired = False
                    End If
                Next
                For idx As Integer = 0 To _TransferredFromOrderMaster.Details.Count - 1
                    With _TransferredFromOrderMaster.Details(idx)
                        If (.RelatedLineNumber = _OrderLineToBeTransferred Or
                            .OrderLineNumber = _OrderLineToBeTransferred) And
                            (.Subsystem = "MBR" Or .Subsystem = "SUB") Then
                            .PreventRecursion = True
                            .[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
                            .CycleEndDate = _MainTransferredOrderDetailLine.CycleEndDate
                            .[ReadOnly](NameOf(IOrderDetail.GraceDate)) = False
                            .GraceDate = OriginalEndDate
                            .[ReadOnly](NameOf(IOrderDetail.RenewalCreatedFlag)) = False
                            .RenewalCreatedFlag = False
                            .Description = .ParentProduct & " - " &
                                           .Product.ShortName & " " &
                                           .CycleBeginDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo) &
                                           " To " & .CycleEndDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo)
                        ElseIf .ObjectState = BusinessObjectState.Created And
                                (.Subsystem = "MBR" Or .Subsystem = "SUB") Then
                            .Description = .ParentProduct & " - " &
                                           .Product.ShortName & " " &
                                           .CycleBeginDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo) &
                                           " To " & .CycleEndDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo)
                        End If
                    End With
                Next

            Else
                AssignDatesToXferredCompLines()
            End If
        End Sub
        Private Sub AssignDatesToXferredCompLines()
            Dim endDate As Date, detail As IOrderDetail

            For idx As Integer = 0 To _OriginalOrderLines.Count - 1
                detail = _OriginalOrderLines(idx)

                If (detail.Subsystem = "MBR" Or detail.Subsystem = "SUB") And
                    detail.LineTypeCodeString = "IC" And
                    detail.CycleEndDate >= TransferDate Then

                    detail.LineStatusReasonCode.Code = "TRANSFER"
                    If XferToNewProduct = False Then
                        If TransferDate.Day = Date.DaysInMonth(TransferDate.Year, TransferDate.Month) Or
                            TransferDate = OriginalBeginDate Then
                            endDate = TransferDate
                        Else
                            endDate = DateAdd(DateInterval.Day, -1, TransferDate)
                        End If
                    Else
                        endDate = [Global].App.ServerDateTime.Date
                        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso
                            [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
                            endDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                        Else
                            endDate = GetOrderLineSalesDate()
                        End If
                    End If


                    If detail.CycleBeginDate > endDate Then endDate = detail.CycleBeginDate
                    If detail.Subsystem = "SUB" Then
                        endDate = GetEndDateForSubscriptionOrderLine(detail.ProductId, detail.CycleBeginDate,
                                                                    detail.StartIssue, TransferDate,
                                                                    detail.EndIssue)
                    End If
                    If detail.CycleBeginDate <= endDate Then
                        detail.PreventRecursion = True
                        detail.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
                        detail.[ReadOnly](NameOf(IOrderDetail.FulfillDate)) = False
                        detail.CycleEndDate = endDate
                        detail.FulfillDate = endDate
                        detail.PreventRecursion = False
                        detail.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = True
                        detail.[ReadOnly](NameOf(IOrderDetail.FulfillDate)) = True
                    End If
                End If
            Next
        End Sub
        Private Sub AssignNewXferToCompDates()
            If XferToNewProduct = False Then
                Dim orgOrderDetail As IOrderDetail,
                    newOrderDetail As IOrderDetail,
                    xferToBeginDate As Date

                For origIdx As Integer = 0 To _TransferredFromOrderMaster.Details.Count - 1

                    'Assign dates to XferTO component lines from Components of Xferred
                    'Dates based on the IC lines from Original Order ... LOOP through
                    'Original due to LINKING

                    For xferToIdx As Integer = 0 To _TransferToOrderMaster.Details.Count - 1
                        orgOrderDetail = _TransferredFromOrderMaster.Details(origIdx)
                        newOrderDetail = _TransferToOrderMaster.Details(xferToIdx)
                        If orgOrderDetail.TransferToOrder = newOrderDetail.OrderNumber And
                            orgOrderDetail.TransferToOrderLineNumber = newOrderDetail.OrderLineNumber And
                            newOrderDetail.SourceRow.RowState = DataRowState.Added Then

                            newOrderDetail.[ReadOnly](NameOf(IOrderDetail.OrderDate)) = False
                            newOrderDetail.OrderDate = orgOrderDetail.OrderDate
                            newOrderDetail.[ReadOnly](NameOf(IOrderDetail.PriceBeginDate)) = False
                            newOrderDetail.PriceBeginDate = orgOrderDetail.PriceBeginDate

                            If newOrderDetail.LineTypeCodeString = "IC" And
                                (newOrderDetail.Subsystem = "MBR" Or newOrderDetail.Subsystem = "SUB") And
                                orgOrderDetail.CycleEndDate > TransferDate Then

                                If newOrderDetail.Subsystem = "MBR" Then
                                    If orgOrderDetail.CycleEndDate >= newOrderDetail.CycleBeginDate Then
                                        newOrderDetail.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
                                        newOrderDetail.CycleEndDate = orgOrderDetail.CycleEndDate
                                        newOrderDetail.IsProrationRequired = False

                                        newOrderDetail.[ReadOnly](NameOf(IOrderDetail.CycleBeginDate)) = False
                                        newOrderDetail.CycleBeginDate = TransferDate
                                        newOrderDetail.IsProrationRequired = False

                                        newOrderDetail.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
                                        newOrderDetail.CycleEndDate = orgOrderDetail.CycleEndDate
                                        newOrderDetail.IsProrationRequired = False
                                    End If
                                Else
                                    If orgOrderDetail.CycleEndDate >= newOrderDetail.CycleBeginDate Then

                                        newOrderDetail.[ReadOnly](NameOf(IOrderDetail.CycleEndDate)) = False
                                        newOrderDetail.CycleEndDate = orgOrderDetail.CycleEndDate
                                        newOrderDetail.IsProrationRequired = False

                                        newOrderDetail.[ReadOnly](NameOf(IOrderDetail.EndIssue)) = False
                                        newOrderDetail.EndIssue = orgOrderDetail.EndIssue

                                        xferToBeginDate = GetStartDateForTransferToSubscription(newOrderDetail.ProductId)
                                        newOrderDetail.[ReadOnly](NameOf(IOrderDetail.CycleBeginDate)) = False
                                        newOrderDetail.CycleBeginDate = xferToBeginDate
                                        newOrderDetail.IsProrationRequired = False
                                    End If
                                End If

                                newOrderDetail.[ReadOnly](NameOf(IOrderDetail.GraceDate)) = False
                                newOrderDetail.GraceDate = orgOrderDetail.GraceDate
                            End If
                        End If
                    Next
                Next
            End If
        End Sub
        Private Function ProcessCycleBeginDateForNewOrder() As Boolean
            'Figuring out the CycleBeginDate for the new Order
            'If the transfer is done within the same cycle the Cycle Begin Date shouldn't change
            If _NewMainTransferToOrderLine.Subsystem = "SUB" Then

                If OriginalEndDate = OriginalBeginDate AndAlso
                    _TransferToProductID = _MainTransferredOrderDetailLine.ProductId Then
                    'Cases transfer from BB to BB with both products same. The EndDate remains the same as the BeginDate
                    _NewMainTransferToOrderLine.StartIssue = _MainTransferredOrderDetailLine.StartIssue
                    NewBeginDate = _MainTransferredOrderDetailLine.CycleBeginDate
                Else
                    Dim issues As ISubscriptionIssues
                    Dim startDate As Date = Date.MinValue

                    startDate = GetStartDateForTransferToSubscription()

                    issues = Me.GetCollection(NamespaceEnum.SubscriptionInfo, "SubscriptionIssues")

                    issues.Filter.Add("ProductID", CStr(_TransferToProductID))
                    issues.Fill()

                    For Each issue As ISubscriptionIssue In issues
                        If issue.IssueDate = startDate Then
                            Dim tempPreventRecursion As Boolean = False
                            tempPreventRecursion = _NewMainTransferToOrderLine.PreventRecursion
                            _NewMainTransferToOrderLine.PreventRecursion = True
                            _NewMainTransferToOrderLine.StartIssue = issue.IssueSeq
                            _NewMainTransferToOrderLine.PreventRecursion = tempPreventRecursion
                            'Set the New Begin Date with the StartIssue Date
                            NewBeginDate = startDate
                            Exit For
                        End If
                    Next
                End If
            Else

                'If xfer iS done on the first of the following month, the newBegin and NewEndDate should be the same
                If ((TransferDate.Day = Date.DaysInMonth(TransferDate.Year, TransferDate.Month) Or
                    TransferDate = OriginalBeginDate) And
                    TransferDate < NewEndDate And OriginalBeginDate < TransferDate) Then
                    NewBeginDate = DateAdd(DateInterval.Day, 1, TransferDate)
                Else
                    NewBeginDate = TransferDate
                End If
            End If

            If _TransferredFromOrderMaster.ValidationIssues.Count > 0 Then Return False

            Return True
        End Function
        Private Function GetEndDateForSubscriptionOrderLine(productId As Long, cycleBeginDate As DateTime, startIssue As Long,
                                                            asOfDate As Date, Optional ByRef SubscriptionIssue As Integer = -1) As Date
            Dim request As SimpleRequest = Nothing

            If TransferDate = cycleBeginDate AndAlso startIssue >= 0 Then
                SubscriptionIssue = CInt(startIssue)
                TransferredLineEndIssue = startIssue
                Return cycleBeginDate
            End If

            With New StringBuilder
                .Append(" SELECT ISSUE_DATE -1, ISSUE_SEQ -1 ")
                .Append(" FROM  SUB_ISSUE  (nolock)")
                .Append(" WHERE PRODUCT_ID =  ")
                .Append(productId)
                .Append(" AND   supplement_seq = 0  ")
                'Get the Issue SEQ which is +1 to the one retrieved
                .Append(" AND   ISSUE_SEQ = (  ")
                .Append(" select MAX(issue_SEQ) + 1 ")
                .Append(" FROM   sub_issue  (nolock)   ")
                .Append(" where  product_id = ")
                .Append(productId)
                'Following condition ensures the issue is  just before the ASOFDate
                If asOfDate = TransferDate Then
                    .Append(" and    issue_date <   ")
                Else
                    .Append(" and    issue_date < =  ")
                End If
                .Append(CALNENIX.Common.Functions.QuoteString(CStr(asOfDate)))
                .Append(" and  supplement_seq  = 0 ) ")

                request = New SimpleRequest("StartDate", .ToString, Nothing)
            End With

            Dim dSet As DataSet = ReturnDataTableQuerySimpleRequest(request)
            If dSet Is Nothing OrElse dSet.Tables.Count = 0 OrElse dSet.Tables(0).Rows.Count = 0 Then
                Return Date.MinValue
            Else
                SubscriptionIssue = CInt(dSet.Tables(0).Rows(0)(1))

                If asOfDate = TransferDate Then
                    TransferredLineEndIssue = CLng(dSet.Tables(0).Rows(0)(1))
                End If

                Return CDate(dSet.Tables(0).Rows(0)(0))
            End If

        End Function
        Private Function GetStartDateForTransferToSubscription(
                                                        Optional productID As Long = 0) As DateTime
            Dim request As SimpleRequest,
                xferOutIssue As OrderTransferIssue,
                dSet As DataSet,
                startDate As Date = Date.MaxValue

            request = Nothing

            If productID = 0 Then productID = TransferToProductID

            With New StringBuilder
                .Append(" SELECT ISSUE_DATE, ISSUE_SEQ ")
                .Append(" FROM  SUB_ISSUE  (nolock)")
                .Append(" WHERE PRODUCT_ID =  ")
                .Append(productID)
                .Append(" AND   supplement_seq = 0  ")
                'Get the Issue SEQ which ensures minimum Issue after the transfer Date
                .Append(" AND   ISSUE_SEQ = (  ")
                .Append(" select MIN(issue_SEQ) ")
                .Append(" FROM   sub_issue  (nolock)   ")
                .Append(" where  product_id = ")
                .Append(productID)
                'Following condition ensures the issue is on or after the transfer date
                .Append(" and    issue_date >=   ")
                .Append(CALNENIX.Common.Functions.QuoteString(CStr(TransferDate)))
                .Append(" and  supplement_seq  = 0 ")
                .Append(" and fulfill_date is null )")

                request = New SimpleRequest("StartDate", .ToString, Nothing)
            End With

            dSet = ReturnDataTableQuerySimpleRequest(request)
            If dSet Is Nothing OrElse dSet.Tables.Count = 0 OrElse dSet.Tables(0).Rows.Count = 0 Then
                startDate = Date.MinValue
            Else
                TransferToLineStartIssue = CLng(dSet.Tables(0).Rows(0)("ISSUE_SEQ"))
                startDate = CDate(dSet.Tables(0).Rows(0)("ISSUE_DATE"))
            End If

            If startDate = Date.MinValue OrElse
                startDate >= _MainTransferredOrderDetailLine.CycleEndDate Then
                xferOutIssue = GetOrderTransferIssue("NoUnfulfilledIssues")
                xferOutIssue.NoUnfulfilledIssues = True
                _MainTransferredOrderDetailLine.ValidationIssues.Add(xferOutIssue)
            End If

            Return startDate
        End Function
#End Region

    End Class

End Namespace
