' Moves a fundraising event registrant (a walker) to another walk, on top of the generated
' registrant collection. MoveWalker hands off to MoveAndUpdateWalker, which copies the old
' registrant into a new one using the old record's Move* target values and saves this collection.
' Only after that save succeeds does it run two steps in order. UpdateExistingRegistrant marks the
' old row as transferred with direct SQL updates. TransferFundRaisingOrderAndTransaction rebuilds
' each of the old registrant's fundraising order lines for the new walk, moves posted receipts
' through CalculateAndTransferReceipts and GetReceiptsForTransfer, and cancels the old order. Both
' steps find registrants in this same collection through FindObject, so the old and the new
' registrant must be loaded in it.
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

  <Serializable()> _
  Public Class FundRaisingEventRegistrants
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventRegistrants

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' The serialization constructor hands the stored state straight to the generated base class
      ' to restore.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="ParentObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Raise list changed event after removing item
    ''' </summary>
    ''' <param name="index"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      ' The base removal runs first, so listeners notified by RaiseListChanged already see the
      ' list without the removed item.
      MyBase.RemoveItem(index)
      RaiseListChanged()
    End Sub

    Public Overrides Function MoveWalker(ByVal RegistrantID As Long) As Long
      ' This public override only delegates. It returns the new registrant id, or 0 when the move
      ' did not happen.
      Return MoveAndUpdateWalker(RegistrantID)
    End Function

#Region "Private Methods"

#Region "Move Registrant"
    ''' <summary>
    ''' This functions moves the constituent walk from one walk to another
    ''' If a participant wants to walk more than once he would registers in the second walk
    ''' </summary>
    ''' <param name="RegistrantID"></param>
    ''' <remarks></remarks>
    Private Function MoveAndUpdateWalker(ByVal RegistrantID As Long) As Long
      ' This variable is never used. The result comes from the new registrant's id.
      Dim lngRegistrantID As Long
      Dim oOldRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant = Nothing
      Dim oNewRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant = Nothing

      oNewRegistrant = Nothing

      ' FindObject searches only the registrants already loaded in this collection. If the id is
      ' not there, nothing is created, and the function falls through and returns the Long default
      ' of 0.
      oOldRegistrant = DirectCast(FindObject("FundRaisingEventRegistrantId", RegistrantID), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)

      If Not oOldRegistrant Is Nothing Then
        ' AddNew places the new registrant in this collection, so the Save below persists it
        ' together with any other pending changes here.
        oNewRegistrant = AddNew()

        With oNewRegistrant
          ' The Move* properties on the old record hold the destination values: target walk, team,
          ' captain flag, registered-as code and goal. Fields such as customer ids, name, waiver
          ' and check-in flags are copied unchanged.
          .FundRaisingEventDetailId = oOldRegistrant.MoveFndEventDetailID
          .MasterCustomerId = oOldRegistrant.MasterCustomerId
          .SubCustomerId = oOldRegistrant.SubCustomerId
          .RegistrantName = oOldRegistrant.RegistrantName

          ' A MoveTeamId of 0 is treated as no team. The column is set null instead of storing 0.
          If oOldRegistrant.MoveTeamId <> 0 Then
            .FundRaisingEventTeamId = oOldRegistrant.MoveTeamId
          Else
            oNewRegistrant.SetNull("FundRaisingEventTeamId")
          End If

          .TeamCaptainFlag = oOldRegistrant.MoveTeamCaptainFlag
          ' The code list is indexed by the MoveRegisteredAs value, which turns the stored target
          ' code into a code object for the new registrant.
          .RegisteredAsCode = oOldRegistrant.RegisteredAsCode.List.Item(oOldRegistrant.MoveRegisteredAs).ToCodeObject
          .QualifiedFlag = oOldRegistrant.QualifiedFlag
          .WaiverFlag = oOldRegistrant.WaiverFlag
          .WaiverDate = oOldRegistrant.WaiverDate
          .CheckedInFlag = oOldRegistrant.CheckedInFlag
          .GoalAmount = oOldRegistrant.MoveWalkerGoalAmount

          ' The captain link is chosen in priority order. If the mover becomes captain, it points
          ' to the new registrant's own id as it stands before Save. Otherwise a nonzero
          ' MoveCaptainID is used, and failing that the link is null.
          If oOldRegistrant.MoveTeamCaptainFlag Then
            .TeamCaptainRegistrantId = .FundRaisingEventRegistrantId
          ElseIf oOldRegistrant.MoveCaptainID <> 0 Then
            .TeamCaptainRegistrantId = oOldRegistrant.MoveCaptainID
          Else
            oNewRegistrant.SetNull("TeamCaptainRegistrantId")
          End If

          ' Date() removes the time part, so the registration date is the server's calendar day.
          .RegistrationDate = Global.App.ServerDateTime.Date()
        End With

        ' The follow-up steps need the id of the saved new registrant. If Save fails, the old
        ' registrant and its orders stay unchanged and the function returns 0.
        If Save() Then
          ' The old row is updated before the orders are moved.
          ' TransferFundRaisingOrderAndTransaction then looks up both registrants again by id
          ' within this collection.
          UpdateExistingRegistrant(oOldRegistrant.FundRaisingEventRegistrantId, oNewRegistrant.FundRaisingEventRegistrantId)
          TransferFundRaisingOrderAndTransaction(oOldRegistrant.FundRaisingEventRegistrantId, oNewRegistrant.FundRaisingEventRegistrantId)
          Return oNewRegistrant.FundRaisingEventRegistrantId
        End If
      End If
    End Function

    ''' <summary>
    ''' Update existing registrant with status code Transfer and also link transfer to new registrant id 
    '''  Update Team captain registrant id to NULL as in a move the Team captain will always remain in his/her team
    ''' </summary>
    ''' <param name="ExistingRegistrantID"></param>
    ''' <param name="NewRegistrantID"></param>
    ''' <remarks></remarks>
    Private Sub UpdateExistingRegistrant(ByVal ExistingRegistrantID As Long, ByVal NewRegistrantID As Long)
      Dim oQueryRequestCollection As CALNENIX.SqlObjects.IQueryRequestCollection = Nothing
      Dim oUpdateRequestExistingRegistrant As CALNENIX.SqlObjects.IUpdateRequest = Nothing
      Dim oUpdateRequestTeamCaptain As CALNENIX.SqlObjects.IUpdateRequest = Nothing
      Dim OqueryResultCollection As CALNENIX.SqlObjects.QueryResultCollection = Nothing

      oQueryRequestCollection = Nothing

      ' The first update stamps the old registrant row with the new registrant's id and the status
      ' code TRANSFER.
      oUpdateRequestExistingRegistrant = New CALNENIX.SqlObjects.UpdateRequest("FND_EVENT_REGISTRANT")
      oUpdateRequestExistingRegistrant.UpdateParameters.Add("FND_EVENT_REGISTRANT", "TRANSFER_TO_REGISTRANT_ID", "p_TRANSFER_TO_REGISTRANT_ID", NewRegistrantID)
      oUpdateRequestExistingRegistrant.UpdateParameters.Add("FND_EVENT_REGISTRANT", "REGISTRANT_STATUS_CODE", "p_REGISTRANT_STATUS_CODE", "TRANSFER")
      ' Parameters (as opposed to UpdateParameters) supply the row filter. Here that restricts the
      ' update to the old registrant's own row.
      oUpdateRequestExistingRegistrant.Parameters.Add("FND_EVENT_REGISTRANT", "FND_EVENT_REGISTRANT_ID", "pFND_EVENT_REGISTRANT_ID", ExistingRegistrantID)

      ' The second update clears TEAM_CAPTAIN_REGISTRANT_ID on every row whose captain pointer
      ' equals the old registrant's id. Team members no longer point at the registrant who left.
      oUpdateRequestTeamCaptain = New CALNENIX.SqlObjects.UpdateRequest("FND_EVENT_REGISTRANT")
      oUpdateRequestTeamCaptain.UpdateParameters.Add("FND_EVENT_REGISTRANT", "TEAM_CAPTAIN_REGISTRANT_ID", "p_TEAM_CAPTAIN_REGISTRANT_ID", DBNull.Value)
      oUpdateRequestTeamCaptain.Parameters.Add("FND_EVENT_REGISTRANT", "TEAM_CAPTAIN_REGISTRANT_ID", "pTEAM_CAPTAIN_REGISTRANT_ID", ExistingRegistrantID)

      oQueryRequestCollection = New CALNENIX.SqlObjects.QueryRequestCollection()
      oQueryRequestCollection.Add(New CALNENIX.SqlObjects.QueryRequest(oUpdateRequestExistingRegistrant, Nothing))
      oQueryRequestCollection.Add(New CALNENIX.SqlObjects.QueryRequest(oUpdateRequestTeamCaptain, Nothing))
      ' Both updates go to App.Execute together as a single request collection, rather than
      ' through the business objects.
      OqueryResultCollection = Global.App.Execute(oQueryRequestCollection)
    End Sub

    ''' <summary>
    ''' Transfer the Fundraising line to the new registrant and also transfer all the receipts to the new line 
    ''' </summary>
    ''' <param name="plngExistingRegistrantID"></param>
    ''' <param name="plngNewRegistrantID"></param>
    ''' <remarks></remarks>
    Private Function TransferFundRaisingOrderAndTransaction(ByVal plngExistingRegistrantID As Long, ByVal plngNewRegistrantID As Long) As Boolean
      Dim oOldRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
      Dim oNewRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
      Dim oFundRaisingCollection As CALNENIX.API.OrderInfo.IOrderFundRaisingDetails
      Dim oOldOrderDetails As CALNENIX.API.OrderInfo.IOrderDetails
      Dim oOldOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
      Dim oNewOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
      Dim intOrderCount As Integer
      Dim intOrderDetailCount As Integer
      Dim oListDict As New System.Collections.Specialized.ListDictionary
      Dim oProduct As CALNENIX.API.ProductInfo.IProduct
      Dim ProductId As Integer
      Dim oNewOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
      Dim oFundRaisingEventProductMap As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
      Dim oFundRaisingEventProductMaps As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps
      Dim stampLineBalances As System.Collections.SortedList
      Dim intOldOrderFundRaisingDetailCount As Integer
      Dim oOldOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
      Dim oOldOrderMasters As CALNENIX.API.OrderInfo.IOrderMasters
      Dim oNewOrderMasters As CALNENIX.API.OrderInfo.IOrderMasters
      oOldOrderMaster = Nothing
      oOldOrderDetails = Nothing
      stampLineBalances = New SortedList

      oOldRegistrant = DirectCast(FindObject("FundRaisingEventRegistrantId", plngExistingRegistrantID), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)
      ' The new registrant can be found here because MoveAndUpdateWalker added it to this
      ' collection and saved it before calling this method.
      oNewRegistrant = DirectCast(FindObject("FundRaisingEventRegistrantId", plngNewRegistrantID), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)

      '*******  Order Details are not loaded When collection is taken from the object collection so reload the collection *****

      oFundRaisingCollection = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderFundRaisingDetails"), CALNENIX.API.OrderInfo.IOrderFundRaisingDetails)
      ' Only fundraising order details linked to the old registrant id are loaded. Each one names
      ' an order number and an order line to rebuild.
      oFundRaisingCollection.Filter.Add("FndEventRegistrantId", plngExistingRegistrantID)
      oFundRaisingCollection.Fill()

      If Not oFundRaisingCollection Is Nothing AndAlso oFundRaisingCollection.Count > 0 Then
        For intOldOrderFundRaisingDetailCount = 0 To oFundRaisingCollection.Count - 1

          oOldOrderMasters = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")
          ' A fresh OrderMasters collection is loaded for each fundraising detail, filtered by
          ' that detail's order number. If nothing matches, that detail is skipped.
          oOldOrderMasters.Filter.Add("OrderNumber", oFundRaisingCollection.Item(intOldOrderFundRaisingDetailCount).OrderNumber)
          oOldOrderMasters.Fill()

          If oOldOrderMasters.Count > 0 Then
            oOldOrderMaster = oOldOrderMasters.Item(0)
            oOldOrderDetails = oOldOrderMaster.Details
            ' The specific order line is located inside the first matching order by the line
            ' number recorded on the fundraising detail.
            oOldOrderDetail = DirectCast(oOldOrderDetails.FindObject("OrderLineNumber", oFundRaisingCollection.Item(intOldOrderFundRaisingDetailCount).OrderLineNumber), CALNENIX.API.OrderInfo.IOrderDetail)
            'Add productID to dictionary for find
            oListDict.Clear()
            oListDict.Add("ProductId", oOldOrderDetail.ProductId)
            ' The lookup keys repeat the filter below. They use the old registrant's event detail,
            ' so the map found belongs to the product in the walk being left.
            oListDict.Add("FundRaisingEventDetailId", oOldRegistrant.FundRaisingEventDetailId)

            oFundRaisingEventProductMaps = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventProductMaps")
            oFundRaisingEventProductMaps.Filter.Add("ProductId", oOldOrderDetail.ProductId)
            oFundRaisingEventProductMaps.Filter.Add("FundRaisingEventDetailId", oOldRegistrant.FundRaisingEventDetailId)
            oFundRaisingEventProductMaps.Fill()

            ' The map's category and type codes are what carry the product over. The next step
            ' searches the new walk for a map with the same codes.
            oFundRaisingEventProductMap = oFundRaisingEventProductMaps.FindObject(oListDict)
            'Get Product
            If oOldOrderMasters.Count > 0 AndAlso Not oFundRaisingEventProductMap Is Nothing Then
              'Fund raising events struct the product id as a whole number
              oProduct = GetProdct(oFundRaisingEventProductMap.MapCategoryCodeString, oFundRaisingEventProductMap.MapTypeCodeString, oNewRegistrant.FundRaisingEventDetailId)

              If oProduct Is Nothing Then
                ' Without a matching product in the new walk the method returns False at once.
                ' Orders already moved in earlier iterations stay moved.
                Return False
              Else
                oNewOrderMasters = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")

                oNewOrderMaster = oNewOrderMasters.CreateNewOrder(oProduct.ProductId, oOldOrderDetail.ShipMasterCustomerId,
                                                             oOldOrderDetail.ShipSubCustomerId, 0)

                oNewOrderMaster.BillMasterCustomerId = oOldOrderMaster.BillMasterCustomerId
                oNewOrderMaster.BillSubCustomerId = oOldOrderMaster.BillSubCustomerId
                ' Carrying over DisplayUnitPrice keeps the amount the registrant committed to on
                ' the old line.
                oNewOrderMaster.Details.Item(0).DisplayUnitPrice = oOldOrderDetail.DisplayUnitPrice

                If Not oNewOrderMaster.Details.Item(0).OrderFundRaisingDetail Is Nothing Then
                  ' The new line's fundraising detail is re-pointed at the new walk and the new
                  ' registrant, so later queries by registrant id find it.
                  oNewOrderMaster.Details.Item(0).OrderFundRaisingDetail.FndEventDetailID = oNewRegistrant.FundRaisingEventDetailId
                  oNewOrderMaster.Details.Item(0).OrderFundRaisingDetail.FndEventRegistrantID = oNewRegistrant.FundRaisingEventRegistrantId
                End If

                ' Receipts are moved and the old order cancelled only when the new order saved. On
                ' failure the old order is left as it was and the loop continues.
                If oNewOrderMasters.Save() Then
                  ' Get the Line Balance of the SO lines of old order
                  For intOrderDetailCount = 0 To oOldOrderMaster.Details.Count - 1
                    ' The SortedList maps each old line number to its current line balance. It is
                    ' filled before CancelOrder, and only the moved line's entry is passed on.
                    stampLineBalances.Item(oOldOrderMaster.Details.Item(intOrderDetailCount).OrderLineNumber) = oOldOrderMaster.Details.Item(intOrderDetailCount).LineBalanceAmount
                  Next intOrderDetailCount
                  ' Transfer the Receipts for specific line
                  CalculateAndTransferReceipts(oOldOrderMaster, oOldRegistrant, _
                                               oNewOrderMaster.Details(0), CType(stampLineBalances.Item(oOldOrderDetail.OrderLineNumber), Decimal), _
                                               oOldOrderDetail.OrderNumber, oOldOrderDetail.OrderLineNumber)
                  ' The old order is cancelled only after its posted receipts have been
                  ' transferred to the new line.
                  oOldOrderMaster.CancelOrder(0)
                End If

              End If
            End If
          End If

        Next intOldOrderFundRaisingDetailCount
      End If
    End Function

    ''' <summary>
    ''' Looks up the product mapped to the given category code, type code and event detail. It
    ''' returns Nothing when no map matches.
    ''' </summary>
    Private Function GetProdct(ByVal strMapCatagoryCode As String, ByVal strMapTypeCode As String, ByVal lngFundRaisingEventDetailId As Long) As CALNENIX.API.ProductInfo.IProduct
      Dim oProduct As CALNENIX.API.ProductInfo.IProduct = Nothing
      Dim ProductId As Integer
      Dim oListDict As New System.Collections.Specialized.ListDictionary
      Dim oFundRaisingEventProductMap As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
      Dim oFundRaisingEventProductMaps As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps

      oListDict.Add("MapCategoryCode", strMapCatagoryCode)
      oListDict.Add("MapTypeCode", strMapTypeCode)
      oListDict.Add("FundRaisingEventDetailId", lngFundRaisingEventDetailId)

      oFundRaisingEventProductMaps = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventProductMaps")
      oFundRaisingEventProductMaps.Filter.Add("MapCategoryCode", strMapCatagoryCode)
      oFundRaisingEventProductMaps.Filter.Add("MapTypeCode", strMapTypeCode)
      oFundRaisingEventProductMaps.Filter.Add("FundRaisingEventDetailId", lngFundRaisingEventDetailId)
      oFundRaisingEventProductMaps.Fill()

      ' FindObject repeats the three filter values against the filled maps, so the first map
      ' matching all three is taken.
      oFundRaisingEventProductMap = oFundRaisingEventProductMaps.FindObject(oListDict)

      If Not oFundRaisingEventProductMap Is Nothing Then
        ProductId = CInt(oFundRaisingEventProductMap.ProductId)
        ' The product object comes from the map's MappedProduct. The ProductId read above does not
        ' affect the result.
        oProduct = oFundRaisingEventProductMap.MappedProduct
      End If

      Return oProduct
    End Function

    ''' <summary>
    ''' If the line balance on the old order is not negative then receipts were made for the line and there are receipts to be transferred 
    ''' Go through the receipts created for the line and transfer all the posted receipts
    ''' </summary>
    ''' <param name="oOrderMaster"></param>
    ''' <param name="oOldRegistrant"></param>
    ''' <param name="transferToDetailLine"></param>
    ''' <remarks></remarks>
    Private Function CalculateAndTransferReceipts(ByVal oOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster, _
                                                  ByVal oOldRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant, _
                                                  ByVal transferToDetailLine As CALNENIX.API.OrderInfo.IOrderDetail, _
                                                  ByVal transferToLineBalance As Decimal, _
                                                  ByVal OldRegistrantOrderNumber As String, ByVal OldRegistrantOrderLineNumber As Integer) As Decimal
      Dim intIndex As Integer
      Dim oReceipts As CALNENIX.API.AccountingInfo.IARReceipts

      Dim oTransferredReceipts As CALNENIX.API.AccountingInfo.IARReceipts

      Dim decTotalTransfer As Decimal = 0
      Dim dcTransferTobalance As Decimal = 0
      Dim decAmountTransfered As Decimal = 0
      Dim lngPromiseNbr As Long
      Dim oReceiptCalcInfo As CALNENIX.API.AccountingInfo.IARReceiptCalcInfo

      Dim dtTransferDate As DateTime = Global.App.ServerDateTime.Date 'Assuming Transfer is only done today 

      Dim decTempLineBalance As Decimal
      Dim decAmtToBeTransferred As Decimal
      Dim lngTransferedReceiptCount As Integer
      Dim intCount As Integer
      'Get Receipts of the old line

      oReceipts = GetReceiptsForTransfer(oOldRegistrant, OldRegistrantOrderNumber, OldRegistrantOrderLineNumber)

      With oOldRegistrant
        ' Receipts move only when the old order's overall balance is zero or positive. A negative
        ' order balance skips the whole transfer.
        If oOrderMaster.OrderBalance >= 0 Then

          'For transferring the positive amounts of A/U amounts from the old line of the fundraising registrant to the new line,
          '  if the overall order balance is less than the total amount of the A/R or the order has no money, transfer the AMOUNT LINE BALANCE 
          'As of 12/21/2010 we are transfering the Line Balance 
          'There will be no negative amounts for s/o for fundraising lines so negative line balance is ignored


          If Math.Abs(transferToLineBalance) > oOrderMaster.OrderBalance AndAlso oOrderMaster.OrderBalance > 0 Then
            ' Worked example: a line balance of 150 with an order balance of 100 gives 100. A line
            ' balance of -150 also gives 100, because the absolute value is compared.
            decTempLineBalance = oOrderMaster.OrderBalance
          Else
            ' This branch also covers an order balance of exactly 0. The line balance is then used
            ' as it stands, even if it is larger.
            decTempLineBalance = transferToLineBalance
          End If

          For intIndex = 0 To oReceipts.Count - 1
            ' AndAlso short-circuits, so only posted receipts attempt
            ' CreateReceiptTransferLineLevel. Each one moves its full ActualAmount from the old
            ' order line to the new one.
            If CBool(oReceipts(intIndex).PostedFlag) AndAlso oReceipts(intIndex).CreateReceiptTransferLineLevel(OldRegistrantOrderNumber, _
                                                                                                  OldRegistrantOrderLineNumber, _
                                                                                                   transferToDetailLine.OrderNumber, _
                                                                                                   transferToDetailLine.OrderLineNumber, _
                                                                                                   oReceipts(intIndex).ActualAmount) Then

              decTotalTransfer = decTotalTransfer + decAmtToBeTransferred
              decTempLineBalance = decTempLineBalance - decAmtToBeTransferred
              ' This counts each receipt whose transfer call reported success.
              lngTransferedReceiptCount = lngTransferedReceiptCount + 1
            End If
          Next intIndex
        End If

      End With

    End Function

    ''' <summary>
    ''' Gets the Receipts that has to be transferred from the old line to new line
    ''' </summary>
    ''' <param name="oOldRegistrant"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetReceiptsForTransfer(ByVal oOldRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant, _
                                            ByVal OldRegistrantOrderNumber As String, ByVal OldRegistrantOrderLineNumber As Integer) As CALNENIX.API.AccountingInfo.IARReceipts
      Dim intIndex As Integer
      Dim oTransaction As CALNENIX.API.AccountingInfo.IARTransaction
      Dim oTransactions As CALNENIX.API.AccountingInfo.IARTransactions
      Dim oReceipts As CALNENIX.API.AccountingInfo.IARReceipts
      Dim oReceipt As CALNENIX.API.AccountingInfo.IARReceipt
      Dim oCustomerActiveReceipt As CALNENIX.API.AccountingInfo.IARReceipt
      oTransactions = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions")

      oTransactions.Filter.Add("OrderNumber", OldRegistrantOrderNumber)
      ' The line number is filtered as a string, while the order number is passed as given.
      oTransactions.Filter.Add("OrderLineNumber", CStr(OldRegistrantOrderLineNumber))
      oTransactions.Fill()

      oReceipts = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")

      For intIndex = 0 To oTransactions.Count - 1
        ' Transactions with a receipt number of 0 or less are not tied to a receipt and are
        ' ignored.
        If oTransactions(intIndex).ReceiptNumber > 0 Then
          ' This deduplicates by receipt number. For example, two transactions on the line that
          ' share receipt 5001 add that receipt's info only once.
          oCustomerActiveReceipt = oReceipts.FindObject("ReceiptNumber", oTransactions(intIndex).ReceiptNumber)
          If oCustomerActiveReceipt Is Nothing Then
            oReceipts.Add(oTransactions(intIndex).ReceiptInfo)
          End If
        End If
      Next intIndex

      Return oReceipts
    End Function

#End Region

#End Region

  End Class

End Namespace
