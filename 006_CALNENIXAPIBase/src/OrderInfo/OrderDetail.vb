' Extends the generated order line class so that assigning a line property also checks and
' validates it. Most setters store the value in the base class first and then call
' ValidatePropertyChange, unless PreventRecursion is set. The warehouse and bin setters go further
' for inventory lines that are already saved. They raise confirmation issues, roll back to the
' values captured on entry, and call SetBinLocationAndInventoryValues. While rolling back they
' turn IsWarehouseManuallyChanged off, so the nested assignments skip these checks. The Base
' amount setters unlock their read-only flag for the duration of the assignment and then restore
' it.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.DataAccessInfo
Imports System.Runtime.Serialization
Imports CALNENIX.Common.ExceptionMgr
Imports CALNENIX.API.CustomerInfo.CustomerProperties
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.CustomerInfo.CustomerAddressProperties
Imports CALNENIX.API.WebInfo
Imports CALNENIX.API.TaskSchedulerInfo
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports CALNENIX.API.CompanyInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.PremiumInfo

Namespace OrderInfo
   <Serializable()> _
   Partial Public Class OrderDetail
      Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region " Constants "
#End Region

#Region "Properties"
#Region "Fields"

#Region "Read/Write"

		Private _OrderNumberOrderLineNumberString As String = String.Empty
		''' <summary>
		''' Starts True so that the warehouse and bin checks run by default; the rollback paths set
		''' it False only while they write the old values back.
		''' </summary>
		Private _IsWarehouseManuallyChanged As Boolean = True
		''' <summary>
		''' Set only while the WarehouseId setter writes back the previous warehouse for a pending
		''' line, which blocks that branch from running a second time.
		''' </summary>
		Private _IsProductLocationReverted As Boolean

		Private _OrderMaster As IOrderMaster
		Private _ErrorExists As Boolean
		Private _SubstitutePoductList As ArrayList
		Private _ParentLineNo As Integer
		Private _ParentDetail As IOrderDetail
		Private _FindKeys As System.Collections.Specialized.ListDictionary
		Private _PriceItem As IProductPricing
		Private _BoothNumber As String = ""
		Private _BoothNumberBeforeChange As String = ""
		Private _IsBoothSizeChanged As Boolean
		Private _RecalcBoothSizeForNonInvBooths As Boolean = False
		Private _ProductBooth As IExhibitionProductBooth
		Private _BoothLocation As String = ""
		Private _BoothWidth As Decimal
		Private _BoothLength As Decimal
		Private _BoothAdjustmentSqUnits As Decimal
		Private _RecieptFetched As Boolean
		Private _Receipts As IARReceipts
		Private _IsPayFrequencyChanged As Boolean
		Private _IsSkipDiscountWhenCouponApplied As Boolean
		Private _IsAdjustment As Boolean
		Private _UnitAmount As Decimal
		Private _LineBalanceAmount As Decimal
		Private _SubProductTotalAmount As Decimal
		Private _SubProductWriteOff As Decimal
		Private _IsWriteOffAmountComputed As Boolean
		Private _WriteOffAmount As Decimal
		Private _IsWriteOffAmountExcludingAdvanceWriteOffComputed As Boolean
		Private _WriteOffAmountExcludingAdvanceWriteOff As Decimal
		Private _IsSubProductTotalComputed As Boolean
		Private _QualifiedStructure As String
		Private _IsProductQualifiedForBetterPrice As Boolean
		Private _PreservedOrderDetails As Dictionary(Of String, Dictionary(Of String, String))
		Private _QualificationMode As String
		Private _IsValueManuallyChanged As Boolean
		Private _RateStructureDefaultedFromMaster As Boolean
		Private _OrderFinancialAnalysis As IOrderFinancialAnalysis
		Private _PaidBadgeList As ICodeList
		Private _BillMeUser As IWebUserBillmes
		Private _IsBillMe As Boolean
		Private _IsRecordTypeDonation As Boolean
		Private _IsAmbiguousProduct As Boolean = False
		Private _BoothRequestsByShow As IExhibitionBoothRequests = Nothing
		Private _PackageDiscount As Decimal
		Private _CurrentAdjustmentAmount As Decimal
		Private _OrigAdj As Decimal
		Private _OrigUnitPrice As Decimal
		Private _CommentsForAdjustment As String
		Private _TotalLineCost As Decimal
		Private _PaymentsandRefunds As Decimal
		Private _PaymentsRefundsandTransfers As Decimal
		Private _TotalFinalBalance As Decimal
		Private _FutureBalancebySchedule As Decimal
		Private _CurrentBalanceDuebySchedule As Decimal
		Private _TotalLineCostwithSubLine As Decimal
		Private _PaymentsandRefundswithSubLine As Decimal
		Private _PaymentsRefundsandTransferswithSubLine As Decimal
		Private _TotalFinalBalancewithSubLine As Decimal
		Private _FutureBalancebySchedulewithSubLine As Decimal
		Private _CurrentBalanceDuebySchedulewithSubLine As Decimal
		Private _IsADVRateCardChanged As Boolean = False
		Private _PaidAmount As Decimal
		Private _DCDFileDownLoadInfo As IDigitalContentDeliverySendLog = Nothing
		Private _IsChangedManually As Boolean
		Private _ResultingBalance As Decimal
		Private _IsScheduleForced As Boolean
		Private _FacilityAddressInfo As ICustomerAddress
		Private _CommitInventoryFlagFetched As Boolean
		Private _CommitInventoryOnPerformaFlag As Boolean
		Private _IsDuesSheduleRecalculation As Boolean
		Private _PaidSchedulePercentage As Single
		Private _WriteOffSchedulePercentage As Single
		Private _PaidAmountInclDefReceipts As Decimal
		Private _PrevBoothAdjustmentSqUnits As Decimal
		Private _productratecode As IProductRateCode = Nothing
		Private _IsCanTransferPrintSubscriptionValidated As Boolean
		Private _IsCanTransferDigitalSubscriptionValidated As Boolean
		Private _IsProductRelationExistsForPrint As Boolean
		Private _IsProductRelationExistsForDigital As Boolean
		Private _AlternateSubscriptionProductIdToTransfer As Int64 = -1
		Private _NewCycleEndDateForTransferedFromLine As DateTime
		Private _NewEndIssueForTransferedFromLine As Integer = 0
		Private _CanRecalculatePrice As Boolean
		Private _strOriginalCountryCode As String
		Private _webShoppingCartItemIdRetrieved As Boolean
		Private _billMeLaterRetrieved As Boolean
		Private _AddressChangeInProgress As Boolean
		Private _BoothLocationRequired As Boolean
		Private _BoothNumberRequired As Boolean
		Private _IsPayFrequencySet As Boolean
		Private _OnShipCustomerChange As Boolean = False
		Private _boolMultipleSolicitorResponceRecieved As Boolean = False
		Private _UnPaidScheduleDeleted As Boolean = False
		Private _CanChangeUnitPrice As Boolean
		Private _CommitMeetingFlagFetched As Boolean
		Private _CommitMeetingOnPerformaFlag As Boolean

		Private _OrderBalanceWriteoff As IOrderBalanceWriteoff

		Private _DigitalSubscriptionEmailAddress As String = String.Empty
		Private _IsDigitalSubscription As Boolean
		Private _updateableBenefitsRetrieved As Boolean
		Private _UpdateableBenefitsOnSave As List(Of Tuple(Of Long, Boolean, Boolean)) = Nothing

      Private _PrimaryMeetingLocation As IMeetingProductLocation = Nothing
      Private _MeetingFacilityLocation As String = String.Empty
      Private _MeetingRoomDescription As String = String.Empty

      Private _RelatedLines As IOrderDetails = Nothing

#End Region

#Region "Read Only"
#End Region

#End Region

#End Region

#Region "Constructors"
		''' <summary>
		''' Used when the line is rebuilt from serialized data; both arguments go straight to the
		''' base class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' When the parent order master has an advertising contract whose media list holds exactly
		''' one entry, the new line defaults ParentProduct to that media code. The assignment goes
		''' through the ParentProduct override, so it is validated unless PreventRecursion is set.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
			If Container.ParentObject IsNot Nothing AndAlso TypeOf Me.Container.ParentObject Is IOrderMaster AndAlso _
				CType(Me.Container.ParentObject, IOrderMaster).AdvertisingContractId > 0 AndAlso _
				CType(Me.Container.ParentObject, IOrderMaster).AdvertisingContract.MediaList.Count = 1 Then
				ParentProduct = CType(Me.Container.ParentObject, IOrderMaster).AdvertisingContract.MediaList(0).MediaCode
			End If
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
#End Region

#Region "Methods"
#End Region

#Region "Code"

#Region "CheckForPaymentSchedule"
		''' <summary>
		''' Builds an exists query on ORDER_PAYMENT_SCHEDULE filtered by this line's order number
		''' and line number. It returns True only when the query succeeds and finds at least one
		''' row, so a failed query also yields False.
		''' </summary>
		Public Overrides Function CheckForPaymentSchedule() As Boolean
			Dim tmpReturn As Boolean = False
			Dim sr As IQueryResult
			Dim er As New ExistsRequest("ORDER_PAYMENT_SCHEDULE")

			With er
				.Tables.Add("ORDER_PAYMENT_SCHEDULE")
				.QueryParameters.Add("ORDER_PAYMENT_SCHEDULE", "ORDER_NO", "ORDER_NO", OrderNumber)
				.QueryParameters.Add("ORDER_PAYMENT_SCHEDULE", "ORDER_LINE_NO", "ORDER_LINE_NO", OrderLineNumber.ToString)
			End With

			sr = App.Execute(er)

			If sr.Success Then
				tmpReturn = (sr.DataSet.Tables(0).Rows.Count > 0)
			End If

			Return tmpReturn
		End Function

#End Region

#Region "IsOrderLineInvoiced"
		Public Overrides ReadOnly Property IsOrderLineInvoiced() As Boolean
			Get
				' Any non-empty invoice number counts as invoiced; both Nothing and an empty
				' string read as not invoiced.
				Return (Not String.IsNullOrEmpty(InvoiceNumber))
			End Get
		End Property

#End Region

#Region "QuestionnaireExist"
		Public Overrides ReadOnly Property QuestionnaireExist() As Boolean
			Get
				' The product's active questionnaire flag wins first; with no product, or with the
				' flag off, the line still qualifies if it already holds at least one order
				' question.
				If Product IsNot Nothing AndAlso Product.QuestionnaireActiveFlag Then
					Return True
				Else
					If OrderQuestions IsNot Nothing AndAlso OrderQuestions.Count > 0 Then
						Return True
					End If
				End If
				Return False
			End Get
		End Property
#End Region

#Region "OrderNumberOrderLineNumberString"
		Public Overrides ReadOnly Property OrderNumberOrderLineNumberString() As String
			Get
				Return OrderNumber.ToString & "-" & OrderLineNumber.ToString
			End Get
		End Property

#End Region

#Region "AuditEnabledSubscriptionProductId"
		 ''' <summary>
		 ''' Returns the ProductId of the list line if its of SUB type and audit enabled product
		 ''' If the line is MBR type, then return the ProductId associated with membership subscription if audit enabled
		 ''' </summary>
		 ''' <value></value>
		 ''' <returns></returns>
		 ''' <remarks></remarks>
		Public Overrides ReadOnly Property AuditEnabledSubscriptionProductId As Int64
			Get
				' Zero is the result whenever BPA audit is off, the subsystem is neither SUB nor
				' MBR, or no matching subscription product is found.
				Dim tmpAuditEnabledSubscriptioProductId As Int64 = 0
				'setup for new BPA audit
				If App.ApplicationRuntimeParameters.UseBPAAudit Then
					Dim subscriptionProduct As ISubscriptionProduct = Nothing
					If StringsEqual(SubSystem, "SUB") Then
						subscriptionProduct = Product.SubscriptionProduct
						If subscriptionProduct IsNot Nothing AndAlso StringsEqual(subscriptionProduct.AuditAgencyCodeString, "BPA") Then
							tmpAuditEnabledSubscriptioProductId = subscriptionProduct.ProductId
						End If
					ElseIf StringsEqual(SubSystem, "MBR") Then
						Dim mbrSub As IOrderMembershipSubscription
						' Scans the membership subscriptions in order and stops at the first whose
						' subscription product carries the "BPA" audit agency, so later matches
						' are ignored.
						For Each mbrSub In MembershipSubscriptions
							subscriptionProduct = mbrSub.Product.SubscriptionProduct
							If subscriptionProduct IsNot Nothing AndAlso StringsEqual(subscriptionProduct.AuditAgencyCodeString, "BPA") Then
								tmpAuditEnabledSubscriptioProductId = subscriptionProduct.ProductId
								Exit For
							End If
						Next
					End If
				End If

				Return tmpAuditEnabledSubscriptioProductId
			End Get
		End Property

#End Region

#Region "IsWarehouseManuallyChanged"
		''' <summary>
		''' The WarehouseId and BinLocation setters read this flag to decide whether to run their
		''' shipped and pending checks. They always set it back to True after a rollback rather than
		''' restoring its earlier value.
		''' </summary>
		Overrides Property IsWarehouseManuallyChanged() As Boolean
			Get
				Return _IsWarehouseManuallyChanged
			End Get
			Set(ByVal Value As Boolean)
				_IsWarehouseManuallyChanged = Value
			End Set
		End Property

#End Region

#Region "WarehouseId"
		Public Overrides Property WarehouseId() As Core.ICode
			Get
				Return MyBase.WarehouseId
			End Get
			Set(ByVal Value As Core.ICode)

				' The warehouse and bin are captured before any change so that every rollback path
				' below can restore them.
				Dim tmpCurrentWarehouseId As String = MyBase.WarehouseIdString
				Dim tmpCurrentBinLocation As String = BinLocation
				Dim tmpShippedResponse As IIssue = Nothing
				Dim tmpAllowChange As Boolean = False
				' Nothing happens, not even the ManualWarehouseFlag update, when the new code
				' equals the current one.
				If Not StringsEqual(MyBase.WarehouseIdString, Value.ToString) Then
					MyBase.WarehouseId = Value
					' Flags a blank warehouse code on a manually changed INV line, unless the
					' product type is "S".
					InvalidWarehouseIdIssue.Assert(IsWarehouseManuallyChanged AndAlso StringsEqual(SubSystem, "INV") AndAlso Not StringsEqual(ProductTypeCodeString, "S") AndAlso Value.Code.Length = 0, Me)
					' The confirmation and rollback logic applies only to lines that are already
					' saved.
					If (Me.IsWarehouseManuallyChanged AndAlso Not Me.IsNewObjectFlag) Then
						If Not StringsEqual(tmpCurrentWarehouseId, WarehouseIdString) AndAlso StringsEqual(SubSystem, "INV") AndAlso WarehouseIdString.Length > 0 Then
							' For a pending line, the issue is asserted and removed again at once,
							' and the old warehouse is written straight to the base string so this
							' setter is not re-entered. Execution then continues: "P" is not "S",
							' so the Else branch below allows the change and
							' SetBinLocationAndInventoryValues runs.
							If StringInArr(FulfillStatusCodeString, "P") AndAlso Not _IsProductLocationReverted Then
								PreShippedCodeExistsIssue.Assert(True, Me)
								tmpShippedResponse = ValidationIssues(PreShippedCodeExistsIssue.GetKey(Me))
								If Not (tmpShippedResponse Is Nothing) Then ValidationIssues.Remove(tmpShippedResponse)

								_IsProductLocationReverted = True
								MyBase.WarehouseIdString = tmpCurrentWarehouseId
								_IsProductLocationReverted = False
							End If
							' A shipped line needs the ChangeWarehouseIssue answered Yes. If it is
							' not, the old code is restored. The issue is removed in both cases,
							' so it is asked again on the next change. If the issue is not found,
							' tmpAllowChange stays False and inventory values are not
							' recalculated.
							If StringInArr(FulfillStatusCodeString, "S") Then
								ChangeWarehouseIssue.Assert(True, Me)
								tmpShippedResponse = ValidationIssues(ChangeWarehouseIssue.GetKey(Me))

								If Not (tmpShippedResponse Is Nothing) Then
									If Not tmpShippedResponse.Responses.SelectedResponse Is Nothing AndAlso _
										 tmpShippedResponse.Responses.SelectedResponse.Value = tmpShippedResponse.Responses(StandardResponseEnum.Yes).Value Then
										tmpAllowChange = True
									Else
										Me.IsWarehouseManuallyChanged = False
										' Writes Code on the current ICode object instead of
										' assigning WarehouseId, so this setter is not re-entered.
										Me.WarehouseId.Code = tmpCurrentWarehouseId
										Me.IsWarehouseManuallyChanged = True
									End If
									ValidationIssues.Remove(tmpShippedResponse)
								End If
							Else
								tmpAllowChange = True
							End If
							' An empty bin is passed. If the call reports failure, both warehouse
							' and bin go back to their values on entry, with the manual flag
							' dropped so the BinLocation setter skips its checks during the
							' restore.
							If tmpAllowChange AndAlso Not (SetBinLocationAndInventoryValues(String.Empty)) Then
								Me.IsWarehouseManuallyChanged = False
								Me.WarehouseId.Code = tmpCurrentWarehouseId
								Me.BinLocation = tmpCurrentBinLocation
								Me.IsWarehouseManuallyChanged = True
							End If
						End If
					End If
					'Set the  Manual Warehouse Flag if the Warehouse Id has been manually changed for Inventory Orders
					Me.ReadOnly("ManualWarehouseFlag") = False
					' The flag becomes whether WarehouseId now differs from its original loaded
					' value, so returning to the original warehouse clears it. This also runs
					' after a rollback.
					Me.ManualWarehouseFlag = IsPropertyValueChanged("WarehouseId")
					Me.ReadOnly("ManualWarehouseFlag") = True
				End If
			End Set
		End Property

#End Region

#Region "BinLocation"
		Public Overrides Property BinLocation() As String
			Get
				Return MyBase.BinLocation
			End Get
			Set(ByVal Value As String)
				Dim tmpCurrentBinLocation As String = MyBase.BinLocation
				Dim tmpShippedResponse As IIssue = Nothing
				Dim tmpAllowChange As Boolean = False
				' The new bin is stored before any check, so each rejection path below has to
				' write the captured value back.
				MyBase.BinLocation = Value
				' Flags a blank bin on a manually changed INV line, for new lines as well as saved
				' ones.
				InvalidWarehouseIdIssue.Assert(IsWarehouseManuallyChanged AndAlso StringsEqual(SubSystem, "INV") AndAlso Value.Length = 0, Me)
				If (Not IsNewObjectFlag) AndAlso IsWarehouseManuallyChanged AndAlso Not StringsEqual(tmpCurrentBinLocation, BinLocation) AndAlso StringsEqual(SubSystem, "INV") AndAlso BinLocation.Length > 0 Then
					' Unlike the warehouse setter, both shipped "S" and pending "P" lines ask for
					' confirmation here, and any other status accepts the change.
					If StringInArr(FulfillStatusCodeString, "S", "P") Then
						ChangeWarehouseIssue.Assert(True, Me)
						tmpShippedResponse = ValidationIssues(ChangeWarehouseIssue.GetKey(Me))
						If Not (tmpShippedResponse Is Nothing) Then
							If Not tmpShippedResponse.Responses.SelectedResponse Is Nothing AndAlso _
								 tmpShippedResponse.Responses.SelectedResponse.Value = tmpShippedResponse.Responses(StandardResponseEnum.Yes).Value Then
								tmpAllowChange = True
							Else
								Me.IsWarehouseManuallyChanged = False
								' This re-enters the setter. With the manual flag off, the
								' assertion and the check block both evaluate False, so the
								' restore runs no further logic.
								Me.BinLocation = tmpCurrentBinLocation
								Me.IsWarehouseManuallyChanged = True
							End If
							ValidationIssues.Remove(tmpShippedResponse)
						End If
					Else
						tmpAllowChange = True
					End If
					' The new bin itself is passed for inventory recalculation, and a False result
					' rolls the bin back.
					If tmpAllowChange AndAlso Not SetBinLocationAndInventoryValues(Value) Then
						'undo changes
						Me.IsWarehouseManuallyChanged = False
						Me.BinLocation = tmpCurrentBinLocation
						Me.IsWarehouseManuallyChanged = True
					End If
				End If
			End Set
		End Property

#End Region

#Region "ProductId"
		Public Overrides Property ProductId() As Int64
			Get
				Return MyBase.ProductId
			End Get
			Set(ByVal Value As Int64)
				' Same pattern as the other setters: the value is always stored, but
				' ValidatePropertyChange is skipped while PreventRecursion is set.
				MyBase.ProductId = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("ProductId", Value)
				End If
			End Set
		End Property

#End Region

#Region "ShipDate"
		Public Overrides Property ShipDate() As DateTime
			Get
				Return MyBase.ShipDate
			End Get
			Set(ByVal Value As DateTime)
				MyBase.ShipDate = Value
				' The issue applies only to a set ship date that is earlier than the invoice date
				' or the order date. An unset date compares as the minimum DateTime, so an unset
				' invoice or order date can never be later than the ship date.
				InvalidShipDateIssue.Assert(Not Value = Nothing AndAlso ((Not OrderDate = Nothing OrElse Not InvoiceDate = Nothing) AndAlso (Value < InvoiceDate OrElse Value < OrderDate)), Me)
			End Set
		End Property

#End Region

#Region "ProductCode"
		Overrides Property ProductCode() As String
			Get
				Return MyBase.ProductCode
			End Get
			Set(ByVal Value As String)
				MyBase.ProductCode = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("ProductCode", Value)
				End If
			End Set
		End Property

#End Region

#Region "ProductDescription"
		Overrides Property ProductDescription() As String
			Get
				' Each read overwrites the stored description with the product's ShortName
				' whenever a product resolves. A description set through the setter therefore
				' survives only on lines with no product.
				If Not ProductId = 0 AndAlso Not Product Is Nothing Then
					MyBase.ProductDescription = Product.ShortName
				End If
				Return MyBase.ProductDescription
			End Get
			Set(ByVal Value As String)
				MyBase.ProductDescription = Value
			End Set
		End Property

#End Region

#Region "ParentProduct"
		Public Overrides Property ParentProduct() As String
			Get
				Return MyBase.ParentProduct
			End Get
			Set(ByVal Value As String)
				MyBase.ParentProduct = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("ParentProduct", Value)
				End If
			End Set
		End Property

#End Region

#Region "BaseAdjustment"
		Public Overrides Property BaseAdjustment() As Decimal
			Get
				Return MyBase.BaseAdjustment
			End Get
			Set(ByVal Value As Decimal)
				Dim tmpIsReadOnly As Boolean = False

				' The read-only state is saved and cleared so that the base setter accepts the
				' value even on a locked field, then put back after validation. The other Base
				' amount setters below follow the same steps.
				tmpIsReadOnly = Me.ReadOnly("BaseAdjustment")
				Me.ReadOnly("BaseAdjustment") = False

				MyBase.BaseAdjustment = Value
				If Not (PreventRecursion) Then
               ValidatePropertyChange("BaseAdjustment", Value)
				End If
				Me.ReadOnly("BaseAdjustment") = tmpIsReadOnly
			End Set
		End Property

#End Region

#Region "BaseSpaceCreditAmount"
		Public Overrides Property BaseSpaceCreditAmount() As Decimal
			Get
				Return MyBase.BaseSpaceCreditAmount
			End Get
			Set(ByVal Value As Decimal)
				Dim tmpIsReadOnly As Boolean = False
				' Unlocks the field for this assignment and validation only, as in BaseAdjustment.
				tmpIsReadOnly = Me.ReadOnly("BaseSpaceCreditAmount")
				Me.ReadOnly("BaseSpaceCreditAmount") = False

				MyBase.BaseSpaceCreditAmount = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("BaseSpaceCreditAmount", Value)
				End If
				Me.ReadOnly("BaseSpaceCreditAmount") = tmpIsReadOnly
			End Set
		End Property
#End Region

#Region "BaseTradeForServiceAmount"
		Public Overrides Property BaseTradeForServiceAmount() As Decimal
			Get
				Return MyBase.BaseTradeForServiceAmount
			End Get
			Set(ByVal Value As Decimal)
				Dim tmpIsReadOnly As Boolean = False
				' Same temporary unlock as BaseAdjustment, so code can set the amount while users
				' still see the field as locked.
				tmpIsReadOnly = Me.ReadOnly("BaseTradeForServiceAmount")
				Me.ReadOnly("BaseTradeForServiceAmount") = False

				MyBase.BaseTradeForServiceAmount = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("BaseTradeForServiceAmount", Value)
				End If
				Me.ReadOnly("BaseTradeForServiceAmount") = tmpIsReadOnly
			End Set
		End Property
#End Region

#Region "BaseShipAmount"
		Public Overrides Property BaseShipAmount() As Decimal
			Get
				Return MyBase.BaseShipAmount
			End Get
			Set(ByVal Value As Decimal)
				Dim tmpIsReadOnly As Boolean = False
				' The saved read-only state is restored even when validation is skipped.
				tmpIsReadOnly = Me.ReadOnly("BaseShipAmount")
				Me.ReadOnly("BaseShipAmount") = False

				MyBase.BaseShipAmount = Value
				If Not (PreventRecursion) Then
               ValidatePropertyChange("BaseShipAmount", Value)
				End If

            Me.ReadOnly("BaseShipAmount") = tmpIsReadOnly
			End Set
		End Property
#End Region

#Region "CouponAmount"
		Public Overrides Property BaseCouponAmount() As Decimal
			Get
				Return MyBase.BaseCouponAmount
			End Get
			Set(ByVal Value As Decimal)
				Dim tmpIsReadOnly As Boolean = False

				' Assigning the same amount again does nothing, so no validation runs and the
				' read-only flag is left untouched.
				If Not MyBase.BaseCouponAmount = Value Then
					tmpIsReadOnly = Me.ReadOnly("BaseCouponAmount")
					Me.ReadOnly("BaseCouponAmount") = False

					MyBase.BaseCouponAmount = Value
					If Not PreventRecursion Then
                  ValidatePropertyChange("BaseCouponAmount", Value)
					End If
					Me.ReadOnly("BaseCouponAmount") = tmpIsReadOnly
				End If
			End Set
		End Property

#End Region

#Region "AgencyUnitDiscount"
		Public Overrides Property AgencyUnitDiscount() As Decimal
			Get
				Return MyBase.AgencyUnitDiscount
			End Get
			Set(ByVal Value As Decimal)
				' Negative discounts are clamped, for example -2.50 is stored and validated as 0.
				If Value.CompareTo(0D) < 0 Then
					Value = 0D
				End If
				MyBase.AgencyUnitDiscount = Value
				If Not (PreventRecursion) Then
               ValidatePropertyChange("AgencyUnitDiscount", Value)
				End If
			End Set
		End Property

#End Region

#Region "AgencyDiscountPercent"
		Public Overrides Property AgencyDiscountPercent() As Decimal
			Get
				Return MyBase.AgencyDiscountPercent
			End Get
			Set(ByVal Value As Decimal)
				MyBase.AgencyDiscountPercent = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("AgencyDiscountPercent", Value)
				End If
			End Set
		End Property

#End Region

#Region "ManualAgencyDiscountFlag"
		Public Overrides Property ManualAgencyDiscountFlag() As Boolean
			Get
				Return MyBase.ManualAgencyDiscountFlag
			End Get
			Set(ByVal Value As Boolean)
				MyBase.ManualAgencyDiscountFlag = Value
				If Not Value Then
					' Clearing the manual flag reverts the discount to its original loaded value
					' through the AgencyUnitDiscount setter, so clamping and validation apply to
					' the reverted amount too.
					AgencyUnitDiscount = CDec(GetOriginalPropertyValue("AgencyUnitDiscount"))
				End If

				If Not (PreventRecursion) Then
					ValidatePropertyChange("ManualAgencyDiscountFlag", Value)
				End If
			End Set
		End Property
#End Region

#Region "BaseUnitDiscount"
		Public Overrides Property BaseUnitDiscount() As Decimal
			Get
				Return MyBase.BaseUnitDiscount
			End Get
			Set(ByVal Value As Decimal)
				MyBase.BaseUnitDiscount = Value
				If Not (PreventRecursion) Then
               ValidatePropertyChange("BaseUnitDiscount", Value)
				End If
			End Set
		End Property
#End Region

#Region "BaseUnitPrice"
		Public Overrides Property BaseUnitPrice() As Decimal
			Get
				Return MyBase.BaseUnitPrice
			End Get
			Set(ByVal Value As Decimal)
				MyBase.BaseUnitPrice = Value
				If Not (PreventRecursion) Then
					' Premium defaults are checked before the general validation of the new price,
					' and both are skipped together under PreventRecursion.
					ValidateFndDefaultPremiums("BaseUnitPrice")
					ValidatePropertyChange("BaseUnitPrice", Value)
				End If
			End Set
		End Property

#End Region

#Region "CycleBeginDate"
		Public Overrides Property CycleBeginDate() As DateTime
			Get
				Return MyBase.CycleBeginDate
			End Get
			Set(ByVal Value As DateTime)
				MyBase.CycleBeginDate = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("CycleBeginDate", Value)
				End If
			End Set
		End Property

#End Region

#Region "CycleEndDate"
		Public Overrides Property CycleEndDate() As DateTime
			Get
				Return MyBase.CycleEndDate
			End Get
			Set(ByVal Value As DateTime)
				MyBase.CycleEndDate = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("CycleEndDate", Value)
				End If
			End Set
		End Property

#End Region

#Region "IsHotelReservationFlag"
		Public Overrides ReadOnly Property IsHotelReservationFlag As Boolean
			Get
				' True only for a saved line whose product has a meeting product with hotel
				' reservation enabled and whose line status is not "C".
				If Me.IsNewObjectFlag OrElse Product Is Nothing OrElse Product.MeetingProduct Is Nothing OrElse Not Product.MeetingProduct.EnableHotelReservationFlag OrElse Me.LineStatusCodeString = "C" Then
					Return False
				End If
				Return True
			End Get
		End Property

#End Region

#Region "FulfillStatusCode"
		Public Overrides Property FulfillStatusCode() As Core.ICode
			Get
				Return MyBase.FulfillStatusCode
			End Get
			Set(ByVal Value As Core.ICode)
				' The previous code is captured so that the transition can be detected after the
				' base assignment.
				Dim currentCode As String = MyBase.FulfillStatusCodeString
				MyBase.FulfillStatusCode = Value
				' On saved MBR or SUB lines, a change from "T" to "A" (compared without regard to
				' case) sets the grace date before validation runs.
				If Not IsNewObjectFlag AndAlso StringInArr(SubSystem, "MBR", "SUB") Then
					If String.Equals(currentCode, "T", StringComparison.InvariantCultureIgnoreCase) AndAlso _
						String.Equals(FulfillStatusCodeString, "A", StringComparison.InvariantCultureIgnoreCase) Then
						SetGraceDateForMBR()
					End If
				End If
				If Not (PreventRecursion) Then
					ValidatePropertyChange("FulfillStatusCode", Value)
				End If
			End Set
		End Property

#End Region

#Region "LineStatusCode"
		Public Overrides Property LineStatusCode() As Core.ICode
			Get
				Return MyBase.LineStatusCode
			End Get
			Set(ByVal Value As Core.ICode)
				' On a saved line whose original status is "C", every assignment is ignored: no
				' value change and no validation.
				If Not IsNewObjectFlag AndAlso GetOriginalPropertyValue("LineStatusCode") = "C" Then
					Exit Property
				End If
				Dim currentCode As String = MyBase.LineStatusCodeString
				MyBase.LineStatusCode = Value
				If Not (PreventRecursion) Then
					ValidatePropertyChange("LineStatusCode", Value)
				End If

				' For saved XBT booth lines, And binds tighter than OrElse. So a booth number
				' becomes required when the line moves from A to P with no booth number, or from P
				' to A with one. Every other transition, including an unchanged status, clears the
				' requirement.
				If Not IsNewObjectFlag AndAlso SubSystem = "XBT" AndAlso StringsEqual(ProductTypeCodeString, "BOOTH") AndAlso Not Productbooth Is Nothing Then
					If currentCode = "A" AndAlso LineStatusCodeString = "P" AndAlso BoothNumber.Length = 0 OrElse _
						currentCode = "P" AndAlso LineStatusCodeString = "A" AndAlso BoothNumber.Length > 0 Then
						Productbooth.Required("BoothNumber") = True
					Else
						Productbooth.Required("BoothNumber") = False
					End If
				End If
				' This applies to new lines as well, because only the P to A transition and the
				' booth product are checked here.
				If StringsEqual(SubSystem, "XBT") AndAlso StringsEqual(ProductTypeCodeString, "BOOTH") AndAlso Productbooth IsNot Nothing Then
					If currentCode = "P" AndAlso LineStatusCodeString = "A" Then
						'When the line status code chnages from pending to active, then create the featured product entries.....
						CreateBoothFeaturedProducts()
					End If
				End If
			End Set
		End Property

#End Region

#Region "ManualShipFlag"
		Overrides Property ManualShipFlag() As Boolean
			Get
				Return MyBase.ManualShipFlag
			End Get
			Set(ByVal Value As Boolean)
				' When an order is backordered and shipping charges are consolidated in the A/R line (or first line
				' when multiple items are on an order), ship fees are incorrectly generated on subsequent lines when MANUAL SHIPPING
				' is checked at the line level which is preventing backordered items from being invoiced.
				If Not MyBase.ManualShipFlag AndAlso Value <> False AndAlso StringsEqual(ShipViaCodeString, "") Then
					Dim tmpIssueKey As String = ""
					If Not StringsEqual(LineTypeCodeString, "IC") Then
						tmpIssueKey = InvalidManualShipChangeIssue.GetKey(Me, "ManualShipFlag")
						If Not ValidationIssues.Contains(tmpIssueKey) Then
							InvalidManualShipChangeIssue.Add(Me, Me.UniqueKey, "ManualShipFlag", "Ship Via has to be defined before setting shipping manually")
						End If
					End If
					Exit Property
				End If

				MyBase.ManualShipFlag = Value
				If Not (PreventRecursion) Then
               ValidatePropertyChange("ManualShipFlag", Value)
				End If
			End Set
		End Property

#End Region

#Region "OrderQuantity"
		Public Overrides Property OrderQuantity() As Int64
			Get
				Return MyBase.OrderQuantity
			End Get
			Set(ByVal Value As Int64)
				MyBase.OrderQuantity = Value
				If Not (PreventRecursion) Then
               ValidatePropertyChange("OrderQuantity", Value)
				End If
			End Set
		End Property

#End Region

#Region "PayFrequencyCode"

		Public Overrides Property PayFrequencyCode() As Core.ICode
			Get
				Return MyBase.PayFrequencyCode
			End Get
			Set(ByVal Value As Core.ICode)
				MyBase.PayFrequencyCode = Value
            ' There is no unchanged-value guard here, unlike BaseCouponAmount, so assigning the
            ' current code still runs validation.
            If Not PreventRecursion Then
               ValidatePropertyChange("PayFrequencyCode", Value)
            End If
			End Set

		End Property

#End Region

#End Region
	End Class

End Namespace
