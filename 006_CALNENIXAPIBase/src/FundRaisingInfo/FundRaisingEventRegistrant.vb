' Extends the generated event registrant (a walker) with validation, save-command assembly, moves
' between walks and teams, credit handling, address proxying and receipt creation. Validate must
' run before GetCommands. Validate may record another head of household in _PreviousHOH, which
' GetCommands turns into an update and then clears; OnFillComplete also resets it. Setting
' FundRaisingEventTeamId arms _CreateTeamLinkGetCommand, which GetCommandForAddNewTeamLink
' consumes once to build a team link and forecasts. Address values are read from and written to
' the parent customer's address, and money totals are summed afresh from WalkerTransactions on
' every read.
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Common.Functions
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest
Imports UpdateRequest = CALNENIX.DataAccess.UpdateRequest


Namespace FundRaisingInfo
	<Serializable()> _
	Public Class FundRaisingEventRegistrant
		Inherits Generated.FundRaisingInfo.FundRaisingEventRegistrant

		''' <summary>
		''' Selects which total GetSummary accumulates over WalkerTransactions; each value backs
		''' exactly one read-only amount property further down.
		''' </summary>
		Private Enum SummaryType
			AmountReceived
			MatchingGiftsReceived
			TotalReceived
			MatchingGiftsOutstanding
			MoneyOutStanding
			OfflineDonations
		End Enum

		Private _CompanyName As String
		Private _PrimaryEmployerName As String = String.Empty
		''' <summary>
		''' Address-type code list cached by AddressTypeCodeList; it stays Nothing when the code
		''' table returns no entries, so the lookup runs again on the next read.
		''' </summary>
		Private _ListToReturnList As CALNENIX.API.Core.ICodeList = Nothing
		''' <summary>
		''' Participation-status code list cached by MoveRegisteredAsList, with the same
		''' retry-on-empty behaviour as the address-type list.
		''' </summary>
		Private _ListRegisteredAs As CALNENIX.API.Core.ICodeList = Nothing
		Private _TeamCaptains As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
		''' <summary>
		''' Connection demographics for this customer, loaded by CustomerDemographics and padded
		''' with default rows by SetDefaultsForDemoGraphics; the collection is reloaded whenever it
		''' is empty.
		''' </summary>
		Private _CusDemoGraphics As CALNENIX.API.CustomerInfo.ICustomerDemographics = Nothing
		''' <summary>
		''' Captain list for the target team of a move; SetRelatedDataForMoveTeam clears it whenever
		''' the move walk or move team changes, so the next read reloads it for the new pair.
		''' </summary>
		Private _MoveTeamCaptainList As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants = Nothing
		''' <summary>
		''' Event registrants loaded once by UpdatePreviousHeadOfHouseholdFlag and reused as a
		''' lookup table of related registrants by id on later validations.
		''' </summary>
		Private _RelatedRegistrants As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants = Nothing
		''' <summary>
		''' Both prize lists are built on first read from the receipt total at that moment; nothing
		''' in this class clears them afterwards.
		''' </summary>
		Private _QualifiedPrizeDetails As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes = Nothing
		Private _NonQualifiedPrizeDetails As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes
		''' <summary>
		''' Backing value for CreditAmount, loaded from FND_CREDIT by GetCreditAmount and otherwise
		''' changed only through the CreditAmount setter and its balance check.
		''' </summary>
		Private _CreditAmount As Decimal
		''' <summary>
		''' Armed when FundRaisingEventTeamId changes to a positive team;
		''' GetCommandForAddNewTeamLink disarms it when it handles a new link, so a link insert is
		''' built at most once per team change.
		''' </summary>
		Private _CreateTeamLinkGetCommand As Boolean = False
		''' <summary>
		''' Registrant id of another head of household found during Validate; GetCommands emits an
		''' update clearing that registrant's flag while this is positive, then resets it to zero.
		''' </summary>
		Private _PreviousHOH As Long = 0

		''' <summary>
		''' Every constructor only forwards to the matching base constructor; this one supports
		''' deserialization for the Serializable attribute.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Overrides Sub Validate()
			' Asserting with a False condition ahead of the base checks withdraws this issue, so
			' it is raised again only when the record-type check below fails for the current data.
			InvalidRegstirantConstituentIssue.Assert(False, Me, String.Empty, String.Empty)
			MyBase.Validate()

			' The record-type check needs a loaded customer and a non-empty master id; a walker
			' without a customer skips it, and any record type other than "I" raises the issue.
			If Me.RegistrantCustomerInfo IsNot Nothing AndAlso Me.MasterCustomerId.Length > 0 Then
				InvalidRegstirantConstituentIssue.Assert(StringsEqual(Me.RegistrantCustomerInfo.RecordType, "I") = False, Me, Me.RegistrantCustomerInfo.LabelName, Me.RegistrantCustomerInfo.RecordType)
			End If

			' A walker registered as TEAM must carry a non-zero team id; the code is compared
			' case-sensitively here, while IsTeamWalker lower-cases it first.
			WalkerRegisteredAsTeam.Assert((Me.RegisteredAsCodeString = "TEAM") AndAlso (Me.FundRaisingEventTeamId = 0), Me, "Team is not defined for Walker")
			' IsWalkerAlreadyRegisteredInEvent checks the in-memory container and, for new rows
			' only, the stored registrants.
			WalkerAlreadyRegisteredInEventIssue.Assert(IsWalkerAlreadyRegisteredInEvent(), Me, "Walker already registered for the event")
			' The head-of-household search runs only when the flag is on and the row is new or the
			' flag was just changed, so an unchanged saved flag never prompts; the search may set
			' _PreviousHOH for GetCommands.
			If Me.HeadOfHouseholdFlag Then
				If Me.IsNewObjectFlag OrElse Me.IsPropertyValueChanged("HeadOfHouseholdFlag") Then
					UpdatePreviousHeadOfHouseholdFlag()
				End If
			End If
			' New registrants get their default WALKER detail row here, during validation and
			' before the object is saved.
			If Me.IsNewObjectFlag Then
				CreateFundRaisingEvnentRegistrantDetail()
			End If
		End Sub

		''' <summary>
		''' Each later check overwrites the message, so the last applicable one is returned: an
		''' empty RegisteredAs wins over a missing team, which wins over a duplicate walker. An
		''' empty string means the move may proceed.
		''' </summary>
		Public Overrides Function ValidateBeforeMove() As String
			Dim strMessage As String = String.Empty

			If IsWalkerAlreadyExistsInNewWalk() Then
				strMessage = String.Format("{0} is already exist in Walk", MyBase.RegistrantCustomerInfo.LabelName)
			End If

			' MoveRegisteredAs is upper-cased here, so "team" and "TEAM" both require a non-zero
			' MoveTeamId.
			If MyBase.MoveRegisteredAs.ToUpper() = "TEAM" AndAlso MyBase.MoveTeamId = 0 Then
				strMessage = "Select a Team to Move Walker"
			End If

			If MyBase.MoveRegisteredAs.Length = 0 Then
				strMessage = "Select Registered As"
			End If

			Return strMessage
		End Function

		''' <summary>
		''' Raises a Yes/No confirmation issue and acts only when the selected response is Yes. With
		''' revenue on record the walker cannot be deleted; otherwise its status becomes DELETE, so
		''' it is marked rather than removed. The confirmation issue is withdrawn at the end on
		''' every path, so the next call asks again.
		''' </summary>
		Public Overrides Function DeleteWalker() As Boolean
			Dim blnDeleted As Boolean = False
			Dim issue As IIssue
			Dim strMessage As String = "Do you really want to delete this Walker?"
			' Both outcome issues from any earlier attempt are withdrawn before asking again.
			WalkerCannotbeDeletedIssue.Assert(False, Me)
			WalkerMarkedForDeletionIssue.Assert(False, Me)
			DeleteWalkerConfirmationIssue.Assert(True, Me, strMessage)
			issue = Me.ValidationIssues.Item(DeleteWalkerConfirmationIssue.GetKey(Me))
			' The selected response is compared by value with the Yes entry of the issue's own
			' response list; no response yet, or No, leaves blnDeleted False.
			If issue IsNot Nothing AndAlso issue.Responses.SelectedResponse IsNot Nothing AndAlso issue.Responses.SelectedResponse.Value = issue.Responses.Item(StandardResponseEnum.Yes).Value Then
				' Revenue means any ORDER_FND_DETAIL row that references this registrant id.
				If IsRevenueExistsForWalker() Then
					WalkerCannotbeDeletedIssue.Assert(True, Me)
				Else
					MyBase.RegistrantStatusCode = MyBase.RegistrantStatusCode.List("DELETE").ToCodeObject
					WalkerMarkedForDeletionIssue.Assert(True, Me)
					blnDeleted = True
				End If
			End If
			DeleteWalkerConfirmationIssue.Assert(False, Me, strMessage)

			Return blnDeleted
		End Function

		''' <summary>
		''' Builds the save batch in a fixed order: the team-link insert if any, demographic
		''' connection commands, clearing of other walkers' captain reference when this walker stops
		''' being captain, the base registrant commands, and last the update that drops the previous
		''' head of household's flag.
		''' </summary>
		Public Overrides Function GetCommands() As IRequestSet
			Dim rsComandSet As IRequestSet = Nothing
			Dim rsTeamLinkCommand As IRequestSet = Nothing
			rsComandSet = New RequestSet
			'Create team link 
			rsTeamLinkCommand = GetCommandForAddNewTeamLink()
			' GetCommandForAddNewTeamLink returns Nothing when no new link is needed, so it is
			' added only when present.
			If rsTeamLinkCommand IsNot Nothing Then
				rsComandSet.Add(rsTeamLinkCommand)
			End If

			rsComandSet.Add(GetRequestForDiabetesConnection())
			' Only an existing walker whose captain flag was just changed to False triggers this;
			' the update nulls TEAM_CAPTAIN_REGISTRANT_ID on every registrant row that pointed to
			' this one.
			If Not IsNewObjectFlag AndAlso Not TeamCaptainFlag AndAlso IsPropertyValueChanged("TeamCaptainFlag") Then
				rsComandSet.Add(GetCommandForUpdateTeamCaptainId())
			End If

			rsComandSet.Add(MyBase.GetCommands)

			' _PreviousHOH comes from Validate; resetting it after use stops a second GetCommands
			' call from repeating the update.
			If _PreviousHOH > 0 Then
				rsComandSet.Add(GetCommandForUpdateHOH)
				_PreviousHOH = 0
			End If
			Return rsComandSet
		End Function

		''' <summary>
		''' Loads this registrant's customer and, when exactly one matches and
		''' IsValidPrimaryRelation allows it, adds a corporate relationship to the given employer
		''' and saves the customers. IsValidPrimaryRelation returns False until Yes has been chosen
		''' on its prompt, so the first call usually returns False; a failed Save also returns
		''' False.
		''' </summary>
		Public Overrides Function CreateEmployerRelationship(ByVal EmployerMasterCustomerID As String, ByVal EmployerSubCustomerID As Integer) As Boolean
			Dim existingCustomers As ICustomers
			Dim blnSaved As Boolean = False
			existingCustomers = Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers")
			existingCustomers.Fill(Me.MasterCustomerId, Me.SubCustomerId)
			If existingCustomers IsNot Nothing AndAlso existingCustomers.Count = 1 AndAlso IsValidPrimaryRelation() Then
				CreateRelationship(existingCustomers(0), EmployerMasterCustomerID, EmployerSubCustomerID)
				blnSaved = existingCustomers.Save
			End If
			Return blnSaved
		End Function

		''' <summary>
		''' Clears the pending head-of-household id after loading. For a walker nested under a
		''' transaction view, the stored credit is read and passed to the CreditAmount setter;
		''' because GetCreditAmount already stored it in _CreditAmount, the setter sees no change
		''' and only refreshes the team's CreditAmount lock and raises the notification.
		''' </summary>
		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			_PreviousHOH = 0
			If ParentWalkerTransactionsView Is Nothing = False Then
				Me.CreditAmount = GetCreditAmount()
			End If
		End Sub

		''' <summary>
		''' Fills or reuses the single team-link child with data copied from the team record and
		''' marks it NEW. Returns True only when the team id is non-zero, exactly one team is found,
		''' the EventTeamLinkInfo child collection exists and a link row is available; otherwise it
		''' returns False and changes nothing.
		''' </summary>
		Public Overrides Function AssignTeamToEvent(ByVal lngTeamID As Long) As Boolean
			If lngTeamID <> 0 Then
				Dim linked As IFundRaisingEventTeamLink = Nothing
				Dim objTeam As IFundRaisingEventTeam = Nothing
				Dim objLinks As IFundRaisingEventTeamLinks = Nothing
				Dim objteams As IFundRaisingEventTeams = Nothing
				objteams = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeams")
				objteams.Fill(lngTeamID)
				If Not objteams Is Nothing AndAlso objteams.Count = 1 Then
					objTeam = objteams(0)
				End If
				linked = Me.EventTeamLinkInfo
				objLinks = Me.Children("EventTeamLinkInfo")
				If objTeam IsNot Nothing AndAlso objLinks IsNot Nothing Then
					' Pending edits on the link collection are reset first, so the row filled
					' below is either a fresh AddNew or the first row after the reset.
					If objLinks.IsDirty Then
						objLinks.ResetCollection(Nothing)
					End If
					If objLinks.Count = 0 Then
						linked = objLinks.AddNew()
					Else
						linked = objLinks(0)
					End If
					If linked IsNot Nothing Then
						linked.FundRaisingEventDetailId = FundRaisingEventDetailId
						linked.FundRaisingEventTeamId = lngTeamID
						linked.TeamName = objTeam.TeamName
						linked.ConstituentMasterCustomerId = objTeam.ConstituentMasterCustomerId
						linked.ConstituentSubCustomerId = objTeam.ConstituentSubCustomerId
						linked.LinkedConstituentName = objTeam.LinkedConstituentName
						linked.LinkedTeamStatusCode = linked.LinkedTeamStatusCode.List("NEW").ToCodeObject
						linked.TeamMessage = objTeam.Comments
						Return True
					End If
				End If
			End If
			Return False
		End Function

		Public Overrides Property FundRaisingEventTeamId() As Long
			Get
				Return MyBase.FundRaisingEventTeamId
			End Get
			Set(ByVal value As Long)
				Dim oldValue As Long = MyBase.FundRaisingEventTeamId
				MyBase.FundRaisingEventTeamId = value
				' Only a change to a positive team id arms the team-link insert and nulls
				' TeamCaptainRegistrantId; assigning the same id, or zero, leaves both alone.
				' Example: 0 to 12 arms it, 12 to 12 does not.
				If oldValue <> MyBase.FundRaisingEventTeamId AndAlso MyBase.FundRaisingEventTeamId > 0 Then
					_CreateTeamLinkGetCommand = True
					MyBase.SetNull("TeamCaptainRegistrantId")
				End If
			End Set
		End Property

		''' <summary>
		''' Prizes whose level is at most the walker's total received are qualified;
		''' NonQualifiedPrizeDetails uses the complementary greater-than filter, so each prize lands
		''' in exactly one list. Example: with 250 received, a 250 level qualifies and a 300 level
		''' does not.
		''' </summary>
		Public Overrides ReadOnly Property QualifiedPrizeDetails As IFundRaisingEventPrizes
			Get
				If _QualifiedPrizeDetails Is Nothing Then
					Dim ReceiptAmount As Decimal = 0
					_QualifiedPrizeDetails = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventPrizes")
					ReceiptAmount = GetRegistrantReceiptAmount()
					_QualifiedPrizeDetails.Filter.Add("PrizeLevelAmount", QueryOperatorEnum.LessThanEqualTo, ReceiptAmount)
					_QualifiedPrizeDetails.Fill()
				End If
				Return _QualifiedPrizeDetails
			End Get
		End Property

		''' <summary>
		''' Queried once on first read with its own fill, using the same receipt total as the
		''' qualified list.
		''' </summary>
		Public Overrides ReadOnly Property NonQualifiedPrizeDetails As IFundRaisingEventPrizes
			Get
				If _NonQualifiedPrizeDetails Is Nothing Then
					Dim ReceiptAmount As Decimal = 0
					ReceiptAmount = GetRegistrantReceiptAmount()
					_NonQualifiedPrizeDetails = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventPrizes")
					_NonQualifiedPrizeDetails.Filter.Add("PrizeLevelAmount", QueryOperatorEnum.GreaterThan, ReceiptAmount)
					_NonQualifiedPrizeDetails.Fill()
				End If
				Return _NonQualifiedPrizeDetails
			End Get
		End Property

		Public Overrides Property CreditAmount() As Decimal
			Get
				Return _CreditAmount
			End Get
			Set(ByVal value As Decimal)
				' Without a parent transaction view, or when the balance check fails, the new
				' value is dropped but the change notification below still fires.
				If ParentWalkerTransactionsView Is Nothing = False Then
					' CheckForCreditAmountBalance compares the new amount with RemainingAmount
					' plus the old credit. When the amount is unchanged, only the team lock is
					' refreshed and RemainingAmount is left alone.
					If CheckForCreditAmountBalance(value) AndAlso _CreditAmount <> value Then
						' The parent's RemainingAmount grows by the old credit minus the new one.
						' Example: remaining 100, credit changed from 20 to 50 gives 100 + (20 -
						' 50) = 70.
						Dim dblRemainingAmount As Decimal = ParentWalkerTransactionsView.RemainingAmount
						dblRemainingAmount = dblRemainingAmount + (_CreditAmount - value)
						_CreditAmount = value
						' Any positive credit makes the parent team link's CreditAmount read-only;
						' a zero credit unlocks it.
						SetEnableDisableTeamCreditAmount(value > 0)
						ParentWalkerTransactionsView.RemainingAmount = dblRemainingAmount
					ElseIf CheckForCreditAmountBalance(value) Then
						_CreditAmount = value
						SetEnableDisableTeamCreditAmount(value > 0)
					End If
				End If

				Me.NotifyPropertyChanged("CreditAmount")
			End Set
		End Property

		Public Overrides ReadOnly Property RegistrantCaptainName As String
			Get
				Dim strCaptainName As String = String.Empty
				If MyBase.RegistrantTeamCaptain IsNot Nothing AndAlso MyBase.RegistrantTeamCaptain.RegistrantCustomerInfo IsNot Nothing Then
					strCaptainName = MyBase.RegistrantTeamCaptain.RegistrantCustomerInfo.LabelName
				End If
				Return strCaptainName
			End Get
		End Property

		Public Overrides Property RegistrantName() As String
			Get
				Dim strRegistrantName As String = String.Empty
				If String.IsNullOrEmpty(MyBase.RegistrantName) = False Then
					strRegistrantName = MyBase.RegistrantName
				Else
					' Unnamed registrants show as "Guest N", where N comes from GetMyNumber: this
					' row's 1-based position, by registrant id, among container rows with an empty
					' master id.
					strRegistrantName = "Guest " + GetMyNumber().ToString
				End If
				Return strRegistrantName
			End Get
			Set(ByVal value As String)
				MyBase.RegistrantName = value
			End Set
		End Property

		Public Overrides ReadOnly Property EventName As String
			Get
				If FundEventDetail IsNot Nothing Then
					Return FundEventDetail.EventName
				Else
					Return String.Empty
				End If
			End Get
		End Property

		Public Overrides Property MasterCustomerId As String
			Get
				Return MyBase.MasterCustomerId
			End Get
			Set(ByVal value As String)
				' Calls RaiseListChanged on this row's container and on the parent's container;
				' unlike SubCustomerId, this fires even when the value is unchanged.
				MyBase.MasterCustomerId = value
				If Container IsNot Nothing Then
					CType(Container, BusinessObjectCollection).RaiseListChanged()
				End If

				If ParentObject Is Nothing = False AndAlso ParentObject.Container Is Nothing = False Then
					CType(ParentObject.Container, BusinessObjectCollection).RaiseListChanged()
				End If
			End Set
		End Property

		Public Overrides Property SubCustomerId As Integer
			Get
				Return MyBase.SubCustomerId
			End Get
			Set(ByVal value As Integer)
				' The equality guard means re-assigning the same sub id raises no list-changed
				' calls.
				If MyBase.SubCustomerId <> value Then
					MyBase.SubCustomerId = value
					If Container IsNot Nothing Then
						CType(Container, BusinessObjectCollection).RaiseListChanged()
					End If

					If ParentObject Is Nothing = False AndAlso ParentObject.Container Is Nothing = False Then
						CType(ParentObject.Container, BusinessObjectCollection).RaiseListChanged()
					End If
				End If
			End Set
		End Property

		Public Overrides Property TeamCaptainName As String
			Get
				' The getter always derives the name from the captain's customer label and never
				' returns what the setter stored in the base property.
				If RegistrantTeamCaptain IsNot Nothing AndAlso RegistrantTeamCaptain.RegistrantCustomerInfo IsNot Nothing Then
					Return RegistrantTeamCaptain.RegistrantCustomerInfo.LabelName
				End If
				Return String.Empty
			End Get
			Set(ByVal Value As String)
				MyBase.TeamCaptainName = Value
			End Set
		End Property

		Public Overrides ReadOnly Property LeadName As String
			Get
				' Only a team lead shows a lead name, taken from its own customer label; everyone
				' else gets an empty string.
				If TeamLeadFlag AndAlso RegistrantCustomerInfo IsNot Nothing Then
					Return RegistrantCustomerInfo.LabelName
				End If
				Return String.Empty
			End Get
		End Property


		Public Overrides Property AddressTypeCode As String
			Get
				Return MyBase.AddressTypeCode
			End Get
			Set(ByVal value As String)
				MyBase.AddressTypeCode = value
				' The pseudo-type BLANK, in any case, empties the address fields and locks them
				' read-only. Only Address1 raises its own change notification in either branch;
				' the other fields are written without one.
				If value.ToUpper = "BLANK" Then
					Address1 = String.Empty
					NotifyPropertyChanged("Address1")
					Address2 = String.Empty
					City = String.Empty
					State = String.Empty
					PostalCode = String.Empty
					SetAddressFields(True)
				Else
					' Any other type unlocks the fields, then picks the parent customer's address
					' of that type or creates a default one in the organization's default country,
					' flagged ship-to, bill-to and directory. That address is made primary and its
					' lines are copied here; without a parent customer nothing is copied.
					SetAddressFields(False)
					Dim address As ICustomerAddressDetail = Nothing
					If ParentCustomer IsNot Nothing Then
						ParentCustomer.Addresses.ResetCollection(Nothing)
						ParentCustomer.AddressDetails.ResetCollection(Nothing)
						address = ParentCustomer.AddressDetails.FindObject("AddressTypeCode", value)
						If address Is Nothing Then
							address = ParentCustomer.CreateDefaultAddress
							With address
								.ShipToFlag = True
								.BillToFlag = True
								.DirectoryFlag = True
								.AddressStatusCode = .AddressStatusCode.List(.AddressStatusCodeString).ToCodeObject
								.Address.CountryCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
								.AddressTypeCode = .AddressTypeCode.List(value).ToCodeObject
							End With

						End If
						address.MakeAddressPrimary()
						Address1 = address.Address.Address1
						NotifyPropertyChanged("Address1")
						Address2 = address.Address.Address2
						City = address.Address.City
						State = address.Address.State
						PostalCode = address.Address.PostalCode
					End If
				End If
			End Set
		End Property

		Public Overrides Property MoveFndEventDetailID As Long
			Get
				Return MyBase.MoveFndEventDetailID
			End Get
			Set(ByVal value As Long)
				MyBase.MoveFndEventDetailID = value
				' Changing the target walk drops the cached move captain list so
				' MoveTeamCaptainList reloads it for the new walk and team.
				SetRelatedDataForMoveTeam()
			End Set
		End Property

		Public Overrides Property MoveTeamId As Long
			Get
				Return MyBase.MoveTeamId
			End Get
			Set(ByVal value As Long)
				MyBase.MoveTeamId = value
				' Changing the target team invalidates the move captain list in the same way as
				' changing the target walk.
				SetRelatedDataForMoveTeam()
			End Set
		End Property

		Public Overrides ReadOnly Property IsActive As Boolean
			Get
				' The status is upper-cased before the comparison, so "active" and "ACTIVE" both
				' count.
				Return StringsEqual(MyBase.RegistrantStatusCodeString.ToUpper, "ACTIVE")
			End Get
		End Property

		Public Overrides Property MoveTeamCaptainList As IFundRaisingEventRegistrants
			Get
				' The list loads only when both target walk and team ids are positive; otherwise
				' the cached value, possibly Nothing, is returned. With exactly one matching team
				' link it takes that link's captains and copies its walker and captain counts into
				' the move fields; otherwise it uses an unfilled registrant collection and leaves
				' the counts as they were.
				If _MoveTeamCaptainList Is Nothing AndAlso MoveFndEventDetailID > 0 AndAlso MoveTeamId > 0 Then
					Dim teamColl As IFundRaisingEventTeamLinks = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeamLinks")
					teamColl.Fill(MoveFndEventDetailID, MoveTeamId)
					If teamColl.Count = 1 Then
						_MoveTeamCaptainList = teamColl(0).EventTeamCaptains
						MyBase.MoveTeamNumOfWalkers = teamColl(0).NumberOfWalkers
						MyBase.MoveTeamNumOfCaptains = teamColl(0).NumberOfCaptains
					Else
						_MoveTeamCaptainList = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventRegistrants")
					End If
				End If
				Return _MoveTeamCaptainList
			End Get
			Set(ByVal value As IFundRaisingEventRegistrants)
				_MoveTeamCaptainList = value
			End Set
		End Property

		Public Overrides ReadOnly Property MoveRegisteredAsList As ICodeList

			Get
				' Built from the FND PARTICIPATION_STATUS application codes; an empty code list
				' leaves the cache Nothing, so such a read returns Nothing and later reads retry.
				If _ListRegisteredAs Is Nothing Then
					Dim objCode As IAppCode
					objCode = New AppCode(Nothing, "", "FND", "PARTICIPATION_STATUS")

					If objCode.List.Count > 0 Then
						_ListRegisteredAs = objCode.List
					End If
				End If
				Return _ListRegisteredAs
			End Get
		End Property

		Public Overrides ReadOnly Property AddressTypeCodeList As ICodeList
			Get
				' Besides building the CUS ADDRESS_TYPE list, the first read pushes the parent
				' customer's primary address type through the AddressTypeCode setter, which can
				' make that address primary and copy its lines here. Later reads return the cache
				' without that side effect.
				If _ListToReturnList Is Nothing Then
					Dim objCode As IAppCode
					objCode = New AppCode(Nothing, "", "CUS", "ADDRESS_TYPE")

					If objCode.List.Count > 0 Then
						_ListToReturnList = objCode.List
					End If
					If ParentCustomer IsNot Nothing AndAlso ParentCustomer.PrimaryAddress IsNot Nothing Then
						If ParentCustomer.PrimaryAddress.AddressTypeCodeString IsNot Nothing Then
							AddressTypeCode = ParentCustomer.PrimaryAddress.AddressTypeCodeString
						End If
					End If
				End If
				Return _ListToReturnList
			End Get
		End Property

		Public Overrides ReadOnly Property CustomerDemographics As ICustomerDemographics
			Get
				' Reloads when the cache is missing or empty, filtered to this customer's
				' CONNECTION demographics; SetDefaultsForDemoGraphics then adds a row per
				' configured subcode, which keeps later reads on the cache. With an empty master
				' id no rows are added, so every read reloads.
				If _CusDemoGraphics Is Nothing OrElse _CusDemoGraphics.Count = 0 Then
					_CusDemoGraphics = Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerDemographics")
					_CusDemoGraphics.Filter.Add("MasterCustomerID", MasterCustomerId)
					_CusDemoGraphics.Filter.Add("SubCustomerID", SubCustomerId)
					_CusDemoGraphics.Filter.Add("DemographicCode", "CONNECTION")
					_CusDemoGraphics.Fill()
					SetDefaultsForDemoGraphics(False)
				End If
				Return _CusDemoGraphics
			End Get
		End Property


		Public Overrides Property City As String
			Get
				' City, Address1, Address2, State and PostalCode all proxy ParentCustomerAddress:
				' the parent customer's primary address, or its first address when there is none.
				' Without a parent customer, reads give an empty string and writes are dropped.
				If ParentCustomerAddress IsNot Nothing Then
					Return ParentCustomerAddress.City
				End If
				Return String.Empty
			End Get
			Set(ByVal value As String)
				If ParentCustomerAddress IsNot Nothing Then
					ParentCustomerAddress.City = value
				End If
			End Set
		End Property

		Public Overrides Property Address1 As String
			Get
				If ParentCustomerAddress IsNot Nothing Then
					Return ParentCustomerAddress.Address1
				End If
				Return String.Empty
			End Get
			Set(ByVal value As String)
				If ParentCustomerAddress IsNot Nothing Then
					ParentCustomerAddress.Address1 = value
				End If
			End Set
		End Property

		Public Overrides Property Address2 As String
			Get
				If ParentCustomerAddress IsNot Nothing Then
					Return ParentCustomerAddress.Address2
				End If
				Return String.Empty
			End Get
			Set(ByVal value As String)
				If ParentCustomerAddress IsNot Nothing Then
					ParentCustomerAddress.Address2 = value
				End If
			End Set
		End Property

		Public Overrides Property State As String
			Get
				If ParentCustomerAddress IsNot Nothing Then
					Return ParentCustomerAddress.State
				End If
				Return String.Empty
			End Get
			Set(ByVal value As String)
				If ParentCustomerAddress IsNot Nothing Then
					ParentCustomerAddress.State = value
				End If
			End Set
		End Property

		Public Overrides Property CompanyName As String
			Get
				' Reads the company from the parent's primary address detail, or from its first
				' address detail when there is no primary, and caches it; without a parent
				' customer the last value set is returned.
				If ParentCustomer IsNot Nothing Then
					If ParentCustomer.PrimaryAddress Is Nothing = False Then
						_CompanyName = ParentCustomer.PrimaryAddress.CompanyName
					Else
						_CompanyName = ParentCustomer.AddressDetails.Item(0).CompanyName
					End If
				End If
				Return _CompanyName
			End Get
			Set(ByVal value As String)
				' Address updates happen only when GetEmployerRecord finds the employer customer;
				' the value is always kept in _CompanyName and the base property.
				If ParentCustomer IsNot Nothing Then
					Dim objEmployerCustomer As ICustomer = GetEmployerRecord()
					Dim objEmployerCustomerAddress As ICustomerAddressDetail
					If objEmployerCustomer IsNot Nothing Then
						If objEmployerCustomer.PrimaryAddress Is Nothing = False Then
							ParentCustomer.PrimaryAddress.CompanyName = value
							objEmployerCustomerAddress = objEmployerCustomer.PrimaryAddress
						Else
							objEmployerCustomer.AddressDetails.Item(0).CompanyName = value
							objEmployerCustomerAddress = objEmployerCustomer.AddressDetails.Item(0)
						End If
					End If
				End If
				_CompanyName = value
				MyBase.CompanyName = value
			End Set
		End Property

		Public Overrides Property PrimaryEmployerName As String
			Get
				' Filled from the parent customer's primary employer only while the cached name is
				' empty, so a non-empty name that was set explicitly is kept; setting an empty
				' string lets the next read fetch it again.
				If ParentCustomer Is Nothing = False AndAlso _PrimaryEmployerName.Length = 0 AndAlso Not ParentCustomer.PrimaryEmployer Is Nothing Then
					_PrimaryEmployerName = ParentCustomer.PrimaryEmployer.LabelName
				End If
				Return _PrimaryEmployerName
			End Get
			Set(ByVal value As String)
				_PrimaryEmployerName = value
			End Set
		End Property

		Public Overrides Property PostalCode As String
			Get
				If ParentCustomerAddress IsNot Nothing Then
					Return ParentCustomerAddress.PostalCode
				End If
				Return String.Empty
			End Get
			Set(ByVal value As String)
				If ParentCustomerAddress IsNot Nothing Then
					' Empty values skip the lookup and are accepted. A non-empty value that
					' IsPostalCodeValid rejects raises an InvalidPropertyValue issue and leaves
					' the address and base value unchanged. The issue is asserted with the result,
					' so a valid value clears it.
					Dim blnInvalid As Boolean = Not String.IsNullOrEmpty(value) AndAlso Not IsPostalCodeValid(value)
					ValidationIssues.Assert(blnInvalid, New InvalidPropertyValue(Me, "PostalCode"))
					If Not blnInvalid Then
						ParentCustomerAddress.PostalCode = value
						MyBase.PostalCode = value
					End If
				End If
			End Set
		End Property

		Public Overrides Property IndividualWalker As Boolean
			Get
				Return StringsEqual(MyBase.RegisteredAsCodeString, "INDIV")
			End Get
			Set(ByVal value As Boolean)
				' True switches to INDIV and nulls the team and captain ids; False only switches
				' to TEAM. Assigning .Code on the existing code object bypasses the
				' RegisteredAsCode setter, so the team flags are not reset here.
				If value Then
					RegisteredAsCode.Code = "INDIV"
					Me.SetNull("TeamCaptainRegistrantId")
					Me.SetNull("FundRaisingEventTeamId")
				Else
					RegisteredAsCode.Code = "TEAM"
				End If
				' TeamCaptainFlag becomes read-only exactly when the walker is individual.
				Me.ReadOnly("TeamCaptainFlag") = value
			End Set
		End Property

		Public Overrides Property IsTeamWalker As Boolean
			Get
				' The code is lower-cased before comparing, so any casing of "team" counts; the
				' setter passes straight to the base.
				Return String.Equals(MyBase.RegisteredAsCodeString.ToLower(), "team")
			End Get
			Set(ByVal value As Boolean)
				MyBase.IsTeamWalker = value
			End Set
		End Property

		Public Overrides Property RegisteredAsCode As ICode
			Get
				Return MyBase.RegisteredAsCode
			End Get
			Set(ByVal value As ICode)
				MyBase.RegisteredAsCode = value
				' Assigning INDIV in any case clears the team id, the captain id and both team
				' flags; any other code leaves them as they were.
				If String.Equals(MyBase.RegisteredAsCode.Code.ToLower(), "indiv") Then
					MyBase.SetNull("FundRaisingEventTeamId")
					MyBase.SetNull("TeamCaptainRegistrantId")
					MyBase.TeamLeadFlag = False
					MyBase.TeamCaptainFlag = False
				End If
			End Set
		End Property

		''' <summary>
		''' Each amount property recomputes through GetSummary over WalkerTransactions on every
		''' read; nothing is cached.
		''' </summary>
		Public Overrides ReadOnly Property AmountReceived As Decimal
			Get
				Return GetSummary(SummaryType.AmountReceived)
			End Get
		End Property
		Public Overrides ReadOnly Property MatchingGiftsReceived As Decimal
			Get
				Return GetSummary(SummaryType.MatchingGiftsReceived)
			End Get
		End Property
		Public Overrides ReadOnly Property TotalReceived As Decimal
			Get
				Return GetSummary(SummaryType.TotalReceived)
			End Get
		End Property
		Public Overrides ReadOnly Property MatchingGiftsOutstanding As Decimal
			Get
				Return GetSummary(SummaryType.MatchingGiftsOutstanding)
			End Get
		End Property
		Public Overrides ReadOnly Property MoneyOutStanding As Decimal
			Get
				Return GetSummary(SummaryType.MoneyOutStanding)
			End Get
		End Property
		Public Overrides ReadOnly Property TotalOfflineDonationsRec As Decimal
			Get
				Return GetSummary(SummaryType.OfflineDonations)
			End Get
		End Property
		Public Overrides ReadOnly Property GoalPercentage As Decimal
			Get
				Dim dblPerc As Decimal = 0
				' The result is a fraction, not a percent: 150 received on a 600 goal gives 0.25.
				' A zero or negative goal yields 0 instead of dividing.
				If MyBase.GoalAmount > 0 Then
					dblPerc = TotalReceived / MyBase.GoalAmount
				End If

				Return dblPerc
			End Get
		End Property
		Public Overrides ReadOnly Property NetReceivable As Decimal
			Get
				' Received money of every type plus outstanding matching-gift pledges; outstanding
				' ordinary pledges are not added. Example: a regular row with 300 received and a
				' matching row pledged 300 with 100 received gives 400 + 200 = 600.
				Return TotalReceived + MatchingGiftsOutstanding
			End Get
		End Property

		Public Overrides Sub AddLinkedRegistrations(ByVal LinkedRegistrantMasterCustomerID As String, ByVal LinkedRegistrantSubCustomerID As Integer)

		End Sub

		Public Overrides Sub RemoveLinkedRegistration(ByVal Registrant As IFundRaisingEventRegistrant)

		End Sub

#Region "Private and Protected Methods"
		''' <summary>
		''' Searches this walker's event relationships for another related registrant already
		''' flagged head of household and remembers the first one in _PreviousHOH. The first pass
		''' adds a confirmation issue. Once it is answered, No turns this walker's flag off and
		''' forgets the other one, while Yes keeps _PreviousHOH so GetCommands clears the other
		''' flag; the issue is withdrawn either way.
		''' </summary>
		Private Sub UpdatePreviousHeadOfHouseholdFlag()
			Dim blnHOHExists As Boolean
			Dim theIssue As IIssue = Nothing
			Dim relatedRegistrant As IFundRaisingEventRegistrant = Nothing
			Dim relationShipView As IFundRaisingEventRelationshipView = Nothing
			Dim strHOHRegistrantName As String = String.Empty
			Dim key As String

			If Container IsNot Nothing Then
				If _RelatedRegistrants Is Nothing Then
					' The event's registrants are filled once and cached; later validations search
					' that same loaded list.
					Me.FundEventDetail.EventRegistrants.Fill(False, True, False)
					_RelatedRegistrants = Me.FundEventDetail.EventRegistrants
				End If
				For Each relationShipView In MyBase.FundEventRelationships
					' Relationships whose related registrant is not in the loaded list are
					' skipped.
					relatedRegistrant = _RelatedRegistrants.FindObject("FundRaisingEventRegistrantId", CLng(relationShipView.RelatedRegistrantId))
					If relatedRegistrant IsNot Nothing AndAlso relatedRegistrant.HeadOfHouseholdFlag Then
						' The walker's own row is skipped, so re-validating the current head of
						' household never prompts about itself.
						If relatedRegistrant.FundRaisingEventRegistrantId <> Me.FundRaisingEventRegistrantId Then
							strHOHRegistrantName = relatedRegistrant.RegistrantName
							_PreviousHOH = relatedRegistrant.FundRaisingEventRegistrantId
							blnHOHExists = True
							Exit For
						End If
					End If
				Next
			End If

			key = AnotherHeadOfHouseholdExistsIssue.GetKey(Me)
			theIssue = Me.ValidationIssues(key)
			Dim strmsg As String = String.Empty
			' No issue yet plus an existing head means the user has not been asked, so an issue
			' naming both people is added; the decision is taken on a later Validate once it has a
			' response.
			If theIssue Is Nothing AndAlso blnHOHExists Then
				strmsg = String.Format("'{0}' is defined as a Head of Household in this Walk. {1}Do you want to make '{2}' As Head of HouseHold?", strHOHRegistrantName, Environment.NewLine, Me.RegistrantCustomerInfo.LabelName)

				Me.ValidationIssues.Add(New AnotherHeadOfHouseholdExistsIssue(Me, strmsg))
			ElseIf blnHOHExists = True Then
				If theIssue.Responded Then
					If theIssue.Response.StandardResponseValue = StandardResponseEnum.No Then
						MyBase.HeadOfHouseholdFlag = False
						_PreviousHOH = 0
					End If
					AnotherHeadOfHouseholdExistsIssue.Assert(False, Me, strmsg)
				End If
			Else
				AnotherHeadOfHouseholdExistsIssue.Assert(False, Me, strmsg)
			End If
		End Sub

		''' <summary>
		''' Reads CREDIT_AMOUNT from FND_CREDIT for the parent view's order number and line. Only a
		''' single non-null row replaces the credit, which is also stored in _CreditAmount. A failed
		''' query, no row or a null amount returns the current _CreditAmount, and without a parent
		''' view the result is 0.
		''' </summary>
		Private Function GetCreditAmount() As Decimal
			Dim mdblCreditAmount As Decimal
			If Me.ParentWalkerTransactionsView Is Nothing = False Then
				mdblCreditAmount = _CreditAmount
				Dim selectRequest As ISelectRequest
				Dim result As IQueryResult

				selectRequest = New SelectRequest("FND_CREDIT")
				With selectRequest
					.Tables.Add("FND_CREDIT")
					.Tables("FND_CREDIT").ResultColumns.Add("CREDIT_AMOUNT")
					.MaxRows = 1
					.Parameters.Add(New ParameterItem("FND_CREDIT", "ORDER_NO", "p_ORDER_NO", Me.ParentWalkerTransactionsView.OrderNumber))
					.Parameters.Add(New ParameterItem("FND_CREDIT", "ORDER_LINE_NO", "p_ORDER_LINE_NO", Me.ParentWalkerTransactionsView.OrderLineNumber))
					result = CALNENIX.Global.App.Execute(selectRequest)
					If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count > 0 AndAlso result.DataSet.Tables(0).Rows.Count = 1 AndAlso result.DataSet.Tables(0).Rows(0).Item("CREDIT_AMOUNT") Is DBNull.Value = False Then
						mdblCreditAmount = CType(result.DataSet.Tables(0).Rows(0).Item("CREDIT_AMOUNT"), Decimal)
						_CreditAmount = mdblCreditAmount
					End If
				End With
			End If
			Return mdblCreditAmount
		End Function

		''' <summary>
		''' Collects the container rows with an empty master id, sorts their registrant ids in a
		''' SortedList and returns this row's index plus one. Example: ids 7, 3 and 9 give 3 → 1, 7
		''' → 2, 9 → 3. With no container or no such rows the result is 1; an absent id gives
		''' IndexOfKey -1, so the result is 0.
		''' </summary>
		Private Function GetMyNumber() As Integer
			Dim sortList As SortedList
			Dim objRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
			Dim arrNewRegistrants As Core.IBusinessObject() = Nothing
			Dim intPos As Integer = 0

			If Me.Container IsNot Nothing Then
				arrNewRegistrants = Me.Container.FindAll("MasterCustomerId", String.Empty)
				If arrNewRegistrants.Length > 0 Then
					sortList = New SortedList
					For Each objRegistrant In arrNewRegistrants
						' The ids must be distinct, because SortedList.Add rejects a repeated key.
						sortList.Add(objRegistrant.FundRaisingEventRegistrantId, objRegistrant.FundRaisingEventRegistrantId)
					Next

					intPos = sortList.IndexOfKey(Me.FundRaisingEventRegistrantId)
				End If
			End If

			Return intPos + 1
		End Function

		''' <summary>
		''' Sums AmountReceived over every walker transaction, the same figure as TotalReceived; no
		''' transactions gives 0.
		''' </summary>
		Private Function GetRegistrantReceiptAmount() As Decimal
			Dim mdblReceiptAmount As Decimal = 0
			Dim objWalkerTransaction As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView

			If Me.WalkerTransactions.Count > 0 Then
				For Each objWalkerTransaction In Me.WalkerTransactions
					mdblReceiptAmount = mdblReceiptAmount + objWalkerTransaction.AmountReceived
				Next
			End If
			Return mdblReceiptAmount
		End Function
		''' <summary>
		''' For each CONNECTION subcode configured in the application cache, marks the customer's
		''' existing demographic as selected for the walker or adds an unselected row stamped with
		''' the server time. Works on _CusDemoGraphics as just filled by CustomerDemographics, its
		''' only caller. Does nothing when the master id is empty or no subcodes are configured.
		''' </summary>
		Private Sub SetDefaultsForDemoGraphics(ByVal boolSelect As Boolean)
			Dim objCusDemographic As CALNENIX.API.CustomerInfo.ICustomerDemographic = Nothing
			Dim objCusDemographicConnection As CALNENIX.API.ApplicationInfo.IApplicationSubcodes
			Dim dblGoalAmount As Decimal
			If MasterCustomerId.Length > 0 Then
				objCusDemographicConnection = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("CUS", "DEMOGRAPHIC", "CONNECTION")
				If objCusDemographicConnection IsNot Nothing AndAlso objCusDemographicConnection.Count > 0 Then
					For Each objDemoGraphicSubCode As CALNENIX.API.ApplicationInfo.IApplicationSubcode In objCusDemographicConnection
						objCusDemographic = _CusDemoGraphics.FindObject("DemographicSubcode", objDemoGraphicSubCode.Subcode)
						If objCusDemographic Is Nothing Then
							objCusDemographic = _CusDemoGraphics.AddNew()
							objCusDemographic.DemographicCode.Code = "CONNECTION"
							objCusDemographic.DemographicSubcode.Code = objDemoGraphicSubCode.Subcode
							objCusDemographic.MasterCustomerId = MasterCustomerId
							objCusDemographic.SubCustomerId = SubCustomerId
							objCusDemographic.UserD1 = CALNENIX.Global.App.ServerDateTime
							objCusDemographic.SelectConnectionForWalker = False
							' Comments stay editable only on the subcode "other", compared
							' case-insensitively.
							objCusDemographic.ReadOnly("Comments") = Not StringsEqual(objCusDemographic.DemographicSubcode.Code.ToLower, "other")
						Else
							objCusDemographic.SelectConnectionForWalker = True
						End If
					Next
					' GoalAmount is set to another value and then back, so it ends unchanged after
					' passing through the base setter twice.
					dblGoalAmount = MyBase.GoalAmount
					MyBase.GoalAmount = 999.999D
					MyBase.GoalAmount = dblGoalAmount
				End If
			End If
		End Sub

		''' <summary>
		''' Removes connection demographics with SelectConnectionForWalker False, such as untouched
		''' rows added by SetDefaultsForDemoGraphics, then returns the collection's commands.
		''' Reading CustomerDemographics here first loads and defaults the collection when it is
		''' empty.
		''' </summary>
		Private Function GetRequestForDiabetesConnection() As IRequestSet
			Dim objCusDemographic As CALNENIX.API.CustomerInfo.ICustomerDemographic = Nothing
			Dim objCusDemographicConnection As CALNENIX.API.ApplicationInfo.IApplicationSubcodes
			objCusDemographicConnection = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("CUS", "DEMOGRAPHIC", "CONNECTION")
			If objCusDemographicConnection IsNot Nothing AndAlso objCusDemographicConnection.Count > 0 Then
				For Each objDemoGraphicSubCode As CALNENIX.API.ApplicationInfo.IApplicationSubcode In objCusDemographicConnection
					objCusDemographic = CustomerDemographics.FindObject("DemographicSubcode", objDemoGraphicSubCode.Subcode)
					If objCusDemographic IsNot Nothing AndAlso objCusDemographic.SelectConnectionForWalker = False Then
						Me.CustomerDemographics.Remove(objCusDemographic)
					End If
				Next
			End If
			Return Me.CustomerDemographics.GetCommands()
		End Function

		''' <summary>
		''' Builds a direct update that sets HEAD_OF_HOUSEHOLD_FLAG to 'N' on the registrant row
		''' whose id is _PreviousHOH; GetCommands calls it only while that id is positive.
		''' </summary>
		Private Function GetCommandForUpdateHOH() As IRequest
			Dim request As UpdateRequest = Nothing
			request = New UpdateRequest
			With request
				.TableName = "FND_EVENT_REGISTRANT"
				.AddColumn("HEAD_OF_HOUSEHOLD_FLAG", QuoteString("N"))
				.AddCondition(String.Format("FND_EVENT_REGISTRANT_ID={0}", _PreviousHOH))
			End With
			Return request
		End Function
		''' <summary>
		''' Nulls TEAM_CAPTAIN_REGISTRANT_ID on every registrant row that names this walker as
		''' captain, this walker's own row included.
		''' </summary>
		Private Function GetCommandForUpdateTeamCaptainId() As IRequest
			Dim request As UpdateRequest = Nothing
			request = New UpdateRequest
			With request
				.TableName = "FND_EVENT_REGISTRANT"
				.AddColumn("TEAM_CAPTAIN_REGISTRANT_ID", "NULL", False)
				.AddCondition(String.Format("TEAM_CAPTAIN_REGISTRANT_ID={0}", Me.FundRaisingEventRegistrantId))
			End With
			Return request
		End Function

		''' <summary>
		''' Runs only when a positive team and event detail are set, the team changed since the last
		''' build, and the team-link child is new. It copies that child into a fresh link with a
		''' TEAM forecast unless FND_EVENT_TEAM_LINK already has the pair. A team constituent
		''' without a forecast for the event also gets a COMPANY forecast. Returns Nothing when no
		''' link is built.
		''' </summary>
		Private Function GetCommandForAddNewTeamLink() As IRequestSet
			Dim searchCriteria As Hashtable
			Dim objteamlinks As IFundRaisingEventTeamLinks = Nothing
			Dim objLinkedTeam As IFundRaisingEventTeamLink = Nothing
			Dim objTeamForecast As IFundRaisingEventForecast
			Dim objCompanyForecasts As IFundRaisingEventForecasts
			Dim objComponentSet As IRequestSet = Nothing
			If Me.FundRaisingEventTeamId > 0 AndAlso Me.FundRaisingEventDetailId > 0 AndAlso _CreateTeamLinkGetCommand = True Then
				If Not Me.EventTeamLinkInfo Is Nothing AndAlso Me.EventTeamLinkInfo.IsNewObjectFlag Then
					' The flag is cleared before the existence check, so an already-stored link
					' still consumes it and no later save retries.
					_CreateTeamLinkGetCommand = False
					searchCriteria = New Hashtable()
					searchCriteria.Add("FND_EVENT_DETAIL_ID", Me.FundRaisingEventDetailId())
					searchCriteria.Add("FND_EVENT_TEAM_ID", Me.FundRaisingEventTeamId())
					' The check goes to the stored table, so a link that another registrant of the
					' same team already saved is not inserted again.
					If Not FundRaisingCommon.IsRecordExist("FND_EVENT_TEAM_LINK", searchCriteria, Nothing) Then
						objteamlinks = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeamLinks")
						objLinkedTeam = objteamlinks.AddNew()
						objLinkedTeam.FundRaisingEventDetailId = Me.EventTeamLinkInfo.FundRaisingEventDetailId()
						objLinkedTeam.FundRaisingEventTeamId = Me.EventTeamLinkInfo.FundRaisingEventTeamId()
						objLinkedTeam.TeamName = Me.EventTeamLinkInfo.TeamName()
						objLinkedTeam.ConstituentMasterCustomerId = Me.EventTeamLinkInfo.ConstituentMasterCustomerId()
						objLinkedTeam.ConstituentSubCustomerId = Me.EventTeamLinkInfo.ConstituentSubCustomerId()
						objLinkedTeam.LinkedConstituentName = Me.EventTeamLinkInfo.LinkedConstituentName()
						objLinkedTeam.LinkedTeamStatusCode.Code = Me.EventTeamLinkInfo.LinkedTeamStatusCodeString()
						objLinkedTeam.TeamMessage = Me.EventTeamLinkInfo.TeamMessage()
						objTeamForecast = objLinkedTeam.EventTeamForecast.AddNew()
						objTeamForecast.ForecastTypeCode.Code = "TEAM"
						objTeamForecast.FundRaisingEventMasterId = Me.FundEventDetail.FundRaisingEventMasterId
						objComponentSet = objteamlinks.GetCommands()
						' Only teams tied to a constituent customer get the company forecast, and
						' only once per event detail and customer.
						If objLinkedTeam.ConstituentMasterCustomerId.Length > 0 Then
							searchCriteria = New Hashtable()
							searchCriteria.Add("FND_EVENT_DETAIL_ID", Me.FundRaisingEventDetailId())
							searchCriteria.Add("MASTER_CUSTOMER_ID", objLinkedTeam.ConstituentMasterCustomerId())
							searchCriteria.Add("SUB_CUSTOMER_ID", objLinkedTeam.ConstituentSubCustomerId)
							If Not FundRaisingCommon.IsRecordExist("FND_EVENT_FORECAST", searchCriteria, Nothing) Then
								objCompanyForecasts = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventForecasts")
								objTeamForecast = objCompanyForecasts.AddNew()
								If objTeamForecast Is Nothing = False Then
									objTeamForecast.FundRaisingEventDetailId = Me.FundRaisingEventDetailId
									objTeamForecast.FundRaisingEventMasterId = Me.FundEventDetail.FundRaisingEventMasterId
									objTeamForecast.MasterCustomerId = objLinkedTeam.ConstituentMasterCustomerId
									objTeamForecast.SubCustomerId = objLinkedTeam.ConstituentSubCustomerId
									objTeamForecast.ForecastTypeCode.Code = "COMPANY"
								End If
								' The company forecast commands join the link's request set, so
								' the caller receives both in one set.
								objComponentSet.Add(objCompanyForecasts.GetCommands)
							End If
						End If
					End If
				End If
			End If
			Return objComponentSet
		End Function

		''' <summary>
		''' Creates a corporate relationship to the employer only when no primary Employment
		''' relationship to it exists; pending relationship edits are reset first. The relationship
		''' uses this registrant's ids, the same ids CreateEmployerRelationship used to load
		''' oCustomer.
		''' </summary>
		Private Sub CreateRelationship(ByVal oCustomer As CALNENIX.API.CustomerInfo.ICustomer, ByVal EmployerMasterCustomerID As String, ByVal EmployerSubCustomerID As Integer)
			Dim oPrimary As ListDictionary = New ListDictionary
			oPrimary.Add("PrimaryEmployerFlag", True)
			oPrimary.Add("RelatedMasterCustomerId", EmployerMasterCustomerID)
			oPrimary.Add("RelatedSubCustomerId", EmployerSubCustomerID)
			oPrimary.Add("RelationshipType", "Employment")
			oPrimary.Add("ReciprocalCode", "Employer")
			If oCustomer.Relationships.IsDirty Then
				oCustomer.Relationships.ResetCollection(Nothing)
			End If
			Dim oOldPrimary As CALNENIX.API.CustomerInfo.ICustomerRelationship
			oOldPrimary = oCustomer.Relationships.FindObject(oPrimary)
			If oOldPrimary Is Nothing = True Then
				oCustomer.Relationships.CreateCorporateRelationship(MasterCustomerId, SubCustomerId, EmployerMasterCustomerID, EmployerSubCustomerID)
			End If
		End Sub

		Private Function IsValidPrimaryRelation() As Boolean
			Dim blnValid As Boolean
			' With the WalkerEmployment runtime parameter on, a confirmation issue is raised and
			' True is returned only once Yes is selected, withdrawing the issue then; the first
			' call therefore returns False. With it off, True is returned without asking.
			If CALNENIX.Global.App.ApplicationRuntimeParameters.WalkerEmployment = True Then

				CustomerInfo.IsValidPrimaryRelationShip.Assert(True, Me, "Do you want to add Employment Relationship?")
				Dim issue As IIssue
				issue = Me.ValidationIssues(CustomerInfo.IsValidPrimaryRelationShip.GetKey(Me))
				If issue IsNot Nothing AndAlso issue.Responses.SelectedResponse IsNot Nothing AndAlso issue.Responses.SelectedResponse.Value = issue.Responses.Item(StandardResponseEnum.Yes).Value Then
					CustomerInfo.IsValidPrimaryRelationShip.Assert(False, Me, "")
					blnValid = True
				End If
			Else
				blnValid = True
			End If

			Return blnValid
		End Function

		Private Function IsPostalCodeValid(ByVal Postal As String) As Boolean
			' When the USA country record has postal validation turned off, every value passes;
			' otherwise the code, shortened as below, must exist in APP_POSTAL_CODE for this
			' organization and unit.
			If CachedApplicationData.ApplicationDataCache.Country("USA").ValidatePostalCodeFlag = False Then
				Return True
			End If

			Dim strPostalCode As String
			If Postal.Contains("-") AndAlso Postal.Length >= 5 Then
				' Only the first five characters of a hyphenated code are looked up, e.g.
				' "12345-6789" becomes "12345". A hyphenated value shorter than five characters
				' is looked up as entered.
				strPostalCode = Postal.Substring(0, 5)
			Else
				strPostalCode = Postal
			End If

			Return FundRaisingCommon.IsRecordExist(OrganizationId, OrganizationUnitId, "APP_POSTAL_CODE", "POSTAL_CODE", strPostalCode, True)
		End Function
		Public Overrides Property TeamCaptainFlag As Boolean
			Get
				Return MyBase.TeamCaptainFlag
			End Get
			Set(ByVal value As Boolean)
				MyBase.TeamCaptainFlag = value
				' Becoming captain points TeamCaptainRegistrantId at this walker's own id; giving
				' it up nulls it here, and GetCommands also clears it on other walkers that
				' referenced this one.
				If value = True Then
					Me.TeamCaptainRegistrantId = Me.FundRaisingEventRegistrantId
				Else
					Me.SetNull("TeamCaptainRegistrantId")
				End If
			End Set
		End Property

		''' <summary>
		''' Loads the customer named by the parent customer's walk employer ids; returns Nothing
		''' without a parent customer or unless exactly one customer matches.
		''' </summary>
		Private Function GetEmployerRecord() As ICustomer
			Dim oPrimary As ListDictionary = New ListDictionary
			Dim oEmployer As ICustomer = Nothing
			Dim customers As ICustomers
			If ParentCustomer IsNot Nothing Then
				customers = Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers")
				customers.Fill(ParentCustomer.WalkEmployerMasterCustomerID, ParentCustomer.WalkEmployerSubCustomerID)
				If customers.Count = 1 Then
					oEmployer = customers.Item(0)
				End If
			End If
			Return oEmployer
		End Function

		''' <summary>
		''' Finds among the parent customer's event registrants the one for the parent's current
		''' event detail id; Nothing without a parent customer.
		''' </summary>
		Private ReadOnly Property GetAddedRegistrants As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
			Get
				If ParentCustomer IsNot Nothing Then
					Return ParentCustomer.FundEventRegistrants.FindObject("FundRaisingEventDetailId", ParentCustomer.FundEventDetailID)
				Else
					Return Nothing
				End If
			End Get

		End Property
		''' <summary>
		''' Looks for any stored registrant row with this customer and event detail, regardless of
		''' team.
		''' </summary>
		Private Function ConstituentAlreadyRegistred() As Boolean
			Dim searchCriteria As Hashtable = New Hashtable()
			searchCriteria.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
			searchCriteria.Add("SUB_CUSTOMER_ID", SubCustomerId)
			searchCriteria.Add("FND_EVENT_DETAIL_ID", FundRaisingEventDetailId)
			Return FundRaisingCommon.IsRecordExist("FND_EVENT_REGISTRANT", searchCriteria, Nothing)
		End Function

		Private Function CheckForCreditAmountBalance(ByVal NewAmount As Decimal) As Boolean
			' When the team does not distribute the amount, a credit is allowed only if a parent
			' transaction view exists and the credit fits in its remaining amount plus the current
			' credit. Example: remaining 50 and no current credit with a request of 60 returns False.
			If Me.IsAmountDistributedByTeam = False AndAlso (ParentWalkerTransactionsView Is Nothing OrElse NewAmount > ParentWalkerTransactionsView.RemainingAmount + _CreditAmount) Then
				Return False
			End If
			Return True
		End Function

		''' <summary>
		''' Records a donation for this walker: finds the mapped product, creates an unsaved order
		''' billed to the donor, builds AR receipts for it, authorizes credit cards, sets receipt
		''' and transaction amounts, then saves the orders and then the receipts. Each failure
		''' raises and at once withdraws ProductSetupDoesNotExistIssue with its message and returns
		''' False.
		''' </summary>
		Public Overrides Function CreateReceipt(ByVal strDonorMasterCustomerId As String, ByVal lngDonorSubCustomerid As Long, ByVal StrRevenueType As String, ByVal strReceiptTypeCode As String, ByVal strPaymentType As String, ByVal strDonorParty As String, ByVal dblTransactionAmount As Decimal, ByVal bolNationalRevenue As Boolean, ByVal bolDepositatNational As Boolean, ByVal strCCReference As String, ByVal strCCName As String, ByVal dtCCExpirationDate As Date, ByVal strCvv2Number As String, ByVal StrCCIssuerNumber As Integer, ByVal StrCCStartDate As Date, ByVal strReceiptNote As String, ByVal strOrderNote As String, ByVal dblPledgeAmount As Decimal, ByVal boolCreatePaymentSchedule As Boolean, ByVal boolNoDonorInfo As Boolean) As Boolean
			Dim rtn As Boolean = False
			Dim productSetupMissing As Boolean = False
			Dim strMessage As String = String.Empty
			Dim strMsgCatagoryCode As String = String.Empty
			Dim strMsgTypeCode As String = String.Empty
			Dim oProduct As CALNENIX.API.ProductInfo.IProduct = Nothing

			oProduct = GetProdct(StrRevenueType, strReceiptTypeCode)

			' A mapped product still fails when a PLEDGE lacks either amount or a PAYMENT has a
			' zero transaction amount; other receipt types skip this check. Example: PLEDGE with
			' pledge 100 and transaction 0 is rejected.
			If Not oProduct Is Nothing AndAlso ((StringsEqual(strReceiptTypeCode.ToUpper(), "PLEDGE") AndAlso (dblPledgeAmount = 0 OrElse dblTransactionAmount = 0)) OrElse (StringsEqual(strReceiptTypeCode.ToUpper(), "PAYMENT") AndAlso dblTransactionAmount = 0)) Then
				productSetupMissing = True
			End If

			If productSetupMissing AndAlso StringsEqual(strReceiptTypeCode.ToUpper(), "PAYMENT") Then
				strMessage = "Please define Transaction Amount for the transaction"
			ElseIf productSetupMissing AndAlso StringsEqual(strReceiptTypeCode.ToUpper(), "PLEDGE") Then
				strMessage = "Please define Pledge Amount for transaction"
			End If

			' Asserted with the result, so a passing call also clears the message left by an
			' earlier failed call.
			TransactionAmountNotDefinedIssue.Assert(productSetupMissing, Me, strMessage)

			If productSetupMissing Then
				Return False
			End If

			Dim objOrders As CALNENIX.API.OrderInfo.IOrderMasters

			If Not oProduct Is Nothing Then
				' With no donor ids and the No Donor Information option, the event master's
				' chapter customer becomes the donor; without that option a donor is required.
				If String.IsNullOrEmpty(strDonorMasterCustomerId) AndAlso lngDonorSubCustomerid = 0 AndAlso boolNoDonorInfo = True Then
					If Me.FundEventDetail.EventMaster.ChapterMasterCustomerId IsNot DBNull.Value = True Then
						strDonorMasterCustomerId = Me.FundEventDetail.EventMaster.ChapterMasterCustomerId
						lngDonorSubCustomerid = Me.FundEventDetail.EventMaster.ChapterSubCustomerId
					Else
						ProductSetupDoesNotExistIssue.Assert(True, Me, "Please assign event customer for this walk")
						ProductSetupDoesNotExistIssue.Assert(False, Me, "")
						Return False
					End If
				ElseIf String.IsNullOrEmpty(strDonorMasterCustomerId) AndAlso lngDonorSubCustomerid = 0 AndAlso boolNoDonorInfo = False Then
					ProductSetupDoesNotExistIssue.Assert(True, Me, "Please select donor or select ""No Donor Information""")
					ProductSetupDoesNotExistIssue.Assert(False, Me, "")
					Return False
				End If
				'Creating an order
				objOrders = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")
				' The order is created for the walker's own customer ids, and its billing is
				' switched to the donor just below.
				Dim objOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster = objOrders.CreateNewOrder(oProduct.ProductId, MasterCustomerId, SubCustomerId, 0)

				If objOrders.ValidationIssues.Count > 0 Then
					objOrders.ValidationIssues.RemoveAll()
					ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating receipt,please contact to system administrator")
					ProductSetupDoesNotExistIssue.Assert(False, Me, "")
					Return False
				End If

				objOrderMaster.BillMasterCustomerId = strDonorMasterCustomerId
				objOrderMaster.BillSubCustomerId = lngDonorSubCustomerid

				For Count As Integer = 0 To objOrderMaster.Details.Count - 1
					Dim objOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = objOrderMaster.Details(Count)

					' Only the newly added main line for the mapped product is priced and linked
					' to this registrant; other lines keep their defaults.
					If objOrderDetail.ProductId = oProduct.ProductId AndAlso objOrderDetail.SourceRow.RowState = DataRowState.Added AndAlso objOrderDetail.IsMainLine = True Then
						If Not boolCreatePaymentSchedule Then
							objOrderDetail.PayFrequencyCode.Code = "IMMEDIATE"
						End If

						'Check which Transaction amount need to set pledge or receipt
						If strReceiptTypeCode.ToUpper() = "PLEDGE" Then
							objOrderDetail.DisplayUnitPrice = dblPledgeAmount
						Else
							objOrderDetail.DisplayUnitPrice = dblTransactionAmount
						End If

						If Not objOrderDetail.OrderFundRaisingDetail Is Nothing Then
							objOrderDetail.OrderFundRaisingDetail.FndEventDetailID = Me.FundRaisingEventDetailId
							objOrderDetail.OrderFundRaisingDetail.FndEventRegistrantID = Me.FundRaisingEventRegistrantId
						End If
						'Order Comments
						objOrderDetail.Comments = strOrderNote
					End If
				Next

				'Creating ARReceipt
				Dim objARReceipts As CALNENIX.API.AccountingInfo.IARReceipts

				objARReceipts = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")
				objARReceipts.CreateReceiptForUnsavedOrder(objOrders, strPaymentType)

				'Check any "creditCard payment type needs to be applied 
				For Each objARReceipt As CALNENIX.API.AccountingInfo.IARReceipt In objARReceipts
					If Not objARReceipt.ReceiptTypeInfo Is Nothing AndAlso objARReceipt.ReceiptTypeInfo.CreditCardReceiptFlag Then
						objARReceipt.CCReferenceDecrypted = strCCReference
						objARReceipt.CCName = strCCName
						objARReceipt.CCExpirationDate = dtCCExpirationDate
						objARReceipt.Cvv2Number = strCvv2Number

						'Authorize credit card
						If Not objARReceipt.AuthorizeCreditCard(False) Then
							ProductSetupDoesNotExistIssue.Assert(True, Me, "Credit Card Authorization failed.")
							ProductSetupDoesNotExistIssue.Assert(False, Me, "")
							Return False
						End If
					End If

					'Create Transaction
					Dim objARTransaction As CALNENIX.API.AccountingInfo.IARTransaction = objARReceipt.Transactions.FindObject("TransactionTypeCode", "1")
					objARReceipt.ActualAmount = dblTransactionAmount
					objARTransaction.ActualAmount = dblTransactionAmount * -1

					' When the currencies differ, the base amount is the actual amount divided by
					' the transaction's exchange rate. Example: -100 at rate 1.25 gives a base of
					' -80.
					If objARReceipt.CurrencyCode = objOrderMaster.BaseCurrency Then
						objARTransaction.BaseAmount = objARTransaction.ActualAmount
					Else
						objARTransaction.BaseAmount = objARTransaction.ActualAmount / objARTransaction.Xrate
					End If

					objARTransaction.ActualCurrencyCode = objARReceipt.CurrencyCode
					objARTransaction.PaymentAmount = objARTransaction.ActualAmount
					objARTransaction.PaymentXrate = objARReceipt.Xrate
					objARTransaction.PaymentCurrencyCode = objARReceipt.CurrencyCode

					' The receipt note is appended after a space to any existing receipt comment.
					objARReceipt.Comments = objARReceipt.Comments & " " & strReceiptNote
				Next

				objARReceipts.Validate()

				If objARReceipts.ValidationIssues.Count > 0 Then
					objARReceipts.ValidationIssues.RemoveAll()
					ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating receipt,please contact to system administrator")
					ProductSetupDoesNotExistIssue.Assert(False, Me, "")
					Return False
				End If

				objOrders.Save()

				' Issues that need a response are answered Yes and the save is retried once;
				' anything still raised after the retry aborts with False.
				If objOrders.ValidationIssues.Count > 0 Then
					For CountIssues As Integer = 0 To objOrders.ValidationIssues.Count - 1
						If objOrders.ValidationIssues.Item(CountIssues).ResponseRequired = True Then
							objOrders.ValidationIssues.Item(CountIssues).Responses.Add(New IssueResponse(StandardResponseEnum.Yes))
						End If
					Next

					objOrders.Save()

					If objOrders.ValidationIssues.Count > 0 Then
						objOrders.ValidationIssues.RemoveAll()
						ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating transaction,please contact to system administrator")
						ProductSetupDoesNotExistIssue.Assert(False, Me, "")
						Return False
					End If
				End If

				objARReceipts.Save()

				' Receipt issues get the same treatment as the order issues: answer Yes, retry the
				' save once, and fail if issues remain.
				If objARReceipts.ValidationIssues.Count > 0 Then
					For CountIssues As Integer = 0 To objARReceipts.ValidationIssues.Count - 1
						If objARReceipts.ValidationIssues.Item(CountIssues).ResponseRequired = True Then
							objARReceipts.ValidationIssues.Item(CountIssues).Responses.Add(New IssueResponse(StandardResponseEnum.Yes))
						End If
					Next

					objARReceipts.Save()

					If objARReceipts.ValidationIssues.Count > 0 Then
						objARReceipts.ValidationIssues.RemoveAll()
						ProductSetupDoesNotExistIssue.Assert(True, Me, "Problem in creating receipt,please contact to system administrator")
						ProductSetupDoesNotExistIssue.Assert(False, Me, "")
						Return False
					End If
				End If

				rtn = True
			Else
				' Reached when no product map matches the revenue type, receipt type and event
				' detail.
				ProductSetupDoesNotExistIssue.Assert(True, Me, "Product setup does not exist, please create the product setup from walk product setup screen.")
				ProductSetupDoesNotExistIssue.Assert(False, Me, "")
			End If

			Return rtn
		End Function

		''' <summary>
		''' Returns the product mapped for the revenue category, receipt type and this event detail;
		''' Nothing when ProductMapList is missing, empty or has no match.
		''' </summary>
		Private Function GetProdct(ByVal strMapCatagoryCode As String, ByVal strMapTypeCode As String) As CALNENIX.API.ProductInfo.IProduct
			Dim intProductID As Integer
			Dim objListDic As System.Collections.Specialized.ListDictionary
			Dim objProduct As CALNENIX.API.ProductInfo.IProduct = Nothing
			Dim objProductMap As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap

			objListDic = New System.Collections.Specialized.ListDictionary

			With objListDic
				.Add("MapCategoryCode", strMapCatagoryCode)
				.Add("MapTypeCode", strMapTypeCode)
				.Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
			End With

			If ProductMapList IsNot Nothing AndAlso ProductMapList.Count > 0 Then
				objProductMap = ProductMapList.FindObject(objListDic)

				If objProductMap IsNot Nothing Then
					intProductID = CInt(objProductMap.ProductId)
					objProduct = objProductMap.MappedProduct
				End If
			End If

			Return objProduct
		End Function

		Private Sub SetAddressFields(ByVal blnValue As Boolean)
			' The five address fields are always locked or unlocked together; AddressTypeCode
			' passes True only for BLANK.
			Me.ReadOnly("Address1") = blnValue
			Me.ReadOnly("Address2") = blnValue
			Me.ReadOnly("City") = blnValue
			Me.ReadOnly("State") = blnValue
			Me.ReadOnly("PostalCode") = blnValue
		End Sub

		Private Function IsRevenueExistsForWalker() As Boolean
			Return FundRaisingCommon.IsRecordExist(OrganizationId, OrganizationUnitId, "ORDER_FND_DETAIL", "FND_EVENT_REGISTRANT_ID", Me.FundRaisingEventRegistrantId, False)
		End Function

		Private Sub SetRelatedDataForMoveTeam()
			' Invalidating the cache and notifying is enough, because MoveTeamCaptainList reloads
			' lazily on its next read.
			_MoveTeamCaptainList = Nothing
			Me.NotifyPropertyChanged("MoveTeamCaptainList")
		End Sub

		''' <summary>
		''' Looks in the stored registrants for this customer in the target walk. A move within the
		''' same walk also matches on the target team, so only a row in that exact team counts; a
		''' move to another walk counts any row there. Example: same walk, team 5 to team 8 looks
		''' for a row with team 8.
		''' </summary>
		Private Function IsWalkerAlreadyExistsInNewWalk() As Boolean
			Dim searchCriteria As Hashtable = New Hashtable
			searchCriteria.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
			searchCriteria.Add("SUB_CUSTOMER_ID", SubCustomerId)
			searchCriteria.Add("FND_EVENT_DETAIL_ID", MoveFndEventDetailID)
			If MyBase.MoveFndEventDetailID = MyBase.FundRaisingEventDetailId Then
				searchCriteria.Add("FND_EVENT_TEAM_ID", MoveTeamId)
			End If
			Return FundRaisingCommon.IsRecordExist("FND_EVENT_REGISTRANT", searchCriteria, Nothing)
		End Function

		'GetSummary will get the values as per the type passed in it in WalkerTransactions collection 

		Private Function GetSummary(ByVal oType As SummaryType) As Decimal
			Dim mdblSummary As Decimal = 0
			Dim objWalkerTransactionsView As IFundRaisingWalkerTransactionsView

			' Matching gifts are recognized by the exact string "MATCHING_GIFT". Outstanding
			' amounts are pledged minus received per row, so an overpaid row lowers the total:
			' pledged 100, received 120 adds -20. Offline donations are rows with an empty order
			' method code.
			For Each objWalkerTransactionsView In WalkerTransactions
				Select Case oType
					Case SummaryType.AmountReceived
						If objWalkerTransactionsView.RevenueTypeString <> "MATCHING_GIFT" Then
							mdblSummary += objWalkerTransactionsView.AmountReceived
						End If
						Exit Select
					Case SummaryType.MatchingGiftsReceived
						If objWalkerTransactionsView.RevenueTypeString = "MATCHING_GIFT" Then
							mdblSummary += objWalkerTransactionsView.AmountReceived
						End If
						Exit Select
					Case SummaryType.TotalReceived
						mdblSummary += objWalkerTransactionsView.AmountReceived
						Exit Select
					Case SummaryType.MatchingGiftsOutstanding
						If objWalkerTransactionsView.RevenueTypeString = "MATCHING_GIFT" Then
							mdblSummary += objWalkerTransactionsView.AmountPledged - objWalkerTransactionsView.AmountReceived
						End If
						Exit Select
					Case SummaryType.MoneyOutStanding
						If objWalkerTransactionsView.RevenueTypeString <> "MATCHING_GIFT" Then
							mdblSummary += objWalkerTransactionsView.AmountPledged - objWalkerTransactionsView.AmountReceived
						End If
						Exit Select
					Case SummaryType.OfflineDonations
						If objWalkerTransactionsView.OrderMethodCode.Length = 0 OrElse objWalkerTransactionsView.OrderMethodCode Is DBNull.Value Then
							mdblSummary += objWalkerTransactionsView.AmountReceived
						End If
						Exit Select
				End Select
			Next

			Return mdblSummary
		End Function
		Private Function IsWalkerAlreadyRegisteredInEvent() As Boolean
			Dim blnExists As Boolean = False
			Dim searchCriteria As Hashtable


			If Me.Container IsNot Nothing Then
				Dim Criteria As New Specialized.ListDictionary
				With Criteria
					.Add("MasterCustomerId", Me.MasterCustomerId)
					.Add("SubCustomerId", Me.SubCustomerId)
					.Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
				End With
				Dim results() As Core.IBusinessObject
				' This row matches its own criteria, so only more than one match in the container
				' counts as a duplicate.
				results = Me.Container.FindAll(Criteria)
				If results IsNot Nothing Then
					blnExists = (results.Length > 1)
				End If
			End If

			' The stored table is consulted only for new rows, so a saved walker is not counted
			' against its own stored record.
			If blnExists = False AndAlso Me.IsNewObjectFlag Then
				searchCriteria = New Hashtable()
				searchCriteria.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
				searchCriteria.Add("SUB_CUSTOMER_ID", SubCustomerId)
				searchCriteria.Add("FND_EVENT_DETAIL_ID", FundRaisingEventDetailId)
				blnExists = FundRaisingCommon.IsRecordExist("FND_EVENT_REGISTRANT", searchCriteria, Nothing)
			End If

			Return blnExists
		End Function

		Private Function SetEnableDisableTeamCreditAmount(ByVal IsReadOnly As Boolean) As Boolean
			Dim objTeam As IFundRaisingEventTeamLink = Nothing
			' Applies only when the direct parent is a team link; IsReadOnly True locks that
			' link's CreditAmount.
			If Me.ParentObject Is Nothing = False AndAlso TypeOf (Me.ParentObject) Is IFundRaisingEventTeamLink Then
				objTeam = Me.ParentObject
				objTeam.ReadOnly("CreditAmount") = IsReadOnly
			End If


		End Function
		Private Sub CreateFundRaisingEvnentRegistrantDetail()
			Dim objFndEventRegDetail As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantDetail = Nothing
			' Only one WALKER detail row, with zero quantity and amounts, is added, so repeated
			' validations of a new registrant never add a second.
			If FundRaisingEventRegistrantDetails.Count = 0 Then
				objFndEventRegDetail = FundRaisingEventRegistrantDetails.AddNew
				objFndEventRegDetail.RegistrantTypeCode = objFndEventRegDetail.RegistrantTypeCode.List("WALKER").ToCodeObject
				objFndEventRegDetail.FundRaisingEventDetailId = FundRaisingEventDetailId
				objFndEventRegDetail.ComponentFlag = False
				objFndEventRegDetail.BilledFairMarketValue = 0
				objFndEventRegDetail.BilledAmount = 0
				objFndEventRegDetail.Quantity = 0
			End If
		End Sub


		Private ReadOnly Property ParentCustomer() As CALNENIX.API.CustomerInfo.ICustomer
			Get
				' Non-Nothing only when this registrant sits directly under a customer; the
				' address, company, employer and address-type members all depend on it.
				If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is CALNENIX.API.CustomerInfo.ICustomer Then
					Return CType(Me.ParentObject, CALNENIX.API.CustomerInfo.ICustomer)
				Else
					Return Nothing
				End If
			End Get
		End Property

		Private ReadOnly Property ParentCustomerAddress() As CALNENIX.API.CustomerInfo.ICustomerAddress
			Get
				' Prefers the primary address; otherwise takes the first entry of Addresses, which
				' requires at least one address to exist.
				If ParentCustomer IsNot Nothing Then
					If ParentCustomer.PrimaryAddress IsNot Nothing Then
						Return ParentCustomer.PrimaryAddress.Address
					Else
						Return ParentCustomer.Addresses.Item(0)
					End If
				Else
					Return Nothing
				End If
			End Get
		End Property

		Private ReadOnly Property ParentWalkerTransactionsView() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView
			Get
				' Looks two levels up, past the direct parent, and returns that object only if it
				' is a walker transaction view; CreditAmount, OnFillComplete and the balance check
				' depend on it.
				If Me.ParentObject Is Nothing = False AndAlso Me.ParentObject.ParentObject Is Nothing = False AndAlso TypeOf Me.ParentObject.ParentObject Is CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView Then
					Return Me.ParentObject.ParentObject
				End If
				Return Nothing
			End Get
		End Property

#End Region


	End Class

End Namespace
