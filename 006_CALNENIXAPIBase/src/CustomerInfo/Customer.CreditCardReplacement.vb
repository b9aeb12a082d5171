' Replaces a customer's stored credit card and moves open order lines and other org units' card
' rows from the old card profile to the new one; it also holds a few customer properties that
' filter or cache related collections. Both ReplaceCreditCard overloads save the new card first
' and refresh CustomerCreditCardProfiles. They then run SQL built by the get...Command helpers
' through ExecuteSQL: the old CUS_CREDIT_CARD row in the current org unit is deleted, and
' ORDER_DETAIL_CC_INFO and CUS_CREDIT_CARD rows are repointed. When the receipt type stays usable,
' updates without an org filter cover the other units. Otherwise the current unit gets the new
' receipt type, and ReplaceCreditCardInOtherOrganizations picks a matching receipt type unit by
' unit. Every statement is scoped to this customer's MasterCustomerId and SubCustomerId.
Imports System.Text

Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core
Imports ICreditCard = CALNENIX.API.Core.ICCProcessingInterface.ICreditCard
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Client.Implementation.ApplicationData
Imports CALNENIX.DataAccess
Imports CALNENIX.API.Base.CreditCardInfo

Namespace CustomerInfo

	Partial Public Class Customer
		Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region "Credit Card Enhancement(TCSF-280,290, 876)"
		''' <summary>
		''' Returns True once the new card is saved, whether or not the later SQL changes any rows.
		''' An empty card number, or a number with no valid receipt type in the current org unit,
		''' raises InvalidCreditCardNumberIssue and returns False. An unknown old profile id returns
		''' False without raising anything.
		''' </summary>
		Public Overrides Function ReplaceCreditCard(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As ICreditCard) As Boolean
			Dim validReceiptType As Boolean
			Dim Success As Boolean

			If CreditCardInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(CreditCardInfo.CardNumber) Then
				Dim receiptTypes As String() = getReceiptTypes(CreditCardInfo.CardNumber)
				If receiptTypes IsNot Nothing AndAlso receiptTypes.Length > 0 Then
					Dim OldCCProfile As ICustomerCreditCardProfile = DirectCast(CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", CustomerCreditCardProfileId), ICustomerCreditCardProfile)
					If OldCCProfile IsNot Nothing Then
						' The profile list is refreshed after the save so the loops below can find
						' the profile created for the new card.
						If AddCreditCardOfRecord(CreditCardInfo) Then
							Success = True
							CustomerCreditCardProfiles.Refresh(False)

							'Reference is not changed -only expiration date,Name on card ,Address etc
							If OldCCProfile.CCReference = GetMaskedCreditCardNo(CreditCardInfo.CardNumber) Then
								Return Success
							End If

							' The old profile's receipt type is kept if it is among the types
							' valid for the new number; e.g. old type A with valid types {A, B}
							' gives validReceiptType True, and no receipt type changes are
							' written.
							Dim SavedCCDetails As ICustomerOrderCreditCardDetailView = DirectCast(SavedCreditCards.FindObject("CustomerCreditCardProfileId", CustomerCreditCardProfileId), ICustomerOrderCreditCardDetailView)
							If SavedCCDetails IsNot Nothing Then
								For Each ReceiptType As String In receiptTypes
									If ReceiptType = SavedCCDetails.ReceiptTypeCodeString Then
										validReceiptType = True
										Exit For
									End If
								Next
							End If

							' CreditCards is reloaded only when a new receipt type must be read
							' from it further down.
							If Not validReceiptType Then
								CreditCards.Refresh(False)
							End If

							' Every profile carrying the old masked reference is migrated, not
							' only the one passed in, so a card stored under several handlers or
							' merchants is replaced in each.
							For Each cusCCprofile As ICustomerCreditCardProfile In CustomerCreditCardProfiles
								If cusCCprofile.CCReference = OldCCProfile.CCReference Then
									Dim oldCardReceiptType As String
									oldCardReceiptType = String.Empty
									Dim newCustomerCreditCardProfileId As Long

									' The first profile with the new masked reference and the same
									' payment handler and merchant ends the search; if none
									' matches those, the id of the last profile with the new
									' reference is kept.
									For Each CusCC As ICustomerCreditCardProfile In CustomerCreditCardProfiles
										If CusCC.CCReference = GetMaskedCreditCardNo(CreditCardInfo.CardNumber) Then
											newCustomerCreditCardProfileId = CusCC.CustomerCreditCardProfileId
											If CusCC.PaymentHandlerString = cusCCprofile.PaymentHandlerString AndAlso CusCC.MerchantId = cusCCprofile.MerchantId Then
												Exit For
											End If
										End If
									Next

									' Zero means no profile for the new card was found, so nothing
									' is deleted or repointed for this old profile.
									If newCustomerCreditCardProfileId > 0 Then
										' Only the current org unit's row is deleted; rows in
										' other units are repointed by the statements below.
										ExecuteSQL(getDeleteCusCreditCardCommand(cusCCprofile.CustomerCreditCardProfileId))
										If validReceiptType Then
											' An empty receipt type makes the order update span
											' all org units and the CUS_CREDIT_CARD update cover
											' every unit except the current one, whose row was
											' just deleted.
											ExecuteSQL(getReplaceOrderDetailCCInfoCommand(BusinessContext.OrgId, BusinessContext.OrgUnitId, cusCCprofile.CustomerCreditCardProfileId, newCustomerCreditCardProfileId, String.Empty))
											ExecuteSQL(getupdateCusCreditCardForOtherOrganizationsCommand(String.Empty, String.Empty, cusCCprofile.CustomerCreditCardProfileId, newCustomerCreditCardProfileId, String.Empty))
										Else
											Dim CardTypeCode As String = String.Empty
											' Reads the receipt type and card type the save gave
											' the new card, preferring a card whose first profile
											' has the old profile's handler and merchant; without
											' such a card, values from the last card with the new
											' reference remain.
											For Each CreditCard As ICustomerCreditCard In CreditCards
												If CreditCard.CCReference = GetMaskedCreditCardNo(CreditCardInfo.CardNumber) Then
													oldCardReceiptType = CreditCard.ReceiptTypeCodeString
													If CreditCard.ReceiptTypeInfo IsNot Nothing Then
														CardTypeCode = CreditCard.ReceiptTypeInfo.CreditCardTypeCodeString
													End If

													If CreditCard.CustomerCreditCardProfiles.Count > 0 AndAlso CreditCard.CustomerCreditCardProfiles(0).PaymentHandlerString = cusCCprofile.PaymentHandlerString AndAlso CreditCard.CustomerCreditCardProfiles(0).MerchantId = cusCCprofile.MerchantId Then
														Exit For
													End If
												End If
											Next
											' A non-empty receipt type limits this update to the
											' current org unit and rewrites RECEIPT_TYPE_CODE
											' there.
											ExecuteSQL(getReplaceOrderDetailCCInfoCommand(BusinessContext.OrgId, BusinessContext.OrgUnitId, cusCCprofile.CustomerCreditCardProfileId, newCustomerCreditCardProfileId, oldCardReceiptType))
											If Not String.IsNullOrEmpty(CardTypeCode) Then
												' Other units need their own receipt type for this
												' card type. They are matched by this old
												' profile's id.
												ReplaceCreditCardInOtherOrganizations(cusCCprofile.CustomerCreditCardProfileId, newCustomerCreditCardProfileId, CardTypeCode, String.Empty)
											End If
										End If
									End If
								End If
							Next

						End If
					End If
				Else
					InvalidCreditCardNumberIssue.Assert(True, Me)
				End If
			Else
				InvalidCreditCardNumberIssue.Assert(True, Me)
			End If
			Return Success
		End Function
		''' <summary>
		''' Replaces the card under an explicit pair of receipt types. Both codes must be non-empty
		''' and the old profile must exist, otherwise False is returned with no issue raised; True
		''' means the new card was saved.
		''' </summary>
		Public Overrides Function ReplaceCreditCard(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As ICreditCard, ByVal OldReceiptType As String, ByVal NewReceiptType As String) As Boolean
			Dim Success As Boolean

			If Not String.IsNullOrEmpty(OldReceiptType) AndAlso Not String.IsNullOrEmpty(NewReceiptType) Then
				Dim OldCCProfile As ICustomerCreditCardProfile = DirectCast(CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", CustomerCreditCardProfileId), ICustomerCreditCardProfile)
				If OldCCProfile IsNot Nothing Then
					Dim newProfileId As Long
					If AddCreditCardOfRecordForReceiptType(CustomerCreditCardProfileId, CreditCardInfo, OldReceiptType, NewReceiptType, newProfileId) Then
						Success = True
						CustomerCreditCardProfiles.Refresh(False)

						' Equal ids mean the old profile was kept for the new card, so nothing
						' needs deleting or repointing.
						If CustomerCreditCardProfileId <> newProfileId Then
							ExecuteSQL(getDeleteCusCreditCardCommand(CustomerCreditCardProfileId))
							Dim sameCardType As Boolean
							Dim crdTypeCode As String = String.Empty
							' Receipt types count as the same card type when their codes match or
							' both cached types share a credit card type code; the moved rows then
							' keep their receipt type.
							If OldReceiptType = NewReceiptType Then
								sameCardType = True
							Else
								Dim oldRecType As IARReceiptType
								Dim newRecType As IARReceiptType

								oldRecType = CachedApplicationData.ApplicationDataCache.ARReceiptType(BusinessContext.OrgId, BusinessContext.OrgUnitId, OldReceiptType)
								newRecType = CachedApplicationData.ApplicationDataCache.ARReceiptType(BusinessContext.OrgId, BusinessContext.OrgUnitId, NewReceiptType)

								If oldRecType IsNot Nothing AndAlso newRecType IsNot Nothing AndAlso oldRecType.CreditCardTypeCodeString = newRecType.CreditCardTypeCodeString Then
									sameCardType = True
								End If
								If newRecType IsNot Nothing Then
									crdTypeCode = newRecType.CreditCardTypeCodeString
								End If
							End If
							If sameCardType Then
								ExecuteSQL(getReplaceOrderDetailCCInfoCommand(BusinessContext.OrgId, BusinessContext.OrgUnitId, CustomerCreditCardProfileId, newProfileId, String.Empty))
								ExecuteSQL(getupdateCusCreditCardForOtherOrganizationsCommand(String.Empty, String.Empty, CustomerCreditCardProfileId, newProfileId, String.Empty))
							Else
								' The new receipt type applies only in the current unit; other
								' units get their own through
								' ReplaceCreditCardInOtherOrganizations, which is skipped when the
								' new type's card type code is unknown.
								ExecuteSQL(getReplaceOrderDetailCCInfoCommand(BusinessContext.OrgId, BusinessContext.OrgUnitId, CustomerCreditCardProfileId, newProfileId, NewReceiptType))
								If Not String.IsNullOrEmpty(crdTypeCode) Then
									ReplaceCreditCardInOtherOrganizations(CustomerCreditCardProfileId, newProfileId, crdTypeCode, String.Empty)
								End If
							End If
						End If
					End If
				End If
			End If
			Return Success
		End Function
		''' <summary>
		''' For each of this customer's card profiles used in another org unit, picks that unit's
		''' receipt type for NewCardType and moves its CUS_CREDIT_CARD and order rows to
		''' NewProfileId with that receipt type.
		''' </summary>
		Private Sub ReplaceCreditCardInOtherOrganizations(ByVal OldProfileId As Long, ByVal NewProfileId As Long, ByVal NewCardType As String, ByVal CCReference As String)

			Dim sql As StringBuilder = New StringBuilder()
			Dim rqsSet As RequestSet = New RequestSet
			Dim data As DataSet
			Dim req As SimpleRequest
			Dim receiptType As String

			With sql
				' Rows qualify when either the org or the unit differs from the current pair, so
				' another unit of the same org is included.
				.AppendLine("SELECT  CCVW.ORG_ID,  CCVW.ORG_UNIT_ID, CCVW.CUS_CREDIT_CARD_PROFILE_ID, CCP.PAYMENT_HANDLER, CCP.MERCHANT_ID FROM CUS_ORDER_CREDIT_CARD_PROFILE_VW CCVW(NOLOCK) ")
				.AppendLine(" INNER JOIN CUS_CREDIT_CARD_PROFILE CCP (NOLOCK) ON CCP.CUS_CREDIT_CARD_PROFILE_ID = CCVW.CUS_CREDIT_CARD_PROFILE_ID ")
				.AppendLine(" AND CCP.MASTER_CUSTOMER_ID = CCVW.MASTER_CUSTOMER_ID AND CCP.SUB_CUSTOMER_ID = CCVW.SUB_CUSTOMER_ID WHERE (CCVW.ORG_ID <>  ")
				.Append(QuoteString(BusinessContext.OrgId))
				.AppendLine(" OR CCVW.ORG_UNIT_ID <> ")
				.Append(QuoteString(BusinessContext.OrgUnitId))
				.AppendLine(" ) AND  CCVW.MASTER_CUSTOMER_ID = ")
				.Append(QuoteString(MasterCustomerId))
				.AppendLine(" AND  CCVW.SUB_CUSTOMER_ID = ")
				.Append(SubCustomerId)
				' A non-empty CCReference matches by masked reference, limited to profiles sharing
				' reference, handler and merchant; otherwise OldProfileId is matched. Both callers
				' here pass an empty CCReference. With neither filter, every profile of the
				' customer in other units is returned.
				If Not String.IsNullOrEmpty(CCReference) Then
					.AppendLine(" AND CCVW.CC_REFERENCE = ")
					.Append(QuoteString(CCReference))
					.AppendLine(" AND CCVW.CUS_CREDIT_CARD_PROFILE_ID in (SELECT DISTINCT CUS_CREDIT_CARD_PROFILE_ID FROM CUS_CREDIT_CARD_PROFILE CCORG (NOLOCK) WHERE ")
					.AppendLine(" CCORG.MASTER_CUSTOMER_ID = CCP.MASTER_CUSTOMER_ID AND CCORG.SUB_CUSTOMER_ID = CCP.SUB_CUSTOMER_ID AND ")
					.AppendLine(" CCORG.CC_REFERENCE = CCP.CC_REFERENCE AND CCORG.PAYMENT_HANDLER = CCP.PAYMENT_HANDLER AND CCORG.MERCHANT_ID = CCP.MERCHANT_ID) ")
				ElseIf OldProfileId > 0 Then
					.AppendLine(" AND CCVW.CUS_CREDIT_CARD_PROFILE_ID = ")
					.Append(OldProfileId)
				End If
			End With

			req = New SimpleRequest("CustomerCreditCardForOtherOrg", sql.ToString(), Nothing)
			rqsSet.Add(req)
			data = GetDataSet(rqsSet)
			If data IsNot Nothing AndAlso data.Tables.Count > 0 AndAlso data.Tables(0).Rows.Count > 0 Then
				For Each row As DataRow In data.Tables(0).Rows
					receiptType = String.Empty
					' Receipt types come from the row's own org unit cache, not the current one.
					Dim receiptTypes As IARReceiptTypes = CachedApplicationData.ApplicationDataCache.ARReceiptTypes(CStr(row("ORG_ID")), CStr(row("ORG_UNIT_ID")))
					If receiptTypes IsNot Nothing Then
						For Each recType As IARReceiptType In receiptTypes
							' The first active credit card receipt type with the row's payment
							' handler and NewCardType that has a GL cash account whose Vendor
							' equals the row's merchant id is chosen; e.g. with two such types
							' where only the second has that vendor, the second is used.
							If recType.ActiveFlag AndAlso recType.CreditCardReceiptFlag AndAlso recType.PaymentHandlerString = row("PAYMENT_HANDLER") AndAlso recType.CreditCardTypeCodeString = NewCardType Then
								For Each gLCashAccount As IGLCashAccount In recType.GLCashAccounts
									If gLCashAccount.Vendor = row("MERCHANT_ID") Then
										receiptType = recType.ReceiptTypeCode
										Exit For
									End If
								Next
								If Not String.IsNullOrEmpty(receiptType) Then
									Exit For
								End If
							End If
						Next
						' Rows with no matching receipt type keep pointing at the old profile.
						If Not String.IsNullOrEmpty(receiptType) Then
							ExecuteSQL(getupdateCusCreditCardForOtherOrganizationsCommand(CStr(row("ORG_ID")), CStr(row("ORG_UNIT_ID")), CType(row("CUS_CREDIT_CARD_PROFILE_ID"), Long), NewProfileId, receiptType))
							ExecuteSQL(getReplaceOrderDetailCCInfoCommand(CStr(row("ORG_ID")), CStr(row("ORG_UNIT_ID")), CType(row("CUS_CREDIT_CARD_PROFILE_ID"), Long), NewProfileId, receiptType))
						End If
					End If
				Next
			End If

		End Sub
		''' <summary>
		''' Saves the card as a new CreditCards entry under NewReceiptType and returns its profile
		''' id through newProfileId, which is left unchanged when the save fails.
		''' </summary>
		Private Function AddCreditCardOfRecordForReceiptType(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As ICreditCard, ByVal OldReceiptType As String, ByVal NewReceiptType As String, ByRef newProfileId As Long) As Boolean
			If CreditCardInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(CreditCardInfo.CardNumber) Then
				' Runs backwards so removing an entry doesn't shift indexes still to be visited;
				' any card with the same masked number already under NewReceiptType is dropped
				' before the new one is added.
				For I As Integer = CreditCards.Count - 1 To 0 Step -1
					If CreditCards(I).ReceiptTypeCodeString = NewReceiptType AndAlso CreditCards(I).CCReference = GetMaskedCreditCardNo(CreditCardInfo.CardNumber) Then
						CreditCards.Remove(CreditCards(I))
					End If
				Next
				Dim newCC As ICustomerCreditCard = CreditCards.AddNew()
				newCC.ReceiptTypeCodeString = NewReceiptType
				newCC.CCReferenceDecrypted = CreditCardInfo.CardNumber
				newCC.CCExpirationDate = CreditCardInfo.ExpirationDate
				newCC.Cvv2Number = CreditCardInfo.CVV2Number
				newCC.CCName = CreditCardInfo.NameOnCard
				newCC.CCCountryCode = CreditCardInfo.CountryCode
				newCC.CCAddress1 = CreditCardInfo.Address
				newCC.CCCity = CreditCardInfo.City
				newCC.CCState = CreditCardInfo.State
				newCC.CCPostalCode = CreditCardInfo.Zip
				' Optional fields are copied only when set: a start date later than Date.MinValue
				' and an issuer number above zero.
				If CreditCardInfo.StartDate > Date.MinValue Then
					newCC.CCStartDate = CreditCardInfo.StartDate
				End If
				If CreditCardInfo.IssuerNumber > 0 Then
					newCC.CCIssuerNumber = CreditCardInfo.IssuerNumber
				End If

				' The new card's profile id is read only after a successful save.
				Dim Success As Boolean = Container.Save()
				If Success Then
					newProfileId = newCC.CustomerCreditCardProfileId
				End If
				Return Success
			Else
				InvalidCreditCardNumberIssue.Assert(True, Me)
				Return False
			End If
		End Function
		''' <summary>
		''' Returns the receipt type codes the current org unit accepts for this number; the caller
		''' treats Nothing or an empty array as an invalid number.
		''' </summary>
		Private Function getReceiptTypes(ByVal CardNumber As String) As String()
			Dim Receipttypes As IARReceiptTypes = CachedApplicationData.ApplicationDataCache.ARReceiptTypes(BusinessContext.OrgId, BusinessContext.OrgUnitId)
			Return Receipttypes.GetValidReceiptTypesForCreditCard(CardNumber)
		End Function

		''' <summary>
		''' Deletes this customer's CUS_CREDIT_CARD row for the profile in the current org unit
		''' only. Each fragment goes on its own line, which the SQL tolerates.
		''' </summary>
		Private Function getDeleteCusCreditCardCommand(ByVal OldProfileId As Long) As String
			Dim sql As StringBuilder = New StringBuilder

			sql.AppendLine("DELETE FROM CUS_CREDIT_CARD WHERE ORG_ID = ")
			sql.AppendLine(QuoteString(BusinessContext.OrgId))
			sql.AppendLine(" AND ORG_UNIT_ID = ")
			sql.AppendLine(QuoteString(BusinessContext.OrgUnitId))
			sql.AppendLine(" AND MASTER_CUSTOMER_ID = ")
			sql.AppendLine(QuoteString(MasterCustomerId))
			sql.AppendLine(" AND SUB_CUSTOMER_ID = ")
			sql.AppendLine(SubCustomerId.ToString())
			sql.AppendLine(" AND CUS_CREDIT_CARD_PROFILE_ID = ")
			sql.AppendLine(OldProfileId.ToString())
			Return sql.ToString()
		End Function

		''' <summary>
		''' Moves open order card info from the old profile to the new one. It touches only lines on
		''' orders billed to this customer where neither the order nor the line has status 'C'. Each
		''' line must also be an unrenewed membership or subscription line set to renew to card,
		''' have a PENDING payment schedule entry, or be an uncancelled recurring gift.
		''' </summary>
		Private Function getReplaceOrderDetailCCInfoCommand(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal OldProfileId As Long, ByVal NewProfileId As Long, ByVal ReceiptType As String) As String
			Dim sql As StringBuilder = New StringBuilder

			sql.AppendLine("UPDATE ORDER_DETAIL_CC_INFO SET CUS_CREDIT_CARD_PROFILE_ID = ")
			sql.AppendLine(NewProfileId.ToString())
			' With a receipt type, the update also sets RECEIPT_TYPE_CODE and is limited to OrgId
			' and OrgUnitId; without one, those arguments are ignored and matching orders in every
			' unit are moved.
			If Not String.IsNullOrEmpty(ReceiptType) Then
				sql.AppendLine(" , RECEIPT_TYPE_CODE = ")
				sql.AppendLine(QuoteString(ReceiptType))
				sql.AppendLine(" FROM ORDER_MASTER OM (nolock), ORDER_DETAIL OD (nolock) WHERE OM.ORG_ID = ")
				sql.AppendLine(QuoteString(OrgId))
				sql.AppendLine(" AND OM.ORG_UNIT_ID = ")
				sql.AppendLine(QuoteString(OrgUnitId))
				sql.AppendLine(" AND ")
			Else
				sql.AppendLine(" FROM ORDER_MASTER OM (nolock), ORDER_DETAIL OD (nolock) WHERE ")
			End If
			sql.AppendLine(" OM.ORDER_STATUS_CODE <> 'C' AND OM.ORDER_NO = ORDER_DETAIL_CC_INFO.ORDER_NO ")
			sql.AppendLine(" AND OD.ORDER_NO = ORDER_DETAIL_CC_INFO.ORDER_NO AND OD.ORDER_LINE_NO = ORDER_DETAIL_CC_INFO.ORDER_LINE_NO AND OD.LINE_STATUS_CODE <> 'C' ")
			sql.AppendLine(" AND OM.ORDER_NO = ORDER_DETAIL_CC_INFO.ORDER_NO AND OM.BILL_MASTER_CUSTOMER_ID = ")
			sql.AppendLine(QuoteString(MasterCustomerId))
			sql.AppendLine(" AND OM.BILL_SUB_CUSTOMER_ID = ")
			sql.AppendLine(SubCustomerId.ToString())
			sql.AppendLine(" AND ((OD.SUBSYSTEM in ('MBR','SUB') AND OD.RENEW_TO_CC_FLAG = 'Y' AND OD. RENEWAL_CREATED_FLAG = 'N') ")
			sql.AppendLine(" OR (EXISTS (SELECT 1 FROM ORDER_PAYMENT_SCHEDULE OP  (nolock) WHERE OP.ORDER_NO = OD.ORDER_NO AND OP.ORDER_LINE_NO = OD.ORDER_LINE_NO AND  OP.PAYMENT_STATUS_CODE = 'PENDING')) ")
			sql.AppendLine(" OR (EXISTS (SELECT 1 FROM ORDER_FND_DETAIL OFD  (nolock) WHERE OFD.ORDER_NO = OD.ORDER_NO AND OFD.ORDER_LINE_NO = OD.ORDER_LINE_NO AND OFD.RECURRING_GIFT_FLAG = 'Y' and OFD.RECURRING_GIFT_STATUS_CODE <> 'CANCELLED'))) ")
			sql.AppendLine(" AND ORDER_DETAIL_CC_INFO.CUS_CREDIT_CARD_PROFILE_ID = ")
			sql.AppendLine(OldProfileId.ToString())
			Return sql.ToString()
		End Function

		''' <summary>
		''' Repoints this customer's CUS_CREDIT_CARD rows from the old profile to the new one.
		''' </summary>
		Private Function getupdateCusCreditCardForOtherOrganizationsCommand(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal OldProfileId As Long, ByVal NewProfileId As Long, ByVal ReceiptType As String) As String

			Dim sql As StringBuilder = New StringBuilder

			sql.AppendLine("UPDATE CUS_CREDIT_CARD SET CUS_CREDIT_CARD_PROFILE_ID = ")
			sql.AppendLine(NewProfileId.ToString())
			' With a receipt type, only the given org unit is updated and RECEIPT_TYPE_CODE is
			' set. Without one, every org unit pair except the current one is updated and OrgId
			' and OrgUnitId are ignored; e.g. current (O1, U1) still updates (O1, U2).
			If Not String.IsNullOrEmpty(ReceiptType) Then
				sql.AppendLine(" , RECEIPT_TYPE_CODE = ")
				sql.AppendLine(QuoteString(ReceiptType))
				sql.AppendLine(" WHERE ORG_ID = ")
				sql.AppendLine(QuoteString(OrgId))
				sql.AppendLine(" AND ORG_UNIT_ID = ")
				sql.AppendLine(QuoteString(OrgUnitId))
				sql.AppendLine(" AND ")
			Else
				sql.AppendLine(" WHERE (ORG_ID <> ")
				sql.AppendLine(QuoteString(BusinessContext.OrgId))
				sql.AppendLine(" OR ORG_UNIT_ID <> ")
				sql.AppendLine(QuoteString(BusinessContext.OrgUnitId))
				sql.AppendLine(" ) AND ")
			End If
			sql.AppendLine(" MASTER_CUSTOMER_ID = ")
			sql.AppendLine(QuoteString(MasterCustomerId))
			sql.AppendLine(" AND SUB_CUSTOMER_ID = ")
			sql.AppendLine(SubCustomerId.ToString())
			sql.AppendLine(" AND CUS_CREDIT_CARD_PROFILE_ID = ")
			sql.AppendLine(OldProfileId.ToString())
			Return sql.ToString()

		End Function

		''' <summary>
		''' Sends the statement through GetData under the request name ExecuteSQL; any result is
		''' discarded and affected rows are not checked.
		''' </summary>
		Private Sub ExecuteSQL(ByVal SQL As String)
			Dim req As SimpleRequest
			req = New SimpleRequest("ExecuteSQL", SQL, Nothing)
			GetData(req)
		End Sub

#End Region

#Region " Properties"

		''' <summary>
		''' E.g. master id X with sub id 0 gives "X - 0"; an empty master id gives an empty string
		''' whatever the sub id.
		''' </summary>
		Public Overrides ReadOnly Property DisplayPrimaryContactId As String
			Get
				If String.IsNullOrEmpty(PrimaryContactMasterCustomerId) Then
					Return String.Empty
				Else
					Return String.Format("{0} - {1}", MyBase.PrimaryContactMasterCustomerId, MyBase.PrimaryContactSubCustomerId)
				End If
			End Get
		End Property

#End Region

#Region "Methods"

		Public Overrides Property FundEventDetailID() As Long
			Get
				Return _FundEventDetailID
			End Get
			Set(ByVal value As Long)
				' The id is stored first so it is already in place when AddNewRegistrant runs;
				' every assignment triggers that call, even one repeating the current value.
				_FundEventDetailID = value
				AddNewRegistrant()
			End Set
		End Property

		Public Overrides ReadOnly Property ParentActivities() As IEnumerable(Of ICustomerActivity)
			Get
				' Deferred query, re-evaluated over Activities on each enumeration; keeps
				' activities whose ParentActivityId is 0.
				Return From acts In Activities.Cast(Of ICustomerActivity) Where acts.ParentActivityId = 0
			End Get
		End Property

		'Function to get All related activities of current selected members
		Public Overrides ReadOnly Property AllRelatedActivities() As ICustomerActivities
			Get
				' Rebuilt only when not cached or not filled; otherwise the cached collection is
				' returned as is, so a SelectedActivityId set later is not added.
				If _AllRelatedActivities Is Nothing OrElse Not _AllRelatedActivities.IsFilled Then
					'Changes made in base customer for perfomance issue.
					_AllRelatedActivities = MyBase.AllRelatedActivities
					' Makes sure the selected activity is present: if the base collection lacks
					' it, it is loaded alone by id and bulk-loaded into the cached collection.
					If SelectedActivityId > 0 Then
						Dim currentActivity As ICustomerActivity = _AllRelatedActivities.FindObject("CustomerActivityId", SelectedActivityId)
						If currentActivity Is Nothing Then
							Dim SelectedActivity As ICustomerActivities = DirectCast(GetCollection(NamespaceEnum.CustomerInfo, "CustomerActivities"), ICustomerActivities)
							SelectedActivity.Filter.Add("CustomerActivityId", SelectedActivityId)
							SelectedActivity.Fill()
							DirectCast(_AllRelatedActivities, BusinessObjectCollection).BulkLoad(DirectCast(SelectedActivity, BusinessObjectCollection))
						End If
					End If
				End If

				Return _AllRelatedActivities
			End Get
		End Property

		Public Overrides ReadOnly Property CustomerAppearanceViewList As ICustomerAppearanceViewList
			Get
				' Loaded once on first use and then cached.
				If _CustomerAppearanceViewList Is Nothing Then
					_CustomerAppearanceViewList = GetCustomerAppearanceViewListWithFilter()
				End If
				Return _CustomerAppearanceViewList
			End Get
		End Property

#End Region
        ''' <summary>
        ''' On every read, a non-dirty base collection is cleared and refilled with controls whose
        ''' org is the current one or '[ALL]' and whose unit is the current one or '[ALL]'. A dirty
        ''' collection is returned untouched, so pending edits aren't cleared.
        ''' </summary>
        Public Overrides ReadOnly Property SegmentControls() As CALNENIX.API.CustomerInfo.ICustomerSegmentControls
            Get
                Dim collection As ICustomerSegmentControls
                Dim sql As StringBuilder = New StringBuilder
                collection = MyBase.SegmentControls

                If collection IsNot Nothing AndAlso
                       Not collection.IsDirty Then
                    With sql
                        .Append("  org_id in ( ")
                        .Append(QuoteString(BusinessContext.OrgId) + ",'[ALL]'")
                        .Append(" ) ")

                        .Append(" and org_unit_id in ( ")
                        .Append(QuoteString(BusinessContext.OrgUnitId) + ",'[ALL]'")
                        .Append(" ) ")
                    End With
                    With collection
                        collection.Clear()
                        collection.Filter.Reset()
                        collection.Filter.Add(New FilterItem(sql.ToString()))
                        collection.Fill(True)
                    End With
                End If
                Return collection
            End Get
        End Property

        ''' <summary>
        ''' On every read, a non-dirty base collection is refilled with members whose
        ''' SegmentRuleCode is Org_Unit; a dirty collection is returned untouched.
        ''' </summary>
        Public Overrides ReadOnly Property OrgUnitCustomerSegmentMembers() As CALNENIX.API.CustomerInfo.ICustomerSegmentMembers
            Get
                Dim collection As ICustomerSegmentMembers

                collection = MyBase.OrgUnitCustomerSegmentMembers

                If collection IsNot Nothing AndAlso
                    Not collection.IsDirty Then

                    With collection
                        .Clear()
                        .Filter.Reset()
                        .FillMode = CollectionFillModeEnum.Filtered
                        .Filter.Add("SegmentRuleCode", "Org_Unit")
                        ' Which Fill overload runs depends on the current org unit's cached
                        ' SegmentControlFlag; without both an org and a unit in context, the plain
                        ' Fill is used.
                        If Not String.IsNullOrEmpty(BusinessContext.OrgId) AndAlso Not String.IsNullOrEmpty(BusinessContext.OrgUnitId) Then

                            Dim ouApplicationData As API.ApplicationInfo.IApplicationOrganizationUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId)
                            If ouApplicationData.SegmentControlFlag Then
                                .Fill()
                            Else
                                .Fill(True)
                            End If
                        Else
                            .Fill()
                        End If
                    End With
                End If
                Return collection
            End Get

        End Property
    End Class

End Namespace
