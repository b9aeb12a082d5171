' Extends the generated order master with save-time checks, product adding, snapshots of order and
' line values, a point-of-sale batch check and an advertising contract check. AddProduct by
' product id is the central path: it may take a ship-to from line zero, calls CreateOrder, then
' gathers issues from sub-products and components onto one issue for the parent line, and may
' delete the failed lines. The detail overload sends sub-products and parent products down
' separate paths, and RemoveDirtyOrderLines can undo lines flagged dirty. The fields
' _ParentDetail, _SubProductDetail, _ComponentList, _TypeOfLineAdded and the line-level ship-to
' ids are shared state: each add sets them before its work and clears them after. PreserveData
' copies the master and its valid lines into OrderPreserve snapshots, guarded by IsDataPreserved,
' and ending DeferOrderCalculations rebuilds those snapshots around an amount recomputation.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common.Utilities

Namespace OrderInfo
    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region "Variables"

        ' Variable will be used to disable property change event sources to prevent recursion

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Runs the save checks in order and returns False at the first rule that fails, adding or
        ''' clearing issues along the way. When every check passes and the order has a PO number and
        ''' valid credit, it also promotes a pending order and its lines to accepted, so reading
        ''' this property can change status codes as a side effect.
        ''' </summary>
        Private ReadOnly Property IsDataValidForSave() As Boolean
            Get

                ' A new order needs both customers; the credit lookup below reads BillToCustomer.
                If Me.ObjectState = Enumerations.BusinessObjectState.New Then
                    If ShipToCustomer Is Nothing OrElse BillToCustomer Is Nothing Then
                        Return False
                    End If
                End If

                ' The PO-required rule applies to new orders, and to modified orders whose stored
                ' PO number was null and which now have a non-empty one.
                If Me.ObjectState = Enumerations.BusinessObjectState.New OrElse (Me.ObjectState = Enumerations.BusinessObjectState.Modified _
                                                                                     AndAlso Me.SourceRow("PO_NUMBER", DataRowVersion.Original) Is DBNull.Value _
                                                                                     AndAlso PONumber.Length > 0 _
                                                                                     ) Then
                    If (BillToCustomer.CreditInfoList.Count > 0) Then

                        ' Credit info is matched on the order's organization and unit; if no entry
                        ' matches, the PO rule is skipped for this order.
                        Dim criteria As New System.Collections.Specialized.ListDictionary()
                        criteria.Add("OrganizationId", OrganizationId)
                        criteria.Add("OrganizationUnitId", OrganizationUnitId)
                        Dim creditInfo As ICustomerCreditInfo = CType(BillToCustomer.CreditInfoList.FindObject(criteria), ICustomerCreditInfo)

                        If creditInfo IsNot Nothing Then
                            ' A required but empty PO number adds a required-property issue and
                            ' fails the save; otherwise any earlier PO issue is cleared.
                            If creditInfo.PORequiredFlag AndAlso PONumber.Length = 0 Then
                                addPropertyRequiredValidationIssue("PONumber")
                                Return False
                            Else
                                removePropertyRequiredValidationIssue("PONumber")
                            End If
                        End If
                    End If
                End If

                'validate order details
                For i As Integer = 0 To Me.Details.Count - 1
                    Dim oDetail As IOrderDetail = Me.Details(i)

                    ' Both line issues are cleared with Assert(False, ...) before the line is
                    ' checked again, so financial-posting and associate-count issues from an
                    ' earlier check are not kept.
                    InvalidFinancialTransactionsPostedIssue.Assert(False, Me.Details(i))
                    InvalidNoOfAssociatesIssue.Assert(False, Me.Details(i), 0, "")

                    ' Lines with status C skip the prerequisite, required-product and web PO
                    ' checks, and go straight to the subsystem rules.
                    If oDetail.LineStatusCodeString <> "C" Then
                        If Not oDetail.IsPrerequisiteProductFulfilled Then
                            Return False
                        End If

                        If Not oDetail.IsPrerequisiteORProductFulfilled Then
                            Return False
                        End If

                        If Not oDetail.IsRequiredProductFulfilled Then
                            Return False
                        End If
                        ' Reaching this point means all three fulfilment checks passed, so any
                        ' unfulfilled-prerequisite issue left for this line is removed.
                        Dim issueKey As String = UnfulfilledPreRequisiteIssue.GetKey(Me.Details(i))
                        If ValidationIssues.Contains(issueKey) Then
                            ValidationIssues.Remove(issueKey)
                        End If

                        'Check for PO Number
                        If StringsEqual(OrderMethodCodeString, "WEB") AndAlso oDetail.IsBillMe AndAlso oDetail.IsPORequiredForBillMeProduct AndAlso PONumber.Length = 0 Then
                            ' Reached for WEB orders with a bill-me line whose product needs a PO
                            ' while the PO number is empty. The Else runs for each line that
                            ' passes, so the PO issue is cleared again on every such line.
                            addPropertyRequiredValidationIssue("PONumber")
                            Return False
                        Else
                            removePropertyRequiredValidationIssue("PONumber")
                        End If

                    End If

                    ' InitialBeginDate is made optional for every line, and only the MBR and SUB
                    ' cases make it required again, so each save works the flag out afresh.
                    oDetail.Required("InitialBeginDate") = False

                    'special validation based on subsystem
                    Select Case oDetail.Subsystem
                        ' Each subsystem gets its own extra rule; FAC, MTG and FND add none.
                        Case "FAC"

                        Case "ADV"

                            ' An end date equal to New Date, the default Date value, counts as
                            ' unset. So only a set end date earlier than the begin date fails: a
                            ' begin date in month 3 with an end date in month 2 asserts
                            ' InvalidEndDateIssue and returns False, while an unset end date
                            ' clears the issue.
                            If oDetail.CycleBeginDate > oDetail.CycleEndDate And oDetail.CycleEndDate <> New Date Then
                                ValidationIssues.Assert(True, New InvalidEndDateIssue(Me, Convert.ToString(oDetail.CycleBeginDate), Convert.ToString(oDetail.CycleEndDate)))
                                Return False
                            Else
                                ValidationIssues.Assert(False, New InvalidEndDateIssue(Me, Convert.ToString(oDetail.CycleBeginDate), Convert.ToString(oDetail.CycleEndDate)))
                            End If


                        Case "XBT"
                            ' For BOOTH products, an accepted line with no booth number goes back
                            ' to pending, and a pending line that has a booth number and an
                            ' accepted parent becomes accepted.
                            If StringsEqual(oDetail.ProductTypeCodeString, "BOOTH") Then
                                If StringsEqual(oDetail.LineStatusCodeString, "A") AndAlso oDetail.BoothNumber.Length = 0 Then
                                    'To Avoid infinite loop, introduced prevention recursion while changing LineStatusCode for booth products only.
                                    oDetail.PreventRecursion = True
                                    oDetail.LineStatusCode.Code = "P"
                                    oDetail.PreventRecursion = False

                                ElseIf StringsEqual(oDetail.LineStatusCodeString, "P") AndAlso oDetail.BoothNumber.Length > 0 AndAlso oDetail.ParentDetail.LineStatusCodeString = "A" Then
                                    'To Avoid infinite loop, introduced prevention recursion while changing LineStatusCode for booth products only.
                                    oDetail.PreventRecursion = True
                                    oDetail.LineStatusCode.Code = "A"
                                    oDetail.PreventRecursion = False
                                End If
                                ' This If runs after the first one, so a line just set to A above
                                ' can fall back to P in the same pass when it is a short-pay
                                ' reject.
                                If StringsEqual(oDetail.LineStatusCodeString, "A") AndAlso oDetail.BoothNumber.Length > 0 AndAlso oDetail.IsShortPayReject Then
                                    'To Avoid infinite loop, introduced prevention recursion while changing LineStatusCode for booth products only.
                                    oDetail.PreventRecursion = True
                                    oDetail.LineStatusCode.Code = "P"
                                    oDetail.PreventRecursion = False

                                End If
                            End If
                        Case "MBR"

                            If oDetail.CycleBeginDate > oDetail.CycleEndDate And oDetail.CycleEndDate <> New Date Then
                                ValidationIssues.Assert(True, New InvalidEndDateIssue(Me, Convert.ToString(oDetail.CycleBeginDate), Convert.ToString(oDetail.CycleEndDate)))
                                Return False
                            Else
                                ValidationIssues.Assert(False, New InvalidEndDateIssue(Me, Convert.ToString(oDetail.CycleBeginDate), Convert.ToString(oDetail.CycleEndDate)))
                            End If

                            ' MBR lines require InitialBeginDate once their dates pass.
                            oDetail.Required("InitialBeginDate") = True

                        ' INV has an empty body; Case blocks in VB do not fall through, so INV
                        ' lines get none of the SUB checks.
                        Case "INV"
                        Case "SUB"
                            If oDetail.CycleBeginDate > oDetail.CycleEndDate And oDetail.CycleEndDate <> New Date Then
                                ValidationIssues.Assert(True, New InvalidEndDateIssue(Me, Convert.ToString(oDetail.CycleBeginDate), Convert.ToString(oDetail.CycleEndDate)))
                                Return False
                            Else
                                ValidationIssues.Assert(False, New InvalidEndDateIssue(Me, Convert.ToString(oDetail.CycleBeginDate), Convert.ToString(oDetail.CycleEndDate)))
                            End If

                            oDetail.Required("InitialBeginDate") = True
                        Case "MTG"
                        Case "FND"
                    End Select
                Next

                ' Acceptance happens only after every line has passed the loop above, and only
                ' with a PO number and valid customer credit.
                If PONumber.Length > 0 AndAlso IsCustomerCreditValid() Then
                    If OrderStatusCodeString = "P" Then
                        'changing OrderStatus from "Pending" to "Accepted"
                        OrderStatusCode.Code = "A"
                    End If

                    For iPtr2 As Integer = 0 To Me.Details.Count - 1
                        ' Lines already accepted are skipped. A line is promoted only when its
                        ' product is not zero-priced and either has no direct price update or has
                        ' had one applied to the line.
                        If Not StringsEqual(Details(iPtr2).LineStatusCode.Code, "A") Then
                            If Details(iPtr2).Product.ZeroPriceFlag = False Then
                                If Details(iPtr2).Product.DirectPriceUpdateFlag = False OrElse (Details(iPtr2).Product.DirectPriceUpdateFlag AndAlso Details(iPtr2).IsDirectPriceUpdate) Then

                                    If Details(iPtr2).LineStatusCodeString = "P" Then '' changing LineStatus from P - Pending to A - Accepted

                                        ' An XBT BOOTH line stays pending until it has a booth
                                        ' number; XBT lines of any other product type are accepted
                                        ' like lines of other subsystems.
                                        If StringsEqual(Details(iPtr2).Subsystem, "XBT") Then
                                            ''fix bug 16933 - If it is not a booth product, it should change to accept line status
                                            If Not StringsEqual(Details(iPtr2).ProductTypeCodeString, "BOOTH") OrElse Details(iPtr2).BoothNumber.Length > 0 Then
                                                Details(iPtr2).LineStatusCode.Code = "A"
                                            End If
                                        Else
                                            Details(iPtr2).LineStatusCode.Code = "A"
                                        End If

                                    ElseIf Details(iPtr2).LineStatusCodeString = "B" Then
                                        ' Lines with status B keep their status and only lose a
                                        ' PROBACK reason code.
                                        If StringsEqual(Details(iPtr2).LineStatusReasonCodeString, "PROBACK") Then
                                            Details(iPtr2).LineStatusReasonCode.Code = String.Empty
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                End If

                ' The result is True exactly when this object's own error count is zero or less;
                ' the IIf branch gives the same answer, so only ValidationIssuesForMe decides the
                ' outcome.
                Return Me.ValidationIssuesForMe.ErrorCount() <= 0 OrElse IIf(Me.ValidationIssuesForMe.ErrorCount() > 0, False, True)
            End Get
        End Property

        ''' <summary>
        ''' A plain flag with no side effects; AddProduct sets it to False after discarding a new
        ''' line that failed.
        ''' </summary>
        Public Overrides Property IsDetailErrorExists() As Boolean

            Get
                Return _IsDetailErrorExists
            End Get
            Set(ByVal value As Boolean)
                _IsDetailErrorExists = value
            End Set

        End Property

        Public Overrides ReadOnly Property PreservedOrderDetails() As CALNENIX.API.Core.IOrderPreserve
            Get
                ' The snapshot is built lazily: the first read with at least one detail runs
                ' PreserveData. With no details, or once the master snapshot exists, it returns
                ' whatever is stored, which may be Nothing.
                If _PreservedOrderMaster Is Nothing AndAlso Details.Count > 0 Then
                    PreserveData()
                End If

                Return _PreservedOrderDetails
            End Get
        End Property
        ' Bug Fix : 14477 - Start
        Public Overrides Property AdvertisingAgencyMasterCustomerId() As String
            Get
                Return MyBase.AdvertisingAgencyMasterCustomerId
            End Get
            Set(ByVal value As String)
                ' The base value is stored first so that ValidatePropertyChange sees the new
                ' value; validation is skipped while _PreventRecursion is set.
                MyBase.AdvertisingAgencyMasterCustomerId = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("AdvertisingAgencyMasterCustomerId")
                End If
            End Set
        End Property

        Public Overrides Property AdvertisingAgencySubCustomerId() As Integer
            Get
                Return MyBase.AdvertisingAgencySubCustomerId
            End Get
            Set(ByVal value As Integer)
                ' The same order as the master customer id: store first, then validate unless
                ' _PreventRecursion is set.
                MyBase.AdvertisingAgencySubCustomerId = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("AdvertisingAgencySubCustomerId")
                End If
            End Set
        End Property

        Public Overrides Property AdvertisingContractId() As Long
            Get
                Return MyBase.AdvertisingContractId
            End Get
            Set(ByVal value As Long)
                'If the contract id changes, invalidate the contract object.
                If Not StringsEqual(CStr(AdvertisingContractId), CStr(value)) Then
                    ' The ids are compared as text to detect a change. The cached
                    ' AdvertisingContract child is then marked as not filled, so it is not used as
                    ' if it matched the new id.
                    If Me.Children("AdvertisingContract") IsNot Nothing Then
                        Me.Children("AdvertisingContract").IsFilled = False
                    End If
                End If

                MyBase.AdvertisingContractId = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("AdvertisingContractId")
                End If
            End Set
        End Property
        ' Bug Fix : 14477 - End

        Public Overrides Property AdvertisingRateCardYearCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdvertisingRateCardYearCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Unlike the contract id, a new rate card year marks no child as unfilled; the
                ' value is only stored and then validated.
                MyBase.AdvertisingRateCardYearCode = value

                If Not _PreventRecursion Then
                    ValidatePropertyChange("AdvertisingRateCardYearCode")
                End If
            End Set
        End Property

        Public Overrides Property IsDataPreserved() As Boolean
            Get
                Return _IsDataPreserved
            End Get
            Set(ByVal value As Boolean)
                ' PreserveData takes a snapshot only while this is False, so setting it False
                ' makes the next PreserveData call rebuild the snapshot.
                _IsDataPreserved = value
            End Set
        End Property

        Public Overrides Property DeferOrderCalculations() As Boolean
            Get
                Return _DeferOrderCalculations
            End Get
            Set(ByVal value As Boolean)
                ' The old value is kept so that the recomputation runs only on a change from True
                ' to False.
                Dim currentvalue As Boolean = _DeferOrderCalculations
                _DeferOrderCalculations = value

                ' When deferral ends, the snapshot is rebuilt, amounts are recomputed, and the
                ' snapshot is rebuilt again so it holds the new amounts. Every other assignment,
                ' including setting False again, only raises the change notification.
                If currentvalue <> value AndAlso Not value Then
                    'Preserved data should be reset to avoid out of date data from being used.
                    IsDataPreserved = False
                    PreserveData()

                    ' Compute Amount values for the details and refresh preserved values.
                    ComputeAmountForDetails(True)
                    IsDataPreserved = False
                    PreserveData()

                Else
                    Me.NotifyPropertyChanged("DeferOrderCalculations")
                End If
            End Set
        End Property

        Public Overrides Property AutoReturn() As Boolean
            Get
                Return _AutoReturn
            End Get
            Set(ByVal value As Boolean)
                _AutoReturn = value
            End Set
        End Property
#End Region

        'Preserve  Data of order object and Order Line objects
        Protected Sub PreserveData()

            ' Rows that are detached are not snapshotted. Otherwise, while IsDataPreserved is
            ' False, the master is stored under key 0 and each valid line with a positive line
            ' number under its own number; lines numbered 0 or not valid are left out.
            If Me.SourceRow.RowState = DataRowState.Detached Then
                Return
            End If

            If Not IsDataPreserved Then

                If _PreservedOrderMaster Is Nothing Then
                    _PreservedOrderMaster = New OrderPreserve()
                End If

                _PreservedOrderMaster.PreserveObject(Me, 0)

                If _PreservedOrderDetails Is Nothing Then
                    _PreservedOrderDetails = New OrderPreserve()
                End If

                ' The details snapshot is cleared on each rebuild so that lines removed since the
                ' last call are not kept, while the master snapshot object is reused and
                ' overwritten.
                _PreservedOrderDetails.Clear()

                For Each oLine As OrderDetail In Me.Details
                    If oLine.OrderLineNumber > 0 AndAlso oLine.IsLineValid Then

                        _PreservedOrderDetails.PreserveObject(oLine, oLine.OrderLineNumber)
                        ' Each stored line also has PreventRecursion cleared, its read-only update
                        ' properties set, and its display amounts set from AmountDisplayMode.
                        oLine.PreventRecursion = False

                        oLine.SetReadOnlyPropertiesOnUpdate()

                        ' Use the AmountDisplayMode to display currency values
                        oLine.SetDisplayAmountValues(AmountDisplayMode)

                    End If
                Next

                ' The flag is set before the list-change events are raised, so a handler that
                ' calls PreserveData again returns without redoing the work.
                IsDataPreserved = True

                If Me.Container IsNot Nothing Then
                    CType(Me.Container, BusinessObjectCollection).RaiseListChanged()
                End If


                ' When the parent is a meeting room schedule master, the parent's own container is
                ' also told of the change.
                If Me.ParentObject Is Nothing = False AndAlso TypeOf Me.ParentObject Is CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster Then
                    CType(Me.ParentObject.Container, BusinessObjectCollection).RaiseListChanged()
                End If

            End If

        End Sub

        ''' <summary>
        ''' Asks OrderDefaultStructure for the rate structures that fit the ship-to and bill-to
        ''' customers on the order date. The list is stored in QualifiedRateStructures and the
        ''' chosen id in _QualifiedStructure. Without both customers the query uses empty ids and
        ''' sub id 0. Any issues raised by the lookup are moved onto this order, and the returned id
        ''' is then an empty string, so callers treat an empty result as no qualified structure.
        ''' </summary>
        Friend Function GetQualifiedStructure() As String

            Dim rateStructureId As String
            Dim defaultStructure As New OrderDefaultStructure


            If Me.ShipToCustomer IsNot Nothing AndAlso Me.BillToCustomer IsNot Nothing Then
                QualifiedRateStructures = defaultStructure.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me.ShipToCustomer.MasterCustomerId, Me.ShipToCustomer.SubCustomerId, _
                                                                                     Me.BillToCustomer.MasterCustomerId, Me.BillToCustomer.SubCustomerId, Me.OrderDate)

            Else
                QualifiedRateStructures = defaultStructure.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, String.Empty, 0, String.Empty, 0, Me.OrderDate)
            End If

            rateStructureId = defaultStructure.RateStructure

            If defaultStructure.ValidationIssues.Count > 0 Then
                ' Walks backward so that removing an issue does not shift the indexes still to be
                ' read.
                For i As Int16 = CType(defaultStructure.ValidationIssues.Count - 1, Int16) To 0 Step -1
                    Me.ValidationIssues.Add(defaultStructure.ValidationIssues(i))
                    defaultStructure.ValidationIssues.Remove(defaultStructure.ValidationIssues(i).Key)
                    rateStructureId = ""
                Next
            End If

            _QualifiedStructure = rateStructureId

            Return rateStructureId
        End Function

#Region " Sample Code "

#Region "Public Functions"
        ''' <summary>
        ''' Adds one new line by setting its product code. _ParentDetail refers to the new line only
        ''' while the code is set, and IsRateStructureChangedManually is False only for that span.
        ''' Unlike the id overload, it does no component, stock or error-line handling.
        ''' </summary>
        Public Overloads Overrides Function AddProduct(ByVal ProductCode As String) As CALNENIX.API.OrderInfo.IOrderDetails

            'Attaching the product to the order and adding new order line
            Me.IsRateStructureChangedManually = False
            _ParentDetail = Me.Details.AddNew()
            With _ParentDetail
                .ProductCode = ProductCode
            End With
            _ParentDetail = Nothing

            Me.IsRateStructureChangedManually = True
            Return Me.Details
        End Function


        ''' <summary>
        ''' Sets the line-level ship-to ids for a single call to the id overload and resets them to
        ''' empty and 0 afterwards. The id overload also clears them, and may first replace them
        ''' with line zero's ship-to.
        ''' </summary>
        Public Overloads Overrides Function AddProduct(ByVal ProductId As Long, ByVal LineLevelShipMasterCustomerId As String, ByVal LineLevelShipSubCustomerId As Integer) As CALNENIX.API.OrderInfo.IOrderDetails

            Me.LineLevelShipMasterCustomerId = LineLevelShipMasterCustomerId
            Me.LineLevelShipSubCustomerId = LineLevelShipSubCustomerId

            Dim orderDetails As CALNENIX.API.OrderInfo.IOrderDetails = AddProduct(ProductId)
            Me.LineLevelShipMasterCustomerId = String.Empty
            Me.LineLevelShipSubCustomerId = 0
            Return orderDetails

        End Function

        ''' <summary>
        ''' Adds a product by id through CreateOrder. When a point-of-sale batch is required it
        ''' returns Nothing and adds nothing. If creation fails or a component is out of stock, the
        ''' sub-product and component issues are gathered onto the parent issue. For lines not
        ''' transferred from another order, the failed lines are deleted unless the cause is stock.
        ''' The shared fields are reset at the end so the next add starts clean.
        ''' </summary>
        Public Overloads Overrides Function AddProduct(ByVal ProductId As Long) As CALNENIX.API.OrderInfo.IOrderDetails

            'Attaching the product to the order and adding new order line
            Me.IsRateStructureChangedManually = False

            ' Bug Fix : 14588 - Start
            If IsPOSBatchRequired Then
                Me.IsRateStructureChangedManually = True
                Return Nothing
            End If


            Me._TypeOfLineAdded = CALNENIX.Enumerations.OrderInfo.AddType.Products
            Me.ValidationIssues.TriggerValidationIssueEvent = True
            ' Clears the earlier parent-level component issue and the component list, so issues
            ' from a previous product are not carried into this add.
            InvalidComponentForParentDetailIssue.Assert(False, Me, Nothing, False)
            _ComponentList = Nothing
            Dim createOrderFlag As Boolean
            Dim componentOutOfStock As Boolean
            Dim masterLine As IOrderDetail
            masterLine = Me.Details.FindObject("OrderLineNumber", 0)

            If masterLine IsNot Nothing Then
                If StringsEqual(masterLine.ShipMasterCustomerId, ShipMasterCustomerId) = False OrElse masterLine.ShipSubCustomerId <> ShipSubCustomerId Then
                    LineLevelShipMasterCustomerId = masterLine.ShipMasterCustomerId
                    LineLevelShipSubCustomerId = masterLine.ShipSubCustomerId
                End If
            End If
            createOrderFlag = CreateOrder(ProductId)
            ' _ParentDetail is read here after CreateOrder, so it must refer to the added line by
            ' this point; its line number keys both the stock check and the gathering of issues.
            componentOutOfStock = HasComponentOutOfStock(_ParentDetail.OrderLineNumber)
            If createOrderFlag = False OrElse componentOutOfStock Then
                If createOrderFlag = False Then
                    'CreateorderFlag will be false when the product code added is not valid one.
                    _ParentDetail.IsLineDirty = True
                End If
                BuildValidationIssuesForParentLine(_ParentDetail.OrderLineNumber)
                ' A line missing either transfer field is treated as a fresh add: its error lines
                ' are deleted unless components are out of stock, and the detail error flag is
                ' cleared. A transferred line keeps its lines and its flag.
                If _ParentDetail.TransferFromOrderLineNumber = 0 OrElse _ParentDetail.TransferFromOrder = "" Then
                    If componentOutOfStock = False Then

                        DeleteErrorLines(_ParentDetail.OrderLineNumber, True, 0L, False)
                    End If
                    IsDetailErrorExists = False ' If the newline leads to error then errorflags will be set to zero
                End If
            End If
            _ParentDetail = Nothing
            LineLevelShipMasterCustomerId = ""
            LineLevelShipSubCustomerId = 0
            Me.ValidationIssues.TriggerValidationIssueEvent = True
            Me.IsRateStructureChangedManually = True
            Return Me.Details

        End Function

        ''' <summary>
        ''' True when some detail related to the parent line is flagged out of stock; FindObject
        ''' must match both criteria on one line.
        ''' </summary>
        Private Function HasComponentOutOfStock(ByVal intParentLineNo As Integer) As Boolean
            Dim criteria As New System.Collections.Specialized.ListDictionary()

            criteria.Add("RelatedLineNumber", intParentLineNo)
            criteria.Add("IsComponentOutOfStock", True)
            Return (Me.Details.FindObject(criteria) IsNot Nothing)

        End Function
        ''' <summary>
        ''' Joins the messages from every sub-product or component of the parent line into one text
        ''' and raises InvalidComponentForParentDetailIssue on the order. The header is added only
        ''' when the first message appears, so a parent whose related lines have no issues raises
        ''' nothing. For WEB orders, a RepeatedEventAlreadyExistsIssue on any related line sets
        ''' IsReject, and once set it stays set.
        ''' </summary>
        Private Sub BuildValidationIssuesForParentLine(ByVal ParentLineNumber As Integer)
            Dim strValidationMsg As System.Text.StringBuilder = Nothing
            Dim ParentOrderLine As IOrderDetail
            Dim sender As IIssue
            Dim lineNumber As Integer
            Dim i As Integer

            Dim IsReject As Boolean = False
            If Me.Details.Count > 0 Then
                Me.ValidationIssues.TriggerValidationIssueEvent = True
                ParentOrderLine = Me.Details.FindObject("OrderLineNumber", ParentLineNumber)

                For i = 0 To Me.Details.Count - 1
                    lineNumber = Me.Details(i).OrderLineNumber
                    ' The parent line itself can count only through IsSubProduct; IsComponent is
                    ' asked only about other lines.
                    If IsSubProduct(ParentLineNumber, lineNumber) OrElse (lineNumber <> ParentLineNumber AndAlso IsComponent(ParentLineNumber, lineNumber)) Then

                        For Each sender In Me.Details(i).ValidationIssuesForMe
                            If strValidationMsg Is Nothing Then
                                strValidationMsg = New System.Text.StringBuilder()
                                strValidationMsg.AppendLine("The sub-product/component(s) linked to this product has the following Issue(s):")
                                strValidationMsg.AppendLine()
                            End If
                            strValidationMsg.Append(sender.Message)
                            strValidationMsg.AppendLine()
                            If StringsEqual(OrderMethodCodeString, "WEB") AndAlso (TypeOf sender Is RepeatedEventAlreadyExistsIssue OrElse IsReject) Then
                                IsReject = True
                            End If

                        Next
                    End If
                Next
            End If

            If strValidationMsg IsNot Nothing Then
                'If line is DA/EDI Hybrid , VIP Web should be rejected.
                InvalidComponentForParentDetailIssue.Assert(True, Me, strValidationMsg.ToString, IsReject)
            End If

        End Sub

        ''' <summary>
        ''' GetRelatedLineNos gives a comma-separated list, and the line matches when one entry
        ''' equals its number as text: "3,5,7" with 5 gives True. Entries are compared exactly, so a
        ''' space next to a number would stop it from matching.
        ''' </summary>
        Private Function IsComponent(ByVal ParentLineNumber As Integer, ByVal ComponentLineNumber As Integer) As Boolean
            Dim arrRelatedLineNos() As String

            arrRelatedLineNos = GetRelatedLineNos(ParentLineNumber).Split(","c)
            For i As Integer = 0 To arrRelatedLineNos.Length - 1
                If arrRelatedLineNos(i) = CStr(ComponentLineNumber) Then
                    Return True
                End If
            Next

            Return False


        End Function

        ''' <summary>
        ''' True only when the last add was of sub-products, the line's ParentDetail number equals
        ''' its RelatedLineNumber, and both numbers passed name the same line, so a sub-product's
        ''' issues are read from the line itself.
        ''' </summary>
        Private Function IsSubProduct(ByVal ParentLineNumber As Integer, ByVal ComponentLineNumber As Integer) As Boolean
            Dim oDetail As IOrderDetail = Me.Details.FindObject("OrderLineNumber", ParentLineNumber)
            If _TypeOfLineAdded = CALNENIX.Enumerations.OrderInfo.AddType.SubProducts AndAlso oDetail.ParentDetail.OrderLineNumber = oDetail.RelatedLineNumber _
            AndAlso ParentLineNumber = ComponentLineNumber Then
                Return True
            End If
            Return False
        End Function

        Public Overrides ReadOnly Property IsDirtyLineExists() As Boolean
            Get
                Dim ydirtyLineFlag As Boolean = False

                ' Stops at the first dirty line; with no details it returns False.
                For i As Integer = 0 To Me.Details.Count - 1
                    If Me.Details(i).IsLineDirty Then
                        ydirtyLineFlag = True
                        Exit For
                    End If
                Next

                Return ydirtyLineFlag
            End Get
        End Property
        ''' <summary>
        ''' This method removes the Dirty OrderLines and will rollback all the changes done by the addProduct() method.
        ''' </summary>
        ''' <remarks>
        ''' This method has to be used after addProducts() method which occurs the adding of dirty lines.
        ''' </remarks>
        Public Overrides Sub RemoveDirtyOrderLines()
            ' Walks from the end so that deleting a line does not shift the indexes still to be
            ' visited.
            For i As Integer = Me.Details.Count - 1 To 0 Step -1
                If Me.Details(i).IsLineDirty Then
                    Delete(Me.Details(i).OrderLineNumber)
                End If
            Next
        End Sub
#End Region

#Region "Protected Functions"

        ''' <summary>
        ''' Sends a prepared detail down one of two paths. With no product id it adds nothing and
        ''' returns Nothing. A line above level 1 with a related line number is added as a
        ''' sub-product, with _SubProductDetail set for that call. Any other line becomes
        ''' _ParentDetail and goes through the id overload.
        ''' </summary>
        Protected Overrides Function AddProduct(ByVal oDetail As IOrderDetail) As CALNENIX.API.OrderInfo.IOrderDetails

            If oDetail.ProductId > 0 Then

                If oDetail.LineLevel > 1 AndAlso oDetail.RelatedLineNumber <> 0 Then
                    _SubProductDetail = oDetail
                    AddSubProduct(oDetail.ProductId, oDetail.RelatedLineNumber)
                    _SubProductDetail = Nothing

                Else
                    _ParentDetail = oDetail
                    _ComponentList = Nothing
                    Dim componentCollection As CALNENIX.API.OrderInfo.IOrderDetails = AddProduct(_ParentDetail.ProductId)
                    _ParentDetail = Nothing

                    If IsDirtyLineExists AndAlso componentCollection IsNot Nothing AndAlso componentCollection.Count = 1 AndAlso _
                          componentCollection(0).LineLevel = 1 AndAlso StringsEqual(componentCollection(0).Subsystem, "PCK") AndAlso _
                          StringsEqual(componentCollection(0).ProductTypeCodeString, "P") AndAlso StringsEqual(componentCollection(0).Product.PackageSelectionTypeCodeString, "FIXED") Then

                        ' Dirty lines are rolled back only when the details collection holds
                        ' exactly one line, and that line is level 1, in the PCK subsystem, of
                        ' product type P and with a FIXED package selection.
                        RemoveDirtyOrderLines()

                    End If

                    Return componentCollection
                End If

            End If

            'return no component as only product is being added as  a component.
            _ParentDetail = Nothing
            Return Nothing
        End Function
#End Region


#End Region

#Region " Point Of Sale code "

        ''' <summary>
        ''' True when the order is point of sale and a financial batch exists for the organization
        ''' and unit whose PosFlag is False. The batch issue is removed first and added again only
        ''' in that case. If it has already been responded to, it is removed so the prompt does not
        ''' repeat, but the result stays True.
        ''' </summary>
        Public Overrides ReadOnly Property IsPOSBatchRequired() As Boolean
            Get

                Dim blnBatchRequired As Boolean = False
                Dim IssueKey As String

                IssueKey = PointOfSaleBatchNotOpenIssue.GetKey(Me)

                If Me.ValidationIssues.Contains(IssueKey) Then
                    Me.ValidationIssues.Remove(IssueKey)
                End If

                If PosFlag AndAlso [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).PosFlag = False Then

                    IssueKey = PointOfSaleBatchNotOpenIssue.GetKey(Me)
                    If Not Me.ValidationIssues.Contains(IssueKey) Then
                        ValidationIssues.Add(New PointOfSaleBatchNotOpenIssue(Me, Batch))
                    End If
                    If Me.ValidationIssues.Contains(IssueKey) AndAlso Me.ValidationIssues(IssueKey).Responded Then
                        Me.ValidationIssues.Remove(IssueKey)
                    End If
                    blnBatchRequired = True
                End If


                Return blnBatchRequired

            End Get
        End Property

#End Region

#Region " Business Object "
        ''' <summary>
        ''' Calls usp_CopySalesRepsToOtherOrderLines with the sales rep id and the user id in upper
        ''' case. The return value reflects only whether the request succeeded.
        ''' </summary>
        Public Overrides Function CopySalesRepsToOtherCommissionableOrderLines(ByVal OrderDetailSalesRepId As Long) As Boolean
            Dim oResult As SqlObjects.IQueryResult = Nothing
            Dim oPReq As SqlObjects.IStoredProcedureRequest = Nothing
            Dim oReq As SqlObjects.IQueryRequest
            Dim errCode As Integer
            Dim errMessage As String = String.Empty

            oReq = Nothing

            oPReq = New SqlObjects.StoredProcedureRequest("usp_CopySalesRepsToOtherOrderLines")

            With oPReq
                .InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("@ip_OrderDetailSalesRepId", OrderDetailSalesRepId, ParameterDirection.Input))
                .InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("@ip_UserId", [Global].App.Context.UserId.ToUpper, ParameterDirection.Input))
                .InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("@op_ErrorNo", errCode, ParameterDirection.Output))
                .InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("@op_ErrorMessage", errMessage, ParameterDirection.Output))
            End With
            oReq = New SqlObjects.QueryRequest(oPReq, Nothing)
            oResult = [Global].App.Execute(oReq)
            If oResult.Success = False Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Checks the linked advertising contract against the order date and keeps one
        ''' InvalidContractIssue for the order. A missing contract fails. An ACTIVE contract whose
        ''' effective and expiration dates include the order date passes. An ACTIVE contract that
        ''' starts after the order date raises a future issue and passes only on a Proceed response.
        ''' Any other case raises an expired issue and fails.
        ''' </summary>
        Private Function IsAdvertisingContractValid() As Boolean
            Dim issue As InvalidContractIssue
            Dim bln As Boolean
            Dim issueKey As String

            issueKey = InvalidContractIssue.GetKey(Me)
            bln = True

            ' The issue is removed first, so each call starts with no InvalidContractIssue for
            ' this order.
            If Me.ValidationIssues.Contains(issueKey) Then
                Me.ValidationIssues.Remove(issueKey)
            End If

            If AdvertisingContract Is Nothing Then
                If Not Me.ValidationIssues.Contains(issueKey) Then
                    Me.ValidationIssues.Add(New InvalidContractIssue(Me, AdvertisingContractId, False))
                End If
                bln = False
            End If
            If bln Then

                With AdvertisingContract
                    ' Both bounds are inclusive: a contract effective in month 1 and expiring in
                    ' month 12 passes for an order in month 6, and also for an order dated on
                    ' either bound.
                    If StringsEqual(.ContractStatusCodeString, "ACTIVE") AndAlso .EffectiveDate <= OrderDate _
                    AndAlso .ExpirationDate >= OrderDate Then
                        bln = True
                    ElseIf StringsEqual(.ContractStatusCodeString, "ACTIVE") AndAlso .EffectiveDate > OrderDate Then


                        If Not Me.ValidationIssues.Contains(issueKey) Then
                            issue = New InvalidContractIssue(Me, AdvertisingContractId, True)
                            issue.IsInFuture = True
                            ValidationIssues.Add(issue)
                        End If

                        If Me.ValidationIssues.Contains(issueKey) AndAlso CType(Me.ValidationIssues(issueKey), IIssue).Responded Then
                            ' Only a Proceed response passes. The issue is removed once the
                            ' response has been read, whichever response it was.
                            If CType(Me.ValidationIssues(issueKey), IIssue).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Proceed Then
                                bln = True
                            Else
                                bln = False
                            End If
                            Me.ValidationIssues.Remove(issueKey)
                        Else
                            ' Without a response, the future issue becomes an information notice
                            ' with no response choices, is marked invalid, and the check fails.
                            issue.Responses.Clear()
                            issue.Severity = Validation.IssueSeverityEnum.Information
                            issue.IsInvalid = True
                            bln = False
                        End If

                    Else

                        If Not Me.ValidationIssues.Contains(issueKey) Then
                            issue = New InvalidContractIssue(Me, AdvertisingContractId, False)
                            issue.IsExpired = True
                            ValidationIssues.Add(issue)
                        End If
                        bln = False
                    End If

                End With
            End If

            Return bln
        End Function


#End Region
    End Class
End Namespace
