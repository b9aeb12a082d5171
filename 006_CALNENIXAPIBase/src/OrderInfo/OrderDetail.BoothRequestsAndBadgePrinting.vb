' Handles booth assignment, detail-child cleanup, exhibition space credit transfers, badge
' printing and advertising checks for one order line, as a partial OrderDetail that overrides
' members of its generated base class. A booth request goes one of two ways. When the parent
' product enforces inventory, it is matched against the product's booth inventory; otherwise it is
' copied onto the line's own booth record. A successful assignment removes the request and may
' activate a pending exhibition line. Space credit transfers write a pair of records through
' CreateSpaceCreditRecord, one negative and one positive, on this line and on the linked line.
' Badge printing asks the reporting interface for a report URL, and only when one comes back does
' it update and save badge print counts.
Imports System.Text
Imports CALNENIX.API.Base.Shared
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.FacilityInfo

Imports CALNENIX.API.Generated.Shared
Imports CSLA
Imports System.Collections.Specialized
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.ThirdPartyInterfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports RowCountRequest = CALNENIX.SqlObjects.RowCountRequest

Namespace OrderInfo
    Partial Public Class OrderDetail
        Inherits Generated.OrderInfo.OrderDetail



        ''' <summary>
        ''' Assigns the booth named by one of this line's booth requests and returns True only when
        ''' a booth was actually set. When the parent detail's exhibition product enforces
        ''' inventory, the booth must exist in the product's inventory and carry no order number.
        ''' Otherwise the request's values are written straight onto this line's ProductBooth.
        ''' Either way, success removes the request and may promote the line from P to A.
        ''' </summary>
        Public Overrides Function AssignBoothRequestToOrder(ExhibitionBoothRequestId As Long) As Boolean
            Dim Assign As Boolean = False
            Dim CritList As New ListDictionary

            Dim oBoothRequest As IExhibitionBoothRequest
            ' A request id that is not in BoothRequests leaves this Nothing, and both branches
            ' then return False.
            oBoothRequest = BoothRequests.FindObject("ExhibitionBoothRequestId", ExhibitionBoothRequestId)

            Dim oProductBooth As IExhibitionProductBooth

            ' Any missing link in the ParentDetail, Product or ExhibitionProduct chain counts as
            ' "inventory not enforced" and sends control to the non-inventory branch below.
            If ParentDetail IsNot Nothing AndAlso ParentDetail.Product IsNot Nothing AndAlso ParentDetail.Product.ExhibitionProduct IsNot Nothing AndAlso ParentDetail.Product.ExhibitionProduct.EnforceInventoryFlag Then
                If oBoothRequest IsNot Nothing Then
                    With CritList
                        ' The inventory lookup matches on booth number and booth type code
                        ' together, so a booth number that exists under another type is not found.
                        .Add("BoothNumber", oBoothRequest.BoothNumber)
                        .Add("BoothTypeCode", oBoothRequest.BoothTypeCodeString)
                    End With


                    'Only find a booth that is available - don't assign one that is already assigned
                    oProductBooth = Product.Booths.FindObject(CritList)

                    If oProductBooth IsNot Nothing Then
                        ' A booth whose OrderNumber is Nothing or empty is still free. A booth
                        ' already tied to an order is found but left alone, so Assign stays False.
                        If oProductBooth.OrderNumber Is Nothing OrElse oProductBooth.OrderNumber = "" Then
                            BoothLocation = oProductBooth.LocationString
                            BoothNumber = oProductBooth.BoothNumber
                            Assign = True
                        End If
                    End If

                Else
                    Assign = False
                End If
            Else


                ' For non-inventory booths there is no shared inventory to search, so the line's
                ' own booth record is overwritten with the request's location, number, type and
                ' dimensions.
                oProductBooth = ProductBooth
                If oBoothRequest IsNot Nothing AndAlso oProductBooth IsNot Nothing Then

                    oProductBooth.Location.Code = oBoothRequest.LocationString
                    oProductBooth.BoothNumber = oBoothRequest.BoothNumber
                    oProductBooth.BoothTypeCode.Code = oBoothRequest.BoothTypeCodeString
                    oProductBooth.Length = oBoothRequest.Length
                    oProductBooth.Width = oBoothRequest.Width


                    BoothLocation = oProductBooth.LocationString
                    BoothNumber = oProductBooth.BoothNumber
                    ' The flag is held True only while BoothLength and BoothWidth are set, so
                    ' whatever checks it sees these two assignments as coming from a non-inventory
                    ' booth request. It is cleared straight after.
                    _RecalcBoothSizeForNonInvBooths = True
                    BoothLength = oBoothRequest.Length
                    BoothWidth = oBoothRequest.Width
                    _RecalcBoothSizeForNonInvBooths = False

                    Assign = True

                End If
            End If

            If Assign Then
                ' The request is removed only after a booth has been assigned, so a failed call
                ' leaves the request available for another try.
                BoothRequests.Remove(oBoothRequest)
                If ParentDetail IsNot Nothing Then
                    ' The line is activated only when the parent line is already active (A) and
                    ' this line is pending (P). The subsystem must be XBT, and a BOOTH-type line
                    ' must have a non-empty booth number.
                    If ParentDetail.LineStatusCodeString IsNot Nothing AndAlso ParentDetail.LineStatusCodeString = "A" AndAlso LineStatusCodeString = "P" Then
                        If Utilities.StringsEqual(Subsystem, "XBT") Then
                            If Not Utilities.StringsEqual(ProductTypeCodeString, "BOOTH") OrElse (BoothNumber.Length <> 0) Then
                                ' PreventRecursion is raised around the status assignment so that
                                ' setting LineStatusCode does not re-enter status-change handling
                                ' for this line.
                                PreventRecursion = True
                                LineStatusCode = LineStatusCode.List("A").ToCodeObject()
                                PreventRecursion = False
                            End If
                        End If

                    End If
                End If
            End If

            Return Assign
        End Function

        Public Overrides ReadOnly Property ProductBooths() As IExhibitionProductBooths
            Get

                Dim p = Product.Booths.Count

                Return MyBase.ProductBooths
            End Get
        End Property

        ''' <summary>
        ''' Assigns a specific inventory booth by its id and returns True when it is found. When the
        ''' parent's exhibition product does not enforce inventory, the method does nothing and
        ''' returns False. Unlike AssignBoothRequestToOrder, it does not check whether the booth
        ''' already has an order number.
        ''' </summary>
        Public Overrides Function AssignExhibitionBoothToOrder(ExhibitionProductBoothId As Long) As Boolean
            Dim Assign As Boolean = False

            If ParentDetail IsNot Nothing AndAlso ParentDetail.Product IsNot Nothing AndAlso ParentDetail.Product.ExhibitionProduct IsNot Nothing AndAlso ParentDetail.Product.ExhibitionProduct.EnforceInventoryFlag Then
                Dim oProductBooth As IExhibitionProductBooth
                oProductBooth = Product.Booths.FindObject("ExhibitionProductBoothId", ExhibitionProductBoothId)
                If oProductBooth IsNot Nothing Then
                    BoothLocation = oProductBooth.LocationString
                    BoothNumber = oProductBooth.BoothNumber
                    Assign = True

                End If


            End If
            Return Assign
        End Function

        ''' <summary>
        ''' Copies the details of an inventory booth into one of this line's booth requests, the
        ''' reverse of the request-to-booth copy in AssignBoothRequestToOrder. It returns True only
        ''' when the request exists and the booth id resolves to exactly one booth.
        ''' </summary>
        Public Overrides Function CopyBoothRequestInformation(ByVal BoothRequestId As Long, ByVal ProductBoothId As Long) As Boolean
            Dim Selected As Boolean = False
            Dim oBoothRequest As IExhibitionBoothRequest
            oBoothRequest = BoothRequests.FindObject("ExhibitionBoothRequestId", BoothRequestId)
            If oBoothRequest IsNot Nothing Then

                Dim oPotBoothColl As IExhibitionProductBooths
                ' A new collection is fetched and filled from the data store, filtered by the
                ' booth id, rather than searching Product.Booths. The booth therefore need not be
                ' part of this line's product.
                oPotBoothColl = GetCollection(Enumerations.NamespaceEnum.ExhibitionInfo, "ExhibitionProductBooths")

                With oPotBoothColl
                    .Filter.Add("ExhibitionProductBoothId", CStr(ProductBoothId))
                    .Fill()

                    ' Zero matches, or more than one, leaves the request unchanged and returns
                    ' False.
                    If .Count = 1 Then

                        oBoothRequest.Location.Code = .Item(0).LocationString
                        oBoothRequest.BoothNumber = .Item(0).BoothNumber
                        oBoothRequest.BoothTypeCode.Code = .Item(0).BoothTypeCodeString
                        oBoothRequest.Length = .Item(0).Length
                        oBoothRequest.Width = .Item(0).Width
                        ' SquareUnits is stored on the request as text in BoothSize.
                        oBoothRequest.BoothSize = CStr(.Item(0).SquareUnits)

                        Selected = True
                    End If
                End With
            End If

            Return Selected
        End Function

        ''' <summary>
        ''' Removes or detaches the child records that belong to this order line before the line
        ''' itself is deleted. Payment schedules and address histories go for every subsystem; the
        ''' rest depends on Subsystem. Every loop walks from the last index down to 0, so each
        ''' RemoveAt never shifts an item that has not been visited yet. For example, with 3 items,
        ''' indices 2, 1 and 0 are removed in turn.
        ''' </summary>
        Public Overrides Sub DeleteDetailChildren()

            Dim i As Integer

            ' Delete children of order detail
            i = PaymentSchedules.Count - 1
            Do While i >= 0
                PaymentSchedules.RemoveAt(i)
                i -= 1
            Loop

            i = AddressHistories.Count - 1
            Do While i >= 0
                AddressHistories.RemoveAt(i)
                i -= 1
            Loop

            ' Subsystem is upper-cased here, so the case labels match regardless of the stored
            ' case.
            Select Case Subsystem.ToUpper
                Case "MBR"
                    i = MembershipAssociates.Count - 1
                    Do While i >= 0
                        MembershipAssociates.RemoveAt(i)
                        i -= 1
                    Loop

                    i = MembershipSubscriptions.Count - 1
                    Do While i >= 0
                        ' Membership subscriptions are flagged for delete before they leave the
                        ' collection; the other child collections are only removed.
                        MembershipSubscriptions(i).IsMarkedForDelete = True
                        MembershipSubscriptions.RemoveAt(i)
                        i -= 1
                    Loop

                Case "MTG"

                    i = Badges.Count - 1
                    Do While i >= 0
                        Badges.RemoveAt(i)
                        i -= 1
                    Loop

                Case "XBT"
                    i = Badges.Count - 1
                    Do While i >= 0
                        Badges.RemoveAt(i)
                        i -= 1
                    Loop
                    ' Only booths tied to this exact line are touched: same product, order number
                    ' and order line number. Booths of other lines in the collection are skipped.
                    i = ProductBooths.Count - 1
                    Do While i >= 0
                        Dim oProductBooth As IExhibitionProductBooth
                        oProductBooth = ProductBooths(i)
                        If ProductId = oProductBooth.BoothProductId AndAlso OrderNumber = oProductBooth.OrderNumber AndAlso OrderLineNumber = oProductBooth.OrderLineNumber Then
                            ' Inventory booths are kept and returned to the pool by clearing their
                            ' order, customer and free-badge fields, which makes them pass the
                            ' empty-OrderNumber check in AssignBoothRequestToOrder again.
                            ' Non-inventory booths exist only for this line and are removed
                            ' outright.
                            If Product.ExhibitionProduct.EnforceInventoryFlag Then
                                oProductBooth.SetNull("OrderNumber")
                                oProductBooth.SetNull("OrderLineNumber")
                                oProductBooth.SetNull("MasterCustomerId")
                                oProductBooth.SetNull("SubCustomerId")
                                oProductBooth.SetNull("FreeBadges")
                            Else
                                ProductBooths.RemoveAt(i)
                            End If

                        End If

                        i -= 1
                    Loop

                Case "CRT"
                    'nothing qwuick fix
                Case "SUB"
                    'nothing qwuick fix
                Case "FND"
                    ' The fund-raising detail is cleared through its owning collection, after
                    ' checking that the container really is an IOrderFundRaisingDetails. RemoveAll
                    ' empties that whole container.
                    If OrderFundRaisingDetail IsNot Nothing AndAlso OrderFundRaisingDetail.Container IsNot Nothing AndAlso TypeOf (OrderFundRaisingDetail.Container) Is IOrderFundRaisingDetails Then
                        DirectCast(OrderFundRaisingDetail.Container, IOrderFundRaisingDetails).RemoveAll()
                    End If
                Case "FAC"
                    ' Food-service lines do not own their food records; the records live on the
                    ' parent detail's room reservation. They are therefore unlinked rather than
                    ' removed.
                    If Utilities.StringsEqual(ProductTypeCodeString, "FOODSERVICE") Then
                        Dim Colln As IFacilityRoomScheduleFoods
                        Colln = ParentDetail.RoomReservationInfo.FoodServices
                        i = Colln.Count - 1
                        Do While i >= 0

                            ' Matching is on OrderLineNumber alone, within the parent
                            ' reservation's food services.
                            If Colln.Item(i).OrderLineNumber = OrderLineNumber Then
                                Colln.Item(i).SetNull("OrderNumber")
                                Colln.Item(i).SetNull("OrderLineNumber")
                                'Facility Food 
                                Colln.Item(i).IsDeletedFromOrder = True
                                Colln.Item(i).LinkedToOrder = False

                            End If


                            i -= 1
                        Loop

                    End If
                    ' Fee lines drop every facility option attached to them.
                    If Utilities.StringsEqual(ProductTypeCodeString, "FEES") Then
                        i = FacilityOrderDetailOptions.Count - 1
                        Do While i >= 0


                            FacilityOrderDetailOptions.RemoveAt(i)


                            i -= 1
                        Loop
                    End If


                Case "INV"
                    'nothing qwuick fix
                Case "ADV"
                    ' Same container-based clearing as the FND case, for the advertising detail.
                    If OrderAdvertisingDetail IsNot Nothing AndAlso OrderAdvertisingDetail.Container IsNot Nothing AndAlso TypeOf (OrderAdvertisingDetail.Container) Is IOrderAdvertisingDetails Then
                        DirectCast(OrderAdvertisingDetail.Container, IOrderAdvertisingDetails).RemoveAll()
                    End If
                Case Else

            End Select
        End Sub

        ''' <summary>
        ''' Finds the subscription issue with the given issue and supplement sequence numbers on
        ''' this line's subscription product. It returns Nothing when the product or its
        ''' subscription product is missing, or when no issue matches both numbers.
        ''' </summary>
        Private Function GetASingleSubscriptionIssue(ByVal Issue As Long, ByVal Supplement As Long) As ISubscriptionIssue
            Dim oIssue As ISubscriptionIssue = Nothing

            If Product IsNot Nothing AndAlso Product.SubscriptionProduct IsNot Nothing Then
                Dim CritList As New ListDictionary

                With CritList
                    .Add("IssueSeq", Issue)
                    .Add("SupplementSeq", Supplement)
                End With

                oIssue = Product.SubscriptionProduct.Issues.FindObject(CritList)

            End If


            Return oIssue
        End Function

        ''' <summary>
        ''' Sets either the cycle end date (when DateType is "EndDate") or, for any other value, the
        ''' cycle begin date. The date comes from EndIssueInfo or StartIssueInfo, and a missing
        ''' issue info resets the date to Nothing. The Issue and Supplement arguments are not read
        ''' here.
        ''' </summary>
        Private Sub SetSubscriptionCycleDates(ByVal Issue As Long, ByVal Supplement As Long, ByVal DateType As String)

            ' The comparison is an exact, case-sensitive string match, so "enddate" falls through
            ' to the begin-date branch.
            If DateType = "EndDate" Then
                If EndIssueInfo Is Nothing Then
                    CycleEndDate = Nothing
                Else
                    CycleEndDate = EndIssueInfo.IssueEndDate
                End If
            Else  ' Start Date
                If StartIssueInfo Is Nothing Then
                    CycleBeginDate = Nothing
                Else
                    CycleBeginDate = StartIssueInfo.IssueDate
                End If
            End If
        End Sub

        ''' <summary>
        ''' Counts FAR_TXN rows for this order number and line number through a row-count request.
        ''' It returns 0 when the query fails or returns no rows, since cnt then keeps its default.
        ''' </summary>
        Private Function GetNumberOfTransactionsForOrderLine() As Long
            Dim cnt As Long

            Dim rrFAR As New RowCountRequest("FAR_TXN")
            rrFAR.Tables.Add("FAR_TXN", "FAR_TXN")
            rrFAR.QueryParameters.Add("FAR_TXN", "ORDER_NO", "ORDER_NO", OrderNumber)
            rrFAR.QueryParameters.Add("FAR_TXN", "ORDER_LINE_NO", "ORDER_LINE_NO", OrderLineNumber)

            Dim rqQuery As IQueryResult = App.Execute(rrFAR)
            If rqQuery.Success AndAlso rqQuery.DataSet.Tables(0).Rows.Count > 0 Then
                cnt = CType(rqQuery.DataSet.Tables(0).Rows(0)(0), Long)
            End If

            Return cnt
        End Function

        Public Overrides Function RemoveRateCodePackageComponents() As Boolean

        End Function

        ''' <summary>
        ''' Adds a new space credit to this line's ExhibitionSpaceCredits and fills it from the
        ''' arguments, with ActionCode set by code string. The record is returned unsaved, so the
        ''' caller can reach its LinkedOrderDetail, which the transfer methods use to write the
        ''' matching entry.
        ''' </summary>
        Public Overrides Function CreateSpaceCreditRecord(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ShowCode As String, ByVal LinkedOrderNo As String, ByVal LinkedOrderLineNo As Integer, ByVal LinkedShowCode As String, ByVal TxnDate As Date, ByVal FarTxnFlag As Boolean, ByVal ActionCode As String, ByVal CreditAmount As Decimal, ByVal Comments As String) As IExhibitionSpaceCredit
            Dim oSpaceCredit As IExhibitionSpaceCredit = Nothing

            oSpaceCredit = ExhibitionSpaceCredits.AddNew()

            With oSpaceCredit
                .MasterCustomerId = MasterCustomerId
                .SubCustomerId = SubCustomerId
                .ShowCode = ShowCode
                .LinkedOrderNumber = LinkedOrderNo
                .LinkedOrderLineNumber = LinkedOrderLineNo
                .LinkedShowCode = LinkedShowCode
                .TransactionDate = TxnDate
                .ARTransactionFlag = FarTxnFlag
                .ActionCode.Code = ActionCode
                .CreditAmount = CreditAmount
                .Comments = Comments
            End With

            Return oSpaceCredit
        End Function

        ''' <summary>
        ''' Moves credit from this line to a linked line and always returns True. This line gets a
        ''' "TRANSFER TO" record for the negated amount, and the linked line gets a "TRANSFER FROM"
        ''' record for the positive amount. For example, CreditAmount 250 writes -250 here and +250
        ''' on the linked line. Both records use the server date and a False AR flag, whatever
        ''' TxnDate and FarTxnFlag are passed.
        ''' </summary>
        Public Overrides Function TransferSpaceCreditsTo(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ShowCode As String, ByVal LinkedOrderNo As String, ByVal LinkedOrderLineNo As Integer, ByVal LinkedShowCode As String, ByVal TxnDate As Date, ByVal FarTxnFlag As Boolean, ByVal CreditAmount As Decimal, ByVal Comments As String) As Boolean
            Dim oSpaceCredit As IExhibitionSpaceCredit = Nothing
            Dim DefaultComments As Boolean = False

            ' Default text is built only when the caller gives none. DefaultComments then lets the
            ' linked line's record get its own mirrored wording instead of reusing this side's
            ' sentence.
            If Utilities.StringsEqual(Comments, "") Then
                Comments = "Credits were transferred to Order Number: " & LinkedOrderNo & ", Line Number: " & LinkedOrderLineNo & ", for show code: " & LinkedShowCode
                DefaultComments = True
            End If

            oSpaceCredit = CreateSpaceCreditRecord(MasterCustomerId, SubCustomerId, ShowCode, LinkedOrderNo, LinkedOrderLineNo, LinkedShowCode, App.ServerDateTime.Date, False, "TRANSFER TO", -CreditAmount, Comments)


            ' The second record is written only when the new credit resolves a LinkedOrderDetail
            ' from the link fields. Otherwise only this line's negative entry is created.
            If oSpaceCredit.LinkedOrderDetail IsNot Nothing Then
                If DefaultComments Then
                    Comments = "Credits were transferred from Order Number: " & OrderNumber & ", Line Number: " & OrderLineNumber & ", for show code: " & ShowCode
                End If
                ' On the linked side the roles swap: its show code is LinkedShowCode, and it links
                ' back to this order, this line and this ShowCode. Its customer comes from this
                ' line's ship-to customer.
                oSpaceCredit.LinkedOrderDetail.CreateSpaceCreditRecord(ShipMasterCustomerId, ShipSubCustomerId, LinkedShowCode, OrderNumber, OrderLineNumber, ShowCode, App.ServerDateTime.Date, False, "TRANSFER FROM", CreditAmount, Comments)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Mirror of TransferSpaceCreditsTo for credit coming into this line from another order
        ''' line. This line gets a "TRANSFER From" record for the positive amount, and the source
        ''' line gets a "TRANSFER To" record for the negated amount. For example, CreditAmount 100
        ''' writes +100 here and -100 on the source line. Always returns True.
        ''' </summary>
        Public Overrides Function TransferSpaceCreditsFrom(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ShowCodeFrom As String, ByVal OrderNoFrom As String, ByVal OrderLineNoFrom As Integer, ByVal ShowCodeTo As String, ByVal TxnDate As Date, ByVal FarTxnFlag As Boolean, ByVal CreditAmount As Decimal, ByVal Comments As String) As Boolean
            Dim oSpaceCredit As IExhibitionSpaceCredit = Nothing
            Dim DefaultComments As Boolean = False

            If Utilities.StringsEqual(Comments, "") Then
                Comments = "Credits were transferred from Order Number: " & OrderNoFrom & ", Line Number: " & OrderLineNoFrom & ", from show code: " & ShowCodeFrom
                DefaultComments = True
            End If

            ' This side's record is written for the ship-to customer and ShowCodeTo, linked to the
            ' source order, line and ShowCodeFrom. The MasterCustomerId and SubCustomerId
            ' arguments are not used for it.
            oSpaceCredit = CreateSpaceCreditRecord(ShipMasterCustomerId, ShipSubCustomerId, ShowCodeTo, OrderNoFrom, OrderLineNoFrom, ShowCodeFrom, App.ServerDateTime.Date, False, "TRANSFER From", CreditAmount, Comments)


            ' The source line's record is only written when the link resolves to an order detail.
            If oSpaceCredit.LinkedOrderDetail IsNot Nothing Then
                If DefaultComments Then
                    Comments = "Credits were transferred to Order Number: " & OrderNumber & ", Line Number: " & OrderLineNumber & ", for show code: " & ShowCodeTo
                End If
                oSpaceCredit.LinkedOrderDetail.CreateSpaceCreditRecord(ShipMasterCustomerId, Me.ShipSubCustomerId, ShowCodeFrom, OrderNumber, OrderLineNumber, ShowCodeTo, App.ServerDateTime.Date, False, "TRANSFER To", -CreditAmount, Comments)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Builds meeting badge report parameters, asks the reporting interface for a report URL
        ''' and returns it, using a report name chosen per line by GetReportName. Print counts and
        ''' dates are updated and saved only when a non-empty URL comes back. A positive
        ''' BadgeSequence updates that one badge; any other value updates every badge on the line.
        ''' </summary>
        Public Overrides Function PrintMTGBadges(ByVal BadgeSequence As String) As String

            Dim Params As New System.Collections.Specialized.NameValueCollection
            Dim URL As String
            Dim ReportName As String = ""

            With Params
                .Add("ParentProduct", ParentProduct)
                .Add("ProductCode", ProductCode)
                .Add("OrderNo", OrderNumber)
                .Add("OrderLineNo", OrderLineNumber)
                .Add("BadgeSeq", BadgeSequence)
                .Add("OrgId", BusinessContext.OrgId)
                .Add("OrgUnitId", BusinessContext.OrgUnitId)
            End With
            ReportName = GetReportName(OrderNumber, OrderLineNumber)

            URL = BusinessObjectsInterface.ShowReport(BusinessContext.OrgId, BusinessContext.OrgUnitId, ReportName, Params, False, "", "", "", "", "", Nothing)

            If URL <> "" Then

                ' BadgeSequence is a string compared with a number here, so it relies on implicit
                ' numeric conversion.
                If BadgeSequence > 0 Then
                    Dim oBadge As IOrderDetailBadge

                    ' A sequence that matches no badge still returns the URL, but no print count
                    ' changes.
                    oBadge = Badges.FindObject("BadgeSeq", Integer.Parse(BadgeSequence))
                    If oBadge IsNot Nothing Then
                        oBadge.PrintCount += 1
                        oBadge.PrintDate = App.ServerDateTime.Date
                    End If
                Else
                    Dim oBadge As IOrderDetailBadge
                    For Each oBadge In Badges
                        oBadge.PrintCount += 1
                        oBadge.PrintDate = App.ServerDateTime.Date
                    Next
                End If

                ' Save runs whenever a URL was returned, even if no badge was found to update.
                Badges.Save()
            End If

            Return URL
        End Function
        ''' <summary>
        ''' Looks up the meeting badge report name for an order line by joining the line to its
        ''' badges and their badge configuration. The name is 'MTG681OL_' plus the badge size code,
        ''' with '_I' appended when the configuration shows a registrant photo or a logo. For
        ''' example, a size code of "A" with the logo flag 'Y' gives MTG681OL_A_I. Only the first
        ''' returned row is used, and Nothing is returned when the query yields no rows.
        ''' </summary>
        Private Function GetReportName(ByVal OrderNo As String, ByVal OrderLineNo As Integer) As String
            Dim sb As New StringBuilder
            Dim ReqSet As New RequestSet
            Dim dsResult As New DataSet
            Dim sReportName As String = Nothing

            sb = New StringBuilder
            With sb
                .Append(" SELECT case when BC.DISPLAY_REGISTRANT_PHOTO_FLAG ='Y' or BC.DISPLAY_LOGO_FLAG ='Y' THEN 'MTG681OL_'+BC.BADGE_SIZE_CODE+'_I'  ")
                .Append("Else 'MTG681OL_'+BC.BADGE_SIZE_CODE")
                .Append(" END as Report_Name")
                .Append("  from ORDER_DETAIL OD LEFT outer join  ORDER_DETAIL_BADGE B on (B.ORDER_NO = od.ORDER_NO and B.ORDER_LINE_NO=od.ORDER_LINE_NO) ")
                .Append(" LEFT OUTER JOIN MTG_BADGE_CONFIG_MASTER BC ON (b.MTG_BADGE_CONFIG_MASTER_ID =BC.MTG_BADGE_CONFIG_MASTER_ID ) ")
                ' Org, org unit and order number go through Functions.QuoteString before being
                ' concatenated into the SQL. The line number is numeric and is appended as is.
                .Append(" WHERE OD.ORG_ID=" & Functions.QuoteString(BusinessContext.OrgId))
                .Append(" AND OD.Org_Unit_Id = " & Functions.QuoteString(BusinessContext.OrgUnitId))
                .Append(" And od.Order_no = " & Functions.QuoteString(OrderNo))
                .Append(" and od.order_line_no = " & OrderLineNo)
            End With
            Dim sr As New SimpleRequest("ReportName", sb.ToString, Nothing)
            ReqSet.Add(sr)

            dsResult = GetDataSet(ReqSet)

            If dsResult IsNot Nothing AndAlso dsResult.Tables.Count > 0 AndAlso dsResult.Tables(0).Rows.Count > 0 Then
                sReportName = dsResult.Tables(0).Rows(0)("Report_Name")
            End If

            Return sReportName
        End Function

        ''' <summary>
        ''' Exhibition counterpart of PrintMTGBadges: it uses the fixed XBT681OL report and also
        ''' passes the org country code and a batch-report flag. The print-count update and the save
        ''' follow the same rules: a positive BadgeSequence updates one badge, any other value
        ''' updates all of them, and nothing changes when the URL is empty.
        ''' </summary>
        Public Overrides Function PrintXBTBadges(ByVal BadgeSequence As String, ByVal OrgCountryCode As String, ByVal IsBatchReport As String) As String
            Dim Params As New NameValueCollection
            Dim URL As String = ""

            With Params

                .Add("Order_No", OrderNumber)
                .Add("Order_Line_No", OrderLineNumber)
                .Add("Badge_SeqNo", BadgeSequence)
                .Add("Org_Id", BusinessContext.OrgId)
                .Add("Org_Unit_Id", BusinessContext.OrgUnitId)
                .Add("Org_Country_Code", OrgCountryCode)
                .Add("Is_BatchReport", IsBatchReport)
            End With
            URL = BusinessObjectsInterface.ShowReport(BusinessContext.OrgId, BusinessContext.OrgUnitId, "XBT681OL", Params, False, "", "", "", "", "", Nothing)

            If URL <> "" Then

                If BadgeSequence > 0 Then
                    Dim oBadge As IOrderDetailBadge

                    oBadge = Badges.FindObject("BadgeSeq", Integer.Parse(BadgeSequence))
                    If oBadge IsNot Nothing Then
                        oBadge.PrintCount += 1
                        oBadge.PrintDate = App.ServerDateTime.Date
                    End If
                Else
                    Dim oBadge As IOrderDetailBadge
                    For Each oBadge In Badges
                        oBadge.PrintCount += 1
                        oBadge.PrintDate = App.ServerDateTime.Date
                    Next
                End If

                Badges.Save()
            End If

            Return URL
        End Function

        ''' <summary>
        ''' Runs the advertising-specific checks when an advertising line's status changes. It
        ''' returns False and records an InvalidStatusChangeIssue when a restricted product has
        ''' fewer units left than the order quantity. For example, a restriction of 10 with 3
        ''' remaining and an order quantity of 5 fails. When the check passes and the order has a
        ''' contract, the line's earned pages and frequency credits are added to that contract.
        ''' </summary>
        Private Function SetADVValuesAfterLineStatusChange() As Boolean
            Dim Result As Boolean = True

            If Product.AdvertisingProduct.RestrictedSaleQuantity > 0 _
            AndAlso Product.AdvertisingProduct.RestrictedRemainingForSaleQuantity < OrderQuantity Then
                ' The issue is recorded with the new status description and the line's previous
                ' status, read from OrderMaster.PreservedOrderDetails, so the message can show
                ' both values.
                InvalidStatusChangeIssue.Add(Me, _
                                             UniqueKey, "LineStatusCode", LineStatusCode.Description, LineStatusCode.List.Item(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber)).Description, "The order quantity exceeds the quantity of product available for sale. The order line cannot be activated.")
                Result = False

            End If

            If Result = True AndAlso OrderMaster.AdvertisingContractId > 0 Then

                If OrderAdvertisingDetail IsNot Nothing Then
                    ' EarnedPagePercent is a percentage, so it is divided by 100 before being
                    ' added. For example, 50 adds 0.5 earned pages.
                    OrderMaster.AdvertisingContract.EarnedPages += OrderAdvertisingDetail.EarnedPagePercent / 100
                    OrderMaster.AdvertisingContract.ActualFrequency += OrderAdvertisingDetail.FrequencyCreditQuantity
                End If

            End If

            Return Result
        End Function

        ''' <summary>
        ''' Decides whether this line's advertising media may be sold on the order. The media must
        ''' exist and be active. Without a contract on the order it is then valid. With a contract,
        ''' it is valid when the contract lists no media, when the media does not require a
        ''' contract, or when the contract's media list has an active entry whose MediaCode equals
        ''' ParentProduct.
        ''' </summary>
        Private Function IsAdvertisingMediaValid() As Boolean
            Dim oMediaListItem As IAdvertisingContractMedia
            Dim AdvtValid As Boolean = False
            oMediaListItem = Nothing

            ' ParentProduct is filled from the product when it is still empty, because the
            ' contract media lookup below matches MediaCode against ParentProduct.
            If AdvertisingMedia Is Nothing And Product IsNot Nothing AndAlso ParentProduct.Length = 0 Then
                Me.ParentProduct = Me.Product.ParentProduct
            End If


            ' With no contract on the order (AdvertisingContractId 0), any active media is
            ' accepted.
            If (Not AdvertisingMedia Is Nothing AndAlso AdvertisingMedia.ActiveFlag = True AndAlso OrderMaster.AdvertisingContractId = 0) Then
                AdvtValid = True
            End If

            If Not AdvertisingMedia Is Nothing AndAlso AdvertisingMedia.ActiveFlag = True AndAlso AdvtValid = False Then
                If OrderMaster.AdvertisingContract.MediaList.Count = 0 Then
                    AdvtValid = True
                Else
                    If AdvertisingMedia.RequiresContractFlag = False Then
                        AdvtValid = True
                    Else
                        oMediaListItem = OrderMaster.AdvertisingContract.MediaList.FindObject("MediaCode", Me.ParentProduct)
                        If Not oMediaListItem Is Nothing AndAlso oMediaListItem.Media.ActiveFlag Then
                            AdvtValid = True
                        End If

                    End If
                End If
            End If

            Return AdvtValid
        End Function

        ''' <summary>
        ''' Setting this to True on a line with an advertising detail recomputes the order's lines
        ''' for the current rate card year code, with change notifications on the container and
        ''' parent turned off during the recompute. The flag is then reset, so it reads False
        ''' afterward. Setting False only stores the value.
        ''' </summary>
        Public Overrides Property IsADVRateCardChanged() As Boolean
            Get
                Return _IsADVRateCardChanged
            End Get

            Set(ByVal Value As Boolean)

                _IsADVRateCardChanged = Value

                If _IsADVRateCardChanged AndAlso OrderAdvertisingDetail IsNot Nothing Then
                    ' Notifications are switched off before RecomputeOrderLines and back on after
                    ' it, so the many property changes made during the recompute do not each raise
                    ' notifications. Both switches must stay paired on every path through this
                    ' block.
                    Container.DisableNotifyPropertyChange(True)
                    If ParentObject IsNot Nothing Then
                        ParentObject.DisableNotifyPropertyChange = True
                    End If
                    OrderMaster.RecomputeOrderLines("AdvertisingRateCardYearCode", OrderAdvertisingDetail.AdvertisingRateCardYearCodeString, OrderLineNumber)

                    _IsADVRateCardChanged = False

                    Container.DisableNotifyPropertyChange(False)
                    If ParentObject IsNot Nothing Then
                        ParentObject.DisableNotifyPropertyChange = False
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' Reprices the line after the advertising rate card year changes and returns the result of
        ''' RecalculatePricing. Any pending direct price update flag is cleared first, so the
        ''' recalculation runs without that flag set.
        ''' </summary>
        Public Overrides Function OnAdvertisingRateCardYearChange() As Boolean
            Dim bResult As Boolean = False

            If Me.IsDirectPriceUpdate = True Then
                Me.IsDirectPriceUpdate = False
            End If

            bResult = Me.RecalculatePricing()

            Return bResult
        End Function

    End Class


End Namespace
