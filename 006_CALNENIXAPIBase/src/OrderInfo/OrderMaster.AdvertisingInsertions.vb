' Holds the advertising behaviour of an order master: it stamps invoice print dates, copies values
' from the linked advertising contract, checks the order against that contract, and builds
' insertion lines. CreateDuplicateInsertionOrders routes each request by option. The
' one-order-per-insertion option calls back into it with the all-insertions option once per issue,
' term or count. That option adds a sibling order to the container and runs AddToCurrentOrder on
' it. Lines are created through CreateInsertionDetailsHelper, which reads the main product from
' htProducts key 0 and subproducts from keys 1 onward. "ISSUE_BASED" and "TERM_BASED", compared
' upper-cased, decide whether StringObjects pairs are read as issue/supplement sequences or as
' begin/end dates.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Common.Utilities
Imports System.ComponentModel

Namespace OrderInfo
Partial Public Class OrderMaster
    Inherits Generated.OrderInfo.OrderMaster


#Region " Public & Friend Methods "
    ''' <summary>
    ''' For each detail that already has an invoice number, lifts the object-level and schema update
    ''' read-only flags on InvoicePrintDate, stamps the server time and restores both flags, so the
    ''' field is writable only for this assignment. Details with an empty invoice number are
    ''' skipped, and the function returns True in every case.
    ''' </summary>
    Public Overrides Function UpdateOrderDetailsInvoicePrintDate() As Boolean

        Dim objCurrentDetail As IOrderDetail
        For Each objCurrentDetail In Me.Details

            If objCurrentDetail.InvoiceNumber.Length > 0 Then
                objCurrentDetail.ReadOnly("InvoicePrintDate") = False
                objCurrentDetail.Schema.Item("InvoicePrintDate").IsReadOnly.OnUpdate = False
                objCurrentDetail.InvoicePrintDate = App.ServerDateTime
                objCurrentDetail.ReadOnly("InvoicePrintDate") = True
                objCurrentDetail.Schema.Item("InvoicePrintDate").IsReadOnly.OnUpdate = True
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Copies customers, bill address, rate settings and PO number from the linked contract onto
    ''' this order. Each value is copied only when the contract holds one (a non-empty string or a
    ''' positive id), so an empty contract field never clears what the order already has. Master and
    ''' sub ids are copied as a pair, gated on the master id alone.
    ''' </summary>
    Public Sub SetAdvertisingContractValues()
        Dim objDetail As IOrderDetail = Nothing
        ' _PreventRecursion stays False only around the three customer-pair assignments and is set
        ' back to True before addresses and rates are copied, so moving an assignment across that
        ' reset changes which flag value it runs under.
        Me._PreventRecursion = False

        If Me.AdvertisingContract.BillMasterCustomerId.Length > 0 Then
            Me.BillMasterCustomerId = Me.AdvertisingContract.BillMasterCustomerId
            Me.BillSubCustomerId = Me.AdvertisingContract.BillSubCustomerId
        End If

        ' The contract's advertiser becomes the order's ship customer.
        If Me.AdvertisingContract.AdvertiserMasterCustomerId.Length > 0 Then
            Me.ShipMasterCustomerId = Me.AdvertisingContract.AdvertiserMasterCustomerId
            Me.ShipSubCustomerId = Me.AdvertisingContract.AdvertiserSubCustomerId
        End If


        If Me.AdvertisingContract.AgencyMasterCustomerId.Length > 0 Then
            Me.AdvertisingAgencyMasterCustomerId = Me.AdvertisingContract.AgencyMasterCustomerId
            Me.AdvertisingAgencySubCustomerId = Me.AdvertisingContract.AgencySubCustomerId
        End If
        Me._PreventRecursion = True

        ' A contract address id of 0 leaves the order's current bill address in place.
        If Me.AdvertisingContract.ContractBillAddressId > 0 Then
            Me.BillAddressId = Me.AdvertisingContract.ContractBillAddressId
        End If

        ' The presence test reads the string form of the code, while the typed
        ' ContractBillAddressTypeCode is what gets assigned; the rate card year follows the same
        ' pattern.
        If Me.AdvertisingContract.ContractBillAddressTypeCodeString.Length > 0 Then
            Me.BillAddressTypeCode = Me.AdvertisingContract.ContractBillAddressTypeCode
        End If

        If Me.AdvertisingContract.RateCardYearCodeString.Length > 0 Then
            Me.AdvertisingRateCardYearCode = Me.AdvertisingContract.RateCardYearCode
        End If

        ' Only the Code of the order's existing RateStructure object is replaced; the object
        ' itself is kept.
        If Me.AdvertisingContract.RateStructureString.Length > 0 Then
            Me.RateStructure.Code = Me.AdvertisingContract.RateStructureString
        End If

        ' Existing orders have their ADV-subsystem lines re-rated after the new rate values are in
        ' place; new orders skip this. The walk runs from the last index down to 0 and ignores
        ' null entries.
        If Not Me.IsNewObjectFlag Then
            For idx As Long = Me.Details.Count - 1 To 0 Step -1
                objDetail = DirectCast(Me.Details.Item(CInt(idx)), IOrderDetail)
                If Not objDetail Is Nothing Then
                    If StringsEqual(objDetail.Subsystem, "ADV") Then
                        objDetail.SetRateCodeForAdvertising()
                    End If
                End If
            Next

        End If

        ' The PO number is copied last, after re-rating, and only when the contract has one.
        If Me.AdvertisingContract.PONumber.Length > 0 Then
            Me.PONumber = Me.AdvertisingContract.PONumber
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the contract lists no media, so any product is accepted. Otherwise every
    ''' detail's ParentProduct must match a MediaCode in the contract's media list, and the first
    ''' miss ends the scan with False. If media are listed but the order has no details, the result
    ''' stays False. For example, media {A, B} with details whose parent products are A and C gives
    ''' False at the second detail.
    ''' </summary>
    Private Function IsAdvertisingContractMediaValid() As Boolean
        Dim blnValid As Boolean = False

        If Me.AdvertisingContract.MediaList.Count = 0 Then
            blnValid = True
        ElseIf Me.Details.Count > 0 Then
            Dim objContractMedia As IAdvertisingContractMedia = Nothing
            blnValid = True

            For Each objDetail As IOrderDetail In Me.Details
                objContractMedia = DirectCast(Me.AdvertisingContract.MediaList.FindObject("MediaCode", objDetail.ParentProduct), IAdvertisingContractMedia)
                If objContractMedia Is Nothing Then
                    blnValid = False
                    Exit For
                End If
            Next
        End If

        Return blnValid
    End Function
    ''' <summary>
    ''' Checks one customer role against the contract: "BILLCUSTOMER" compares the bill ids, and
    ''' "SHIPCUSTOMER" compares the ship ids with the contract's advertiser. An order with no master
    ''' id for that role passes; otherwise both master and sub must match, so order "C1"/0 against
    ''' contract "C1"/1 gives False. Any other role string returns False.
    ''' </summary>
    Private Function IsAdvertisingContractCustomerValid(ByVal strCustomer As String) As Boolean

        Dim blnValid As Boolean = False

        Select Case strCustomer
            Case "BILLCUSTOMER"
                If Me.BillMasterCustomerId.Length > 0 Then
                    If (Me.BillMasterCustomerId = Me.AdvertisingContract.BillMasterCustomerId) AndAlso (Me.BillSubCustomerId = Me.AdvertisingContract.BillSubCustomerId) Then
                        blnValid = True
                    End If
                Else
                    blnValid = True
                End If

            Case "SHIPCUSTOMER"
                If Me.ShipMasterCustomerId.Length > 0 Then
                    If (Me.ShipMasterCustomerId = Me.AdvertisingContract.AdvertiserMasterCustomerId) AndAlso (Me.ShipSubCustomerId = Me.AdvertisingContract.AdvertiserSubCustomerId) Then
                        blnValid = True
                    End If
                Else
                    blnValid = True
                End If

        End Select

        Return blnValid
    End Function
    ''' <summary>
    ''' Locks AdvertisingContractId once a positive contract id is set; nothing here unlocks it, and
    ''' an id of 0 leaves the lock as it was.
    ''' </summary>
    Private Sub SetADVReadOnlyFields()

        If Me.AdvertisingContractId > 0 Then
            Me.ReadOnly("AdvertisingContractId") = True
        End If

    End Sub


#End Region

#Region " Order Duplication "
    ''' <summary>
    ''' Fills the order's first line, and for issue or term media further copies of it, with
    ''' insertion data. Returns False only when there are no details or the first detail has no
    ''' Product. Otherwise it returns True, even when strObjectsProdElements is empty and no line
    ''' changes.
    ''' </summary>
    Public Overrides Function CreateInsertionDetails(ByVal strObjectsProdElements As StringObjects, _
                                            ByVal strObjectsSurchargeIds As StringObjects, _
                                            ByVal mediaType As String, _
                                            ByVal AdvId As Long, _
                                            ByVal AdvText As String) As Boolean
        'The strObjectsProdElements contains  the following based on mediaType ..
        '                                   ISSUE_BASED: IssueSeq / Supplement Seq
        '                                   TERM_BASED: BeginDate, EndDate
        'The strObjectsSurchargeIDs are the ChildProductREVs and 'DISCOUNT=' products
        'that are associated to the ParentProducts
        Dim blnCreated As Boolean = False
        Dim intLoop As Integer
        Dim intLoopPd As Integer
        Dim lngNewProductId As Long = 0
        Dim objDetail As IOrderDetail = Nothing
        Dim idx As Integer = 0

        If Me.Details.Count > 0 Then
            If Not Me.Details(0).Product Is Nothing Then
                blnCreated = True

                Select Case mediaType.ToUpper
                    Case "ISSUE_BASED", "TERM_BASED"
                        'Since Issue Based / Term Based are currently setup to 
                        'Create one order line per media/product, the insertions
                        'must be created at the product level
                        'Get the ProductId (at this position in the Order (1st item))
                        lngNewProductId = Me.Details(0).ProductId
                        ' Each element yields one line: element 0 reuses Details(0), and later
                        ' elements add a detail with the ProductId taken from the first line. idx
                        ' advances in step with intLoop, so idx = 0 marks the first line.
                        For intLoop = 0 To strObjectsProdElements.Count - 1
                            If idx = 0 Then
                                objDetail = Me.Details(0)
                            Else
                                objDetail = Me.Details.AddNew()
                                objDetail.ProductId = lngNewProductId
                            End If
                            'Set the IssueSeq/SupplementSeq or BegEndDates at detail level
                            If StringsEqual(mediaType.ToUpper, "ISSUE_BASED") Then
                                If Not objDetail.OrderAdvertisingDetail Is Nothing Then
                                    ' Value1 and Value2 go through CLng here and CDate in the term
                                    ' branch, so text that is not a number or date throws
                                    ' InvalidCastException.
                                    objDetail.OrderAdvertisingDetail.IssueSeq = CLng(strObjectsProdElements(intLoop).Value1)
                                    objDetail.OrderAdvertisingDetail.SupplementSeq = CLng(strObjectsProdElements(intLoop).Value2)
                                End If
                            Else
                                ' Cycle dates are set on the detail itself, not on the advertising
                                ' detail, so they are applied even when OrderAdvertisingDetail is
                                ' Nothing.
                                objDetail.CycleBeginDate = CDate(strObjectsProdElements(intLoop).Value1)
                                objDetail.CycleEndDate = CDate(strObjectsProdElements(intLoop).Value2)
                            End If
                            If Not objDetail.OrderAdvertisingDetail Is Nothing Then
                                ' Advertisement id and text are applied only when supplied (a
                                ' positive id or non-empty text), so blank arguments keep existing
                                ' values.
                                If AdvId > 0 Then
                                    objDetail.OrderAdvertisingDetail.AdvertisementId = AdvId
                                End If

                                If AdvText.Length > 0 Then
                                    objDetail.OrderAdvertisingDetail.AdvertisementText = AdvText
                                End If
                            End If

                            For intLoopPd = 0 To strObjectsSurchargeIds.Count - 1

                                ' A surcharge whose Value2 reads "TRUE" in any case is attached
                                ' only to the first line; all others go on every line. With three
                                ' issues and surcharges (101,"True") and (102,"False"), line one
                                ' gets 101 and 102, while lines two and three get only 102.
                                If StringsEqual(strObjectsSurchargeIds(intLoopPd).Value2.ToString.ToUpper, "TRUE") Then
                                    If idx = 0 Then
                                        ' Value1 is parsed as Integer before widening to Long, so
                                        ' non-numeric text or ids beyond the Integer range throw.
                                        Me.AddSubProduct(CLng(Integer.Parse(strObjectsSurchargeIds(intLoopPd).Value1)), objDetail.OrderLineNumber)
                                    End If
                                Else
                                    Me.AddSubProduct(CLng(Integer.Parse(strObjectsSurchargeIds(intLoopPd).Value1)), objDetail.OrderLineNumber)
                                End If
                            Next
                            idx = idx + 1
                            objDetail = Nothing
                        Next

                    Case Else
                        'Other media types
                        objDetail = Me.Details(0)
                        If Not objDetail.OrderAdvertisingDetail Is Nothing Then
                            If AdvId > 0 Then
                                objDetail.OrderAdvertisingDetail.AdvertisementId = AdvId
                            End If
                            If AdvText.Length > 0 Then
                                objDetail.OrderAdvertisingDetail.AdvertisementText = AdvText
                            End If
                        End If
                        For intLoopPd = 0 To strObjectsSurchargeIds.Count - 1
                            Me.AddSubProduct(CLng(Integer.Parse(strObjectsSurchargeIds(intLoopPd).Value1)), objDetail.OrderLineNumber)
                        Next
                        objDetail = Nothing
                End Select
            End If
        End If

        Return blnCreated

    End Function

    ''' <summary>
    ''' Entry point for duplicating insertions: returns the chosen routine's result, or False for an
    ''' option not listed. The add-to-current path receives neither the bill customer nor the
    ''' contract id.
    ''' </summary>
    Public Overrides Function CreateDuplicateInsertionOrders(ByVal CreateInsertionOption As DuplicateInsertionOrderCreationOption, _
                                            ByVal strBillMasterId As String, _
                                            ByVal intBillSubId As Integer, _
                                            ByVal strAdvertiserMasterId As String, _
                                            ByVal intAdvertiserSubId As Integer, _
                                            ByVal strAgencyMasterId As String, _
                                            ByVal intAgencySubId As Integer, _
                                            ByVal intAdvertisementId As Integer, _
                                            ByVal blnCopyProdServices As Boolean, _
                                            ByVal blnCopySalesReps As Boolean, _
                                            ByVal blnReCalcRateStructure As Boolean, _
                                            ByVal htProducts As Hashtable, _
                                            ByVal strObjectsIssueSeq As StringObjects, _
                                            ByVal strObjectsTermDates As StringObjects, _
                                            ByVal intNumberOfInsertions As Integer, _
                                            ByVal strMediaType As String, _
                                            ByVal blnIsClassifiedAd As Boolean, _
                                            ByVal strObjectsClassifiedAdvertisers As StringObjects, _
                                            ByVal intContractId As Integer) As Boolean
        Dim blnCreated As Boolean = False

        Select Case CreateInsertionOption
            Case DuplicateInsertionOrderCreationOption.AddToCurrentOrder
                blnCreated = CreateDuplicateInsertionDetailLines(strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, blnReCalcRateStructure, htProducts, strObjectsIssueSeq, strObjectsTermDates, intNumberOfInsertions, strMediaType, blnIsClassifiedAd, strObjectsClassifiedAdvertisers)
            Case DuplicateInsertionOrderCreationOption.NewOrderForAllInsertions
                blnCreated = CreateDuplicateNewOrderForAllInsertionLines(strAdvertiserMasterId, intAdvertiserSubId, strBillMasterId, intBillSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, blnReCalcRateStructure, htProducts, strObjectsIssueSeq, strObjectsTermDates, intNumberOfInsertions, strMediaType, blnIsClassifiedAd, strObjectsClassifiedAdvertisers, intContractId)
            Case DuplicateInsertionOrderCreationOption.NewOrderForEachInsertion
                blnCreated = CreateDuplicateNewOrderForEachInsertionLine(strAdvertiserMasterId, intAdvertiserSubId, strBillMasterId, intBillSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, blnReCalcRateStructure, htProducts, strObjectsIssueSeq, strObjectsTermDates, intNumberOfInsertions, strMediaType, blnIsClassifiedAd, strObjectsClassifiedAdvertisers, intContractId)
        End Select

        Return blnCreated
    End Function

    ''' <summary>
    ''' Makes one new order per insertion by calling back into CreateDuplicateInsertionOrders with
    ''' the all-insertions option. For ISSUE_BASED it passes one single-entry list per issue, for
    ''' TERM_BASED one per term, and for other media it makes intNumberOfInsertions orders, each
    ''' with a count of 1. For two issue entries, that means two orders of one line each. The result
    ''' is that of the last call only, and False when there is nothing to create.
    ''' </summary>
    Private Function CreateDuplicateNewOrderForEachInsertionLine(ByVal strAdvertiserMasterId As String, _
                                            ByVal intAdvertiserSubId As Integer, _
                                            ByVal strBillMasterId As String, _
                                            ByVal intBillSubId As Integer, _
                                            ByVal strAgencyMasterId As String, _
                                            ByVal intAgencySubId As Integer, _
                                            ByVal intAdvertisementId As Integer, _
                                            ByVal blnCopyProdServices As Boolean, _
                                            ByVal blnCopySalesReps As Boolean, _
                                            ByVal blnReCalcRateStructure As Boolean, _
                                            ByVal htProducts As Hashtable, _
                                            ByVal strObjectsIssueSeq As StringObjects, _
                                            ByVal strObjectsTermDates As StringObjects, _
                                            ByVal intNumberOfInsertions As Integer, _
                                            ByVal strMediaType As String, _
                                            ByVal blnIsClassifiedAd As Boolean, _
                                            ByVal strObjectsClassifiedAdvertisers As StringObjects, _
                                            ByVal intContractId As Integer) As Boolean
        Dim objOrder As IOrderMaster
        Dim blnCreated As Boolean = False
        objOrder = Nothing
        Dim strObjectsInsertion As StringObjects
        Dim intLoopIssue As Integer
        Dim intLoopTerm As Integer
        Dim intLoopInsertion As Integer

        Select Case strMediaType.ToUpper
            Case "ISSUE_BASED"
                For intLoopIssue = 0 To strObjectsIssueSeq.Count - 1
                    strObjectsInsertion = Nothing
                    ' A fresh single-entry list per pass limits each new order to its own issue
                    ' pair.
                    strObjectsInsertion = New StringObjects()
                    strObjectsInsertion.Add(New StringObject(strObjectsIssueSeq(intLoopIssue).Value1, strObjectsIssueSeq(intLoopIssue).Value2))
                    ' The count is passed as 0 because issue lines are driven by the list, not the
                    ' count.
                    blnCreated = CreateDuplicateInsertionOrders(DuplicateInsertionOrderCreationOption.NewOrderForAllInsertions, strBillMasterId, intBillSubId, strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, blnReCalcRateStructure, htProducts, strObjectsInsertion, strObjectsTermDates, 0, strMediaType, blnIsClassifiedAd, strObjectsClassifiedAdvertisers, intContractId)
                Next
            Case "TERM_BASED"
                For intLoopTerm = 0 To strObjectsTermDates.Count - 1
                    strObjectsInsertion = Nothing
                    strObjectsInsertion = New StringObjects()
                    strObjectsInsertion.Add(New StringObject(strObjectsTermDates(intLoopTerm).Value1, strObjectsTermDates(intLoopTerm).Value2))
                    ' The issue list goes through unchanged here; only the term list is narrowed
                    ' to the current entry.
                    blnCreated = CreateDuplicateInsertionOrders(DuplicateInsertionOrderCreationOption.NewOrderForAllInsertions, strBillMasterId, intBillSubId, strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, blnReCalcRateStructure, htProducts, strObjectsIssueSeq, strObjectsInsertion, 0, strMediaType, blnIsClassifiedAd, strObjectsClassifiedAdvertisers, intContractId)
                Next
            Case Else
                For intLoopInsertion = 0 To intNumberOfInsertions - 1
                    blnCreated = CreateDuplicateInsertionOrders(DuplicateInsertionOrderCreationOption.NewOrderForAllInsertions, strBillMasterId, intBillSubId, strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, blnReCalcRateStructure, htProducts, strObjectsIssueSeq, strObjectsTermDates, 1, strMediaType, blnIsClassifiedAd, strObjectsClassifiedAdvertisers, intContractId)
                Next
        End Select

        Return blnCreated
    End Function

    ''' <summary>
    ''' Adds a new order to the container this order belongs to and builds its lines through that
    ''' new order's own AddToCurrentOrder path. This order's own details are left as they are.
    ''' </summary>
    Private Function CreateDuplicateNewOrderForAllInsertionLines(ByVal strAdvertiserMasterId As String, _
                                            ByVal intAdvertiserSubId As Integer, _
                                            ByVal strBillMasterId As String, _
                                            ByVal intBillSubId As Integer, _
                                            ByVal strAgencyMasterId As String, _
                                            ByVal intAgencySubId As Integer, _
                                            ByVal intAdvertisementId As Integer, _
                                            ByVal blnCopyProdServices As Boolean, _
                                            ByVal blnCopySalesReps As Boolean, _
                                            ByVal blnReCalcRateStructure As Boolean, _
                                            ByVal htProducts As Hashtable, _
                                            ByVal strObjectsIssueSeq As StringObjects, _
                                            ByVal strObjectsTermDates As StringObjects, _
                                            ByVal intNumberOfInsertions As Integer, _
                                            ByVal strMediaType As String, _
                                            ByVal blnIsClassifiedAd As Boolean, _
                                            ByVal strObjectsClassifiedAdvertisers As StringObjects, _
                                            ByVal intContractId As Integer) As Boolean
        Dim objOrder As IOrderMaster
        Dim blnCreated As Boolean = False
        objOrder = Nothing

        objOrder = DirectCast(Me.Container, IOrderMasters).AddNew()
        objOrder.Application = "ADV002WFE"

        ' A contract id is applied only when it is positive and differs from what the new order
        ' already holds.
        If intContractId > 0 AndAlso objOrder.AdvertisingContractId <> intContractId Then
            objOrder.AdvertisingContractId = intContractId
        End If

        ' Ship and bill customers are set on the header only when the new order has no contract;
        ' each pair is set only when its master id is non-empty.
        If objOrder.AdvertisingContractId = 0 Then
            If strAdvertiserMasterId.Length > 0 Then
                objOrder.ShipMasterCustomerId = strAdvertiserMasterId
                objOrder.ShipSubCustomerId = intAdvertiserSubId
            End If
            If strBillMasterId.Length > 0 Then
                objOrder.BillMasterCustomerId = strBillMasterId
                objOrder.BillSubCustomerId = intBillSubId
            End If
        End If

        If strAgencyMasterId.Length > 0 Then
            objOrder.AdvertisingAgencyMasterCustomerId = strAgencyMasterId
            objOrder.AdvertisingAgencySubCustomerId = intAgencySubId
        End If

        ' Bill ids and the contract id are passed as "" and 0 because they were applied to the
        ' header above. The advertiser still goes down, so each new line gets it as its ship
        ' customer.
        blnCreated = objOrder.CreateDuplicateInsertionOrders(DuplicateInsertionOrderCreationOption.AddToCurrentOrder, "", 0, strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, blnReCalcRateStructure, htProducts, strObjectsIssueSeq, strObjectsTermDates, intNumberOfInsertions, strMediaType, blnIsClassifiedAd, strObjectsClassifiedAdvertisers, 0)

        Return blnCreated
    End Function

    ''' <summary>
    ''' Creates lines on this order. A classified ad with either a single advertiser or an
    ''' advertiser list tries the classified path first. When that path is skipped or reports False,
    ''' lines are built by media type instead.
    ''' </summary>
    Private Function CreateDuplicateInsertionDetailLines(ByVal strAdvertiserMasterId As String, _
                                            ByVal intAdvertiserSubId As Integer, _
                                            ByVal strAgencyMasterId As String, _
                                            ByVal intAgencySubId As Integer, _
                                            ByVal intAdvertisementId As Integer, _
                                            ByVal blnCopyProdServices As Boolean, _
                                            ByVal blnCopySalesReps As Boolean, _
                                            ByVal blnReCalcRateStructure As Boolean, _
                                            ByVal htProducts As Hashtable, _
                                            ByVal strObjectsIssueSeq As StringObjects, _
                                            ByVal strObjectsTermDates As StringObjects, _
                                            ByVal intNumberOfInsertions As Integer, _
                                            ByVal strMediaType As String, _
                                            ByVal blnIsClassifiedAd As Boolean, _
                                            ByVal strObjectsClassifiedAdvertisers As StringObjects) As Boolean
        Dim objDetail As IOrderDetail
        Dim blnCreated As Boolean = False
        objDetail = Nothing

        If blnIsClassifiedAd Then
            If strObjectsClassifiedAdvertisers.Count > 0 OrElse strAdvertiserMasterId.Length > 0 Then
                ' The classified path always gets the issue list, whatever the media type.
                blnCreated = CreateInsertionClassifiedDetails(strAdvertiserMasterId, intAdvertiserSubId, htProducts, strObjectsIssueSeq, strMediaType, strObjectsClassifiedAdvertisers)
            End If
        End If

        If Not blnCreated Then
            Dim intLoop As Integer
            Select Case strMediaType.ToUpper
                Case "ISSUE_BASED"
                    blnCreated = CreateIssueOrTermBasedDetails(strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, htProducts, strObjectsIssueSeq, strMediaType)
                Case "TERM_BASED"
                    blnCreated = CreateIssueOrTermBasedDetails(strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, blnCopyProdServices, blnCopySalesReps, htProducts, strObjectsTermDates, strMediaType)
                Case Else
                    ' Other media types add intNumberOfInsertions lines with no issue or term
                    ' data; a count of 0 or less adds none and returns False.
                    For intLoop = 0 To intNumberOfInsertions - 1
                        blnCreated = CreateInsertionDetailsHelper(strAdvertiserMasterId, intAdvertiserSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, htProducts, Nothing, strMediaType)
                    Next
            End Select
        End If

        Return blnCreated
    End Function

    ''' <summary>
    ''' Adds one line per issue or term entry, each with a single-entry list, so its sequences or
    ''' cycle dates come from that entry alone. Returns the last line's result, or False for an
    ''' empty list.
    ''' </summary>
    Private Function CreateIssueOrTermBasedDetails(ByVal strAdvMasterId As String, _
                                            ByVal intAdvSubId As Integer, _
                                            ByVal strAgencyMasterId As String, _
                                            ByVal intAgencySubId As Integer, _
                                            ByVal intAdvertisementId As Integer, _
                                            ByVal blnCopyProdServices As Boolean, _
                                            ByVal blnCopySalesReps As Boolean, _
                                            ByVal htProducts As Hashtable, _
                                            ByVal strObjectsIssueSeqOrTermDate As StringObjects, _
                                            ByVal strMediaType As String) As Boolean
        Dim blnCreated As Boolean = False
        Dim strObjectsProdElements As StringObjects
        Dim intLoop As Integer

        For intLoop = 0 To strObjectsIssueSeqOrTermDate.Count - 1
            strObjectsProdElements = Nothing
            strObjectsProdElements = New StringObjects()
            strObjectsProdElements.Add(New StringObject(strObjectsIssueSeqOrTermDate(intLoop).Value1, strObjectsIssueSeqOrTermDate(intLoop).Value2))
            blnCreated = CreateInsertionDetailsHelper(strAdvMasterId, intAdvSubId, strAgencyMasterId, intAgencySubId, intAdvertisementId, htProducts, strObjectsProdElements, strMediaType)
        Next

        Return blnCreated
    End Function

    ''' <summary>
    ''' With a single advertiser id, builds one line that carries the whole issue list. Otherwise it
    ''' builds one line per classified advertiser, taking Value1 as the master id and Value2 parsed
    ''' with Integer.Parse as the sub id. Agency and advertisement are passed empty and 0, so those
    ''' fields stay unset. The result reflects the last line built.
    ''' </summary>
    Private Function CreateInsertionClassifiedDetails(ByVal strMasterId As String, _
                                            ByVal intSubId As Integer, _
                                            ByVal htProducts As Hashtable, _
                                            ByVal strObjectsIssueSeq As StringObjects, _
                                            ByVal strMediaType As String, _
                                            ByVal strObjectsClassifiedAdvertisers As StringObjects) As Boolean
        Dim blnCreated As Boolean = False

        If strMasterId.Length > 0 Then
            blnCreated = CreateInsertionDetailsHelper(strMasterId, intSubId, "", 0, 0, htProducts, strObjectsIssueSeq, strMediaType)
        Else
            Dim intLoop As Integer
            For intLoop = 0 To strObjectsClassifiedAdvertisers.Count - 1
                blnCreated = CreateInsertionDetailsHelper(strObjectsClassifiedAdvertisers(intLoop).Value1, Integer.Parse(strObjectsClassifiedAdvertisers(intLoop).Value2), "", 0, 0, htProducts, strObjectsIssueSeq, strMediaType)
            Next
        End If

        Return blnCreated
    End Function

    ''' <summary>
    ''' The single place that adds an insertion line. It takes the main product from htProducts key
    ''' 0 and treats keys 1 to Count-1 as subproducts of that line, so the table must be keyed by
    ''' consecutive Integer positions. For {0:500, 1:610, 2:620}, the line gets product 500 plus
    ''' subproducts 610 and 620.
    ''' </summary>
    Private Function CreateInsertionDetailsHelper(ByVal strAdvMasterId As String, _
                                            ByVal intAdvSubId As Integer, _
                                            ByVal strAgencyMasterId As String, _
                                            ByVal intAgencySubId As Integer, _
                                            ByVal intAdvertisementId As Integer, _
                                            ByVal htProducts As Hashtable, _
                                            ByVal strObjectsProdElements As StringObjects, _
                                            ByVal strMediaType As String) As Boolean
        Dim objDetail As IOrderDetail
        Dim blnCreated As Boolean = False
        objDetail = Nothing

        objDetail = Me.Details.AddNew()
        ' The lookup uses a boxed Integer key 0; Hashtable matches keys with Equals, so a table
        ' keyed by Long values would not match.
        objDetail.ProductId = CLng(htProducts(0))

        ' The ship customer is set only when an advertiser master id is given; otherwise the line
        ' keeps its default.
        If strAdvMasterId.Length > 0 Then
            objDetail.ShipMasterCustomerId = strAdvMasterId
            objDetail.ShipSubCustomerId = intAdvSubId
        End If

        Dim intLoop As Integer
        Dim intLoopPd As Integer

        ' Returns True only when the new line has an advertising detail, but the line is added and
        ' its subproducts attached either way.
        If Not objDetail.OrderAdvertisingDetail Is Nothing Then
            blnCreated = True

            If Not strObjectsProdElements Is Nothing Then
                ' Every entry writes the same fields, so with several entries the last entry's
                ' values remain. Media types other than ISSUE_BASED and TERM_BASED ignore the
                ' entries.
                For intLoop = 0 To strObjectsProdElements.Count - 1
                    Select Case strMediaType.ToUpper
                        Case "ISSUE_BASED"
                            objDetail.OrderAdvertisingDetail.IssueSeq = CLng(strObjectsProdElements(intLoop).Value1)
                            objDetail.OrderAdvertisingDetail.SupplementSeq = CLng(strObjectsProdElements(intLoop).Value2)
                        Case "TERM_BASED"
                            objDetail.CycleBeginDate = CDate(strObjectsProdElements(intLoop).Value1)
                            objDetail.CycleEndDate = CDate(strObjectsProdElements(intLoop).Value2)
                    End Select
                Next
            End If

            If strAgencyMasterId.Length > 0 Then
                objDetail.OrderAdvertisingDetail.AgencyMasterCustomerID = strAgencyMasterId
                objDetail.OrderAdvertisingDetail.AgencySubCustomerID = intAgencySubId
            End If

            If intAdvertisementId > 0 Then
                objDetail.OrderAdvertisingDetail.AdvertisementId = intAdvertisementId
            End If
        End If

        ' The loop starts at 1 because key 0 is the line's own product.
        For intLoopPd = 1 To htProducts.Count - 1
            Me.AddSubProduct(CLng(htProducts(intLoopPd)), objDetail.OrderLineNumber)
        Next

        Return blnCreated
    End Function

#End Region

End Class

End Namespace
