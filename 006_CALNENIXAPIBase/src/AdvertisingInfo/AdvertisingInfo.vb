' Extends three generated advertising business objects: advertisements, their attached files, and
' ad color/web media codes. An Advertisement's customer-id setters raise status issues. The
' AgencySubCustomerId setter turns the user's answers to agency issues into three private flags,
' and GetCommands reads and clears those flags while building one RequestSet for saving. Deleting
' a file from a persisted advertisement queues its name, and DeleteServerSideAdvertisemetFile
' later removes the queued files from the server. Field read-only states follow the advertisement
' type code and are reapplied on BuildRow, OnFillComplete and whenever the type code is set.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Base.Validation
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports CALNENIX.ThirdPartyInterfaces
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.DataAccess
Imports System.Text
Imports System.Collections.Specialized
Namespace AdvertisingInfo

	<Serializable()>
	Public Class Advertisement
		Inherits Generated.AdvertisingInfo.Advertisement

		''' <summary>
		''' Set by DeleteAdvertisementFile when a persisted advertisement loses a file; callers can
		''' read it to know DeleteServerSideAdvertisemetFile has work to do.
		''' </summary>
		Private _IsAdvertisementFileDeleteRequired As Boolean = False
		''' <summary>
		''' Names of removed files that still exist on the server; filled by DeleteAdvertisementFile
		''' and emptied by DeleteServerSideAdvertisemetFile.
		''' </summary>
		Private _FileNameToDelete As New ArrayList()
		''' <summary>
		''' The next three flags are recomputed by the AgencySubCustomerId setter, and GetCommands
		''' clears each one after emitting the commands it asks for.
		''' </summary>
		Private _UpdatePrimaryAgency As Boolean = False
		Private _ActivateAgency As Boolean = False
		Private _MakeAgencyAsAdvertiserAgency As Boolean = False

#Region "constructors"
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
#End Region

#Region "public properties"
		Public Overrides Property IsAdvertisementFileDeleteRequired() As Boolean
			Get
				Return Me._IsAdvertisementFileDeleteRequired
			End Get
			Set(value As Boolean)
				Me._IsAdvertisementFileDeleteRequired = value
			End Set
		End Property

		Public Overrides Property AdvertisementTypeCode() As ICode
			Get
				Return MyBase.AdvertisementTypeCode
			End Get
			Set(Value As ICode)
				MyBase.AdvertisementTypeCode = Value
				' Reapplies the type-dependent read-only fields at once, so the editable fields
				' change as soon as the type is picked.
				SetAdvertisementTypeCodeReadOnlyFields(AdvertisementTypeCodeString)
			End Set
		End Property
		Public Overrides Property MaterialDisposalDate() As DateTime
			Get
				Return MyBase.MaterialDisposalDate
			End Get
			Set(ByVal Value As DateTime)
				MyBase.MaterialDisposalDate = Value
				' Any real disposal date deactivates the advertisement, which keeps the rule
				' checked in Validate from being broken by this setter.
				If (MaterialDisposalDate <> DateTime.MinValue) Then
					ActiveFlag = False
				End If
			End Set
		End Property

		Public Overrides Property AdvertiserMasterCustomerId() As String
			Get
				Return MyBase.AdvertiserMasterCustomerId
			End Get
			Set(value As String)
				Dim inValid As Boolean = False
				MyBase.AdvertiserMasterCustomerId = value
				' No issue is raised when no advertising customer is loaded yet; it is raised only
				' for a loaded customer whose status is not ACTIVE, e.g. INACTIVE.
				inValid = (Not Me.AdvertisingCustomerInfo Is Nothing AndAlso
									Not StringsEqual(Me.AdvertisingCustomerInfo.AdvertiserStatusCodeString, "ACTIVE"))
				InvalidStatusCodeIssue.Assert(inValid, Me, "Advertiser status code for advertising customer must be ACTIVE.")

			End Set
		End Property

		Public Overrides Property AdvertiserSubCustomerId() As Integer
			Get
				Return MyBase.AdvertiserSubCustomerId
			End Get
			Set(value As Integer)

				Dim inValid As Boolean = False
				MyBase.AdvertiserSubCustomerId = value
				inValid = (Not Me.AdvertisingCustomerInfo Is Nothing AndAlso
									Not StringsEqual(Me.AdvertisingCustomerInfo.AdvertiserStatusCodeString, "ACTIVE"))
				InvalidStatusCodeIssue.Assert(inValid, Me, "Advertiser status code for advertising customer must be ACTIVE.")

				' Choosing an advertiser resets the agency to that advertiser's primary agency, or
				' clears it. A different agency must therefore be set after the advertiser, or it
				' is overwritten.
				If (Not Me.AdvertiserInfo Is Nothing AndAlso
					Not Me.AdvertiserInfo.AdvertisingCustomer Is Nothing) Then
					' The master id is assigned before the sub id because the AgencySubCustomerId
					' setter reads AgencyMasterCustomerId to decide whether to run the agency
					' checks.
					Me.AgencyMasterCustomerId = Me.AdvertiserInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId
					Me.AgencySubCustomerId = Me.AdvertiserInfo.AdvertisingCustomer.PrimaryAgencySubCustomerId
				Else
					Me.AgencyMasterCustomerId = ""
					Me.AgencySubCustomerId = 0
				End If

			End Set
		End Property

		Public Overrides Property AgencyMasterCustomerId() As String
			Get
				Return MyBase.AgencyMasterCustomerId
			End Get
			Set(value As String)
				Dim inValid As Boolean = False
				MyBase.AgencyMasterCustomerId = value
				inValid = (Not Me.AdvertisingAgencyCustomerInfo Is Nothing AndAlso
															Not StringsEqual(Me.AdvertisingAgencyCustomerInfo.AgencyStatusCodeString, "ACTIVE"))
				InvalidStatusCodeIssue.Assert(inValid, Me, "Agency status code for advertising agency customer must be ACTIVE.")
			End Set
		End Property

		Public Overrides Property AgencySubCustomerId() As Integer
			Get
				Return MyBase.AgencySubCustomerId
			End Get
			Set(value As Integer)

				Dim inValid As Boolean = False
				MyBase.AgencySubCustomerId = value
				inValid = (Not Me.AdvertisingAgencyCustomerInfo Is Nothing AndAlso
										Not StringsEqual(Me.AdvertisingAgencyCustomerInfo.AgencyStatusCodeString, "ACTIVE"))
				InvalidStatusCodeIssue.Assert(inValid, Me, "Agency status code for advertising agency customer must be ACTIVE.")

				' Reset on every assignment, so a decision made for an earlier agency never
				' carries over to a new one.
				_UpdatePrimaryAgency = False
				_ActivateAgency = False
				_MakeAgencyAsAdvertiserAgency = False

				' An empty agency, such as the one set when the advertiser has no advertising
				' customer, skips both checks and leaves all three flags false.
				If AgencyMasterCustomerId.Length > 0 Then
					CheckAdvertiserAgencyStatus()
					MatchAgencyWithPrimaryAgencyofAdvertiser()
				End If
			End Set
		End Property

		Public Overrides ReadOnly Property CanDelete() As Boolean
			Get
				' Queries ORDER_ADV_DETAIL on every read; an advertisement used by any order
				' cannot be deleted and also gets the CannotDeleteAdvertisement issue.
				Dim OrderExist As Boolean = False
				OrderExist = IsAdvOrderExists()
				CannotDeleteAdvertisementIssue.Assert(OrderExist, Me)
				If Not MyBase.CanDelete OrElse OrderExist Then Return False
				Return True
			End Get
		End Property
		Public Overrides ReadOnly Property HasAgency As Boolean
			Get
				Return Not (AdvertisingAgencyCustomerInfo Is Nothing)
			End Get
		End Property
#End Region

#Region "protected methods"
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			SetAdvertisementTypeCodeReadOnlyFields(AdvertisementTypeCodeString)
		End Sub
		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			SetAdvertisementTypeCodeReadOnlyFields(Me.AdvertisementTypeCodeString)

			Dim DisposalDate As Boolean
			DisposalDate = (MaterialDisposalDate = DateTime.MinValue)
			Me.ReadOnly("ActiveFlag") = DisposalDate
		End Sub

		Public Overrides Sub Validate()
			MyBase.Validate()
			Dim inValid As Boolean
			' An advertisement may not be active once it has a disposal date; the
			' MaterialDisposalDate setter normally prevents this, but a directly set ActiveFlag
			' can still cause it.
			inValid = (ActiveFlag AndAlso MaterialDisposalDate <> DateTime.MinValue)
			InvalidActiveFlagIssue.Assert(inValid, Me)
		End Sub

		''' <summary>
		''' Commands are added in a fixed order: new advertiser customer, new agency customer, the
		''' advertisement's own commands, agency activation, primary agency relationship changes,
		''' secondary agency relationship, then order date updates.
		''' </summary>
		Public Overrides Function GetCommands() As Interfaces.IRequestSet
			Dim updateCommand As Interfaces.IRequestSet = Nothing

			Dim rsUpdateOrderDates As IRequestSet = Nothing
			Dim updateCmd As IRequest = Nothing
			Dim updateReqSet As IRequestSet = Nothing
			Dim rqsUpdateOrders As SimpleRequest = Nothing
			Dim CreateAdvertiser As Boolean = False
			Dim CreateAdvertiserAgency As Boolean = False

			updateCommand = New RequestSet()


			' Advertiser Create if not exist already
			If Me.IsNewObjectFlag AndAlso Me.AdvertisingCustomerInfo Is Nothing AndAlso Not Me.AdvertiserInfo Is Nothing Then
				rsUpdateOrderDates = AdvertisingCommon.GetCommandForCreateAdvCustomer(Me.AdvertiserInfo)
				If Not rsUpdateOrderDates Is Nothing Then
					updateCommand.Add(rsUpdateOrderDates)
				End If
				CreateAdvertiser = True
			End If

			' Create Advertiser Agency if not exist already
			If Me.IsNewObjectFlag AndAlso Not Me.AgencyInfo Is Nothing AndAlso Me.AdvertisingAgencyCustomerInfo Is Nothing Then
				rsUpdateOrderDates = AdvertisingCommon.GetCommandForCreateAdvAgencyCustomer(Me.AgencyInfo)
				If Not rsUpdateOrderDates Is Nothing Then
					updateCommand.Add(rsUpdateOrderDates)
				End If
				CreateAdvertiserAgency = True
			End If

			' Adv create
			updateCommand.Add(MyBase.GetCommands())

			' Activate Agency
			If _ActivateAgency = True Then
				updateCommand.Add(GetCommandForActivatingAgency(Me.AgencyInfo))
				_ActivateAgency = False
			End If

			' Advertiser Agency Relationship, Change Primary Agency & Update orders with Primary Agency
			If _UpdatePrimaryAgency = True OrElse (CreateAdvertiser AndAlso CreateAdvertiserAgency) Then

				' A newly created advertiser has no previous primary relationship, so an end-date
				' update is only sent for an existing advertiser.
				If CreateAdvertiser = False Then
					updateCmd = GetUpdateRelationshipCommand()
					If Not updateCmd Is Nothing Then updateCommand.Add(updateCmd)
				End If

				' Advertising Relationship
				updateCommand.Add(AdvertisingCommon.GetCommandForCreateRelationship(Me.Container.BusinessContext.OrgId, _
																																						Me.Container.BusinessContext.OrgUnitId, _
																																						Me.AdvertiserInfo, _
																																						Me.AgencyMasterCustomerId, _
																																						Me.AgencySubCustomerId, _
																																						"Advertising", "Advertiser", "Primary Adv Agency", DateTime.MinValue))
				'Primary Agency Change
				updateReqSet = GetPrimaryAgencyChangeCommands()

				If Not updateReqSet Is Nothing AndAlso updateReqSet.Count > 0 Then
					updateCommand.Add(updateReqSet)
				End If
				' Cleared so that calling GetCommands again does not repeat the relationship and
				' primary agency commands.
				_UpdatePrimaryAgency = False
			End If

			' Used when the user kept the existing primary agency. The chosen agency is then
			' linked as an ordinary agency unless an open Advertiser/Agency relationship already
			' exists.
			If _MakeAgencyAsAdvertiserAgency = True AndAlso IsAdvertiserAgencyRelationshipExists() = False Then
				updateCommand.Add(AdvertisingCommon.GetCommandForCreateRelationship(Me.Container.BusinessContext.OrgId, _
																																						Me.Container.BusinessContext.OrgUnitId, _
																																						Me.AdvertiserInfo, _
																																						Me.AgencyMasterCustomerId, _
																																						Me.AgencySubCustomerId, _
																																						"Advertising", "Advertiser", "Agency", DateTime.MinValue))
				_MakeAgencyAsAdvertiserAgency = False
			End If

			' Existing orders copy the five received dates, so a change to any of them is pushed
			' to ORDER_ADV_DETAIL through a stored procedure call.
			If HasAdvDatesChanged() AndAlso IsAdvOrderExists() Then
				rqsUpdateOrders = New SimpleRequest("Update ADV Orders Dates", GetCommandForUpdateOrderADVDetailsDates(), Nothing)
				If Not rqsUpdateOrders Is Nothing Then updateCommand.Add(rqsUpdateOrders)
			End If


			Return updateCommand

		End Function

		Public Overrides Function DeleteAdvertisementFile(ByVal FileTypeCode As String, ByVal FileName As String) As Boolean
			Dim adFile As IAdvertisementFile = Nothing
			Dim FilterCriteria As ListDictionary = New ListDictionary()
			Dim deleted As Boolean = False

			With FilterCriteria
				.Add("FileTypeCode", FileTypeCode)
				.Add("FileName", FileName)
			End With

			' Matches on both file type code and file name; returns False and changes nothing when
			' no file matches.
			adFile = CType(Me.Files.FindObject(FilterCriteria), IAdvertisementFile)
			If Not adFile Is Nothing Then
				' Only an advertisement that already exists in the database can have the file
				' stored on the server. A new one just drops the file from its collection.
				If Me.ObjectState = Enumerations.BusinessObjectState.ExistsPropertyChanged OrElse Me.ObjectState = Enumerations.BusinessObjectState.ExistsPropertyUnchanged Then
					Me._FileNameToDelete.Add(adFile.FileName)
					Me._IsAdvertisementFileDeleteRequired = True
				End If

				Me.Files.Remove(adFile)
				deleted = True
			End If
			Return deleted
		End Function

		''' <summary>
		''' Each non-empty queued name is deleted from the advertisement resource area under this
		''' object's UniqueKey. Returns True if at least one deletion was attempted.
		''' </summary>
		Public Overrides Function DeleteServerSideAdvertisemetFile() As Boolean
			Dim DeleteFile As Boolean = False
			If _FileNameToDelete.Count > 0 Then
				For i As Integer = 0 To _FileNameToDelete.Count - 1
					If _FileNameToDelete.Item(i) <> "" Then
						Dim msg As String = ""
						msg = FileOperation.DeleteFile(UploadResourceType.AdvertisementResource, _FileNameToDelete.Item(i).ToString(), Me.UniqueKey)
						' Each entry is blanked as soon as it is processed, and the list is
						' replaced afterwards, so a second call does nothing.
						_FileNameToDelete.Item(i) = ""
						DeleteFile = True
					End If
				Next
				_FileNameToDelete = New ArrayList()
			End If
			Return DeleteFile
		End Function

		Public Overrides Sub CreateAdvertisementText()
			Dim advText As IAdvertisementText = Me.AdvertisementText

			' Adds a text child only when none exists, so repeated calls leave a single text
			' record.
			If advText Is Nothing Then
				Dim col As IAdvertisementTextList = CType(Me.Children("AdvertisementText"), IAdvertisementTextList)
				col.AddNew()
			End If
		End Sub

		Public Overrides Sub DeleteAdvertisementText()
			If Not Me.AdvertisementText Is Nothing Then
				Dim col As IAdvertisementTextList = CType(Me.Children("AdvertisementText"), IAdvertisementTextList)
				col.Remove(Me.AdvertisementText)
			End If
		End Sub

#End Region

#Region "private methods"
		''' <summary>
		''' Forces the agency status to ACTIVE, then returns the save commands of the first entry in
		''' AdvertisingAgencyCustomers. Returns Nothing when no customer is given.
		''' </summary>
		Private Function GetCommandForActivatingAgency(ByVal oCustomer As ICustomer) As IRequestSet
			Dim rs As IRequestSet = Nothing
			If Not oCustomer Is Nothing Then
				With oCustomer
					If Not .AdvertisingAgencyCustomer Is Nothing Then
						.AdvertisingAgencyCustomer.AgencyStatusCode.Code = "ACTIVE"
					End If
					rs = .AdvertisingAgencyCustomers.Item(0).GetCommands()
				End With
			End If
			Return rs
		End Function
		''' <summary>
		''' Builds an update that sets END_DATE to today's server date on Advertising relationships,
		''' in either direction, between the advertiser and its current primary agency. Returns
		''' Nothing when the advertiser has no primary agency.
		''' </summary>
		Private Function GetUpdateRelationshipCommand() As IRequest
			Dim updateRequest As UpdateRequest = Nothing

			If Not Me.AdvertiserInfo Is Nothing AndAlso Not Me.AdvertiserInfo.AdvertisingCustomer Is Nothing AndAlso Not StringsEqual(Me.AdvertiserInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId, String.Empty) Then
				updateRequest = New UpdateRequest()
				With updateRequest
					.TableName = "CUS_RELATIONSHIP"

					With updateRequest
						.AddColumn("END_DATE", QuoteString(InvariantDateFormat([Global].App.ServerDateTime.Date)))
						' Single quotes in ids are doubled before being put into the SQL text,
						' e.g. O'Neil becomes O''Neil.
						.AddCondition(String.Format("RELATIONSHIP_TYPE='Advertising' AND (" &
							"(MASTER_CUSTOMER_ID='{0}' AND SUB_CUSTOMER_ID={1} AND RELATED_MASTER_CUSTOMER_ID='{2}' AND RELATED_SUB_CUSTOMER_ID={3}) OR " &
							"(MASTER_CUSTOMER_ID='{2}' AND SUB_CUSTOMER_ID={3} AND RELATED_MASTER_CUSTOMER_ID='{0}' AND RELATED_SUB_CUSTOMER_ID={1}))", Replace(Me.AdvertiserInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId, "'", "''"),
								Me.AdvertiserInfo.AdvertisingCustomer.PrimaryAgencySubCustomerId, Replace(Me.AdvertiserMasterCustomerId, "'", "''"),
								Me.AdvertiserSubCustomerId))

					End With
				End With
			End If
			Return updateRequest
		End Function

		''' <summary>
		''' Writes the chosen agency as the primary agency on the advertiser's ADV_Customer row.
		''' Returns Nothing when the advertiser has no advertising customer, and the caller checks
		''' for that.
		''' </summary>
		Private Function GetPrimaryAgencyChangeCommands() As IRequestSet
			Dim rsUpdateAdvertiserAgency As IRequestSet = Nothing
			Dim rqsUpdateAdvertiserAgency As UpdateRequest = Nothing

			'Update ADV_CUSTOMER
			If Not Me.AdvertiserInfo Is Nothing AndAlso Not Me.AdvertiserInfo.AdvertisingCustomer Is Nothing Then
				rsUpdateAdvertiserAgency = New RequestSet()
				rqsUpdateAdvertiserAgency = New UpdateRequest()
				With rqsUpdateAdvertiserAgency
					.TableName = "ADV_Customer"
					.AddColumn("PRIMARY_AGENCY_MAST_CUST_ID", QuoteString(Me.AgencyMasterCustomerId))
					.AddColumn("PRIMARY_AGENCY_SUB_CUST_ID", Me.AgencySubCustomerId.ToString)
					.AddCondition(String.Format("MASTER_CUSTOMER_ID='{0}'", Replace(Me.AdvertiserMasterCustomerId, "'", "''")))
					.AddCondition(String.Format("SUB_CUSTOMER_ID={0}", Me.AdvertiserSubCustomerId.ToString))
				End With
				rsUpdateAdvertiserAgency.Add(rqsUpdateAdvertiserAgency)
			End If
			Return rsUpdateAdvertiserAgency
		End Function

		''' <summary>
		''' PRINT_DISPLAY opens the display fields, and PcMacCode and DimensionsDescription also
		''' open for INTERNET. PRINT_CLASSIFIED opens the unit and box fields, INTERNET opens the
		''' web fields, and the usage dates are always locked. Example: INTERNET leaves only
		''' PcMacCode, DimensionsDescription, WebRichMediaDescription and WebAnimationCycles
		''' editable.
		''' </summary>
		Private Sub SetAdvertisementTypeCodeReadOnlyFields(ByVal strAdvertisementTypeCode As String)
			Me.ReadOnly("MaterialTypeCode") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_DISPLAY")
			Me.ReadOnly("PcMacCode") = Not (StringInArr(strAdvertisementTypeCode, "PRINT_DISPLAY", "INTERNET"))
			Me.ReadOnly("CameraReadyFlag") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_DISPLAY")
			Me.ReadOnly("ImageSize") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_DISPLAY")
			Me.ReadOnly("DimensionsDescription") = Not (StringInArr(strAdvertisementTypeCode, "PRINT_DISPLAY", "INTERNET"))
			Me.ReadOnly("BleedInstructions") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_DISPLAY")
			Me.ReadOnly("AdvertisingUrl") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_DISPLAY")

			Me.ReadOnly("UnitCode") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_CLASSIFIED")
			Me.ReadOnly("UnitQuantity") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_CLASSIFIED")
			Me.ReadOnly("RequiresBlindBoxFlag") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_CLASSIFIED")
			Me.ReadOnly("RequiresVoiceMailFlag") = Not StringsEqual(strAdvertisementTypeCode, "PRINT_CLASSIFIED")

			Me.ReadOnly("WebRichMediaDescription") = Not StringsEqual(strAdvertisementTypeCode, "INTERNET")
			Me.ReadOnly("WebAnimationCycles") = Not StringsEqual(strAdvertisementTypeCode, "INTERNET")

			Me.ReadOnly("FirstUsedDate") = True
			Me.ReadOnly("LastUsedDate") = True
		End Sub

		Private Function IsAdvOrderExists() As Boolean
			Dim OrderExist As Boolean = False
			Dim FilterCriteria As New Hashtable()
			FilterCriteria.Add("ADVERTISEMENT_ID", Me.AdvertisementId)
			OrderExist = AdvertisingCommon.IsRecordExist("ORDER_ADV_DETAIL", FilterCriteria, Nothing)
			Return OrderExist
		End Function
		''' <summary>
		''' These are the same five dates that GetCommandForUpdateOrderADVDetailsDates sends, so the
		''' check and the update cover the same fields.
		''' </summary>
		Private Function HasAdvDatesChanged() As Boolean
			Dim Changed As Boolean = False
			Changed = (Me.IsPropertyValueChanged("ReceivedDate") OrElse
												 Me.IsPropertyValueChanged("DigitalFileReceivedDate") OrElse
												 Me.IsPropertyValueChanged("ArtReceivedDate") OrElse
												 Me.IsPropertyValueChanged("CopyReceivedDate") OrElse
												 Me.IsPropertyValueChanged("CameraReadyReceivedDate"))
			Return Changed
		End Function
		''' <summary>
		''' Produces "Update_Order_Adv_Detail_Dates" followed by five comma-separated quoted dates
		''' in fixed order, using NULL for empty ones, and ends with the advertisement id. Example:
		''' only ReceivedDate set and id 42 gives a quoted date, four NULLs, then 42.
		''' </summary>
		Private Function GetCommandForUpdateOrderADVDetailsDates() As String
			Dim strCommandText As New StringBuilder()
			Dim nulValue As String = "NULL"
			Dim delimtr As String = ","

			With strCommandText
				.Append("Update_Order_Adv_Detail_Dates ")
				If IsNullDate(Me.ReceivedDate) Then
					.Append(nulValue)
				Else
					.Append(QuoteString(InvariantDateFormat(Me.ReceivedDate)))
				End If
				.Append(delimtr)
				If IsNullDate(Me.DigitalFileReceivedDate) Then
					.Append(nulValue)
				Else
					.Append(QuoteString(InvariantDateFormat(Me.DigitalFileReceivedDate)))
				End If
				.Append(delimtr)
				If IsNullDate(Me.ArtReceivedDate) Then
					.Append(nulValue)
				Else
					.Append(QuoteString(InvariantDateFormat(Me.ArtReceivedDate)))
				End If
				.Append(delimtr)
				If IsNullDate(Me.CopyReceivedDate) Then
					.Append(nulValue)
				Else
					.Append(QuoteString(InvariantDateFormat(Me.CopyReceivedDate)))
				End If
				.Append(delimtr)
				If IsNullDate(Me.CameraReadyReceivedDate) Then
					.Append(nulValue)
				Else
					.Append(QuoteString(InvariantDateFormat(Me.CameraReadyReceivedDate)))
				End If
				.Append(delimtr)
				.Append(Me.AdvertisementId)
			End With
			Return strCommandText.ToString()

		End Function
		''' <summary>
		''' Raises NotPrimaryAdvertisingAgency when the chosen agency differs from the advertiser's
		''' primary agency. It then reads the user's response to set the primary-agency flags and
		''' removes the issue so it does not block saving.
		''' </summary>
		Private Sub MatchAgencyWithPrimaryAgencyofAdvertiser()
			If Not Me.AdvertiserInfo Is Nothing Then
				If Not Me.AdvertiserInfo.AdvertisingCustomer Is Nothing Then
					Dim invalid As Boolean = Not (StringsEqual(Me.AgencyMasterCustomerId, Me.AdvertiserInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId) AndAlso
																				 Me.AgencySubCustomerId = Me.AdvertiserInfo.AdvertisingCustomer.PrimaryAgencySubCustomerId)
					NotPrimaryAdvertisingAgencyIssue.Assert(invalid, Me)
					Dim Issue As IIssue = Me.ValidationIssues.Item(NotPrimaryAdvertisingAgencyIssue.GetKey(Me))
					' Any selected response other than OK means the agency should become the new
					' primary. If no response is selected yet, the flag stays False.
					Me._UpdatePrimaryAgency = (Issue IsNot Nothing AndAlso Issue.Responses.SelectedResponse IsNot Nothing AndAlso
																		 Issue.Responses.SelectedResponse.Value <> Issue.Responses(StandardResponseEnum.OK).Value)

					If Not Issue Is Nothing Then
						Me.ValidationIssues.Remove(Issue)
						' When the issue existed and the user did not ask to replace the primary
						' agency, the agency is instead added as a secondary agency by
						' GetCommands.
						Me._MakeAgencyAsAdvertiserAgency = Not _UpdatePrimaryAgency
					End If
				ElseIf Me.AdvertiserInfo.AdvertisingCustomer Is Nothing Then
					' An advertiser without an advertising customer record has no primary agency,
					' so the chosen agency always becomes primary.
					Me._UpdatePrimaryAgency = True
				End If
			End If
		End Sub
		''' <summary>
		''' Raises InactiveAdvertisingAgencyCustomer for an INACTIVE agency; a response other than
		''' OK asks GetCommands to activate it. The issue is then removed either way.
		''' </summary>
		Private Sub CheckAdvertiserAgencyStatus()
			If Not Me.AgencyInfo Is Nothing Then
				If Not Me.AgencyInfo.AdvertisingAgencyCustomer Is Nothing Then
					InactiveAdvertisingAgencyCustomerIssue.Assert(StringsEqual(Me.AgencyInfo.AdvertisingAgencyCustomer.AgencyStatusCodeString, "INACTIVE"), Me)
					Dim Issue As IIssue = Me.ValidationIssues.Item(InactiveAdvertisingAgencyCustomerIssue.GetKey(Me))
					Me._ActivateAgency = (Issue IsNot Nothing AndAlso Issue.Responses.SelectedResponse IsNot Nothing AndAlso
																		 Issue.Responses.SelectedResponse.Value <> Issue.Responses(StandardResponseEnum.OK).Value)
					If Not Issue Is Nothing Then
						Me.ValidationIssues.Remove(Issue)
					End If
				End If
			End If
		End Sub
		Private Function IsAdvertiserAgencyRelationshipExists() As Boolean
			Dim relationshipexist As Boolean = False
			If Not Me.AdvertiserInfo Is Nothing Then
				Dim FilterCriteria As New ListDictionary()
				Dim oRelationship As IBusinessObject()

				With FilterCriteria
					.Add("MasterCustomerId", Me.AdvertiserMasterCustomerId)
					.Add("SubCustomerId", Me.AdvertiserSubCustomerId)
					.Add("RelatedMasterCustomerId", Me.AgencyMasterCustomerId)
					.Add("RelatedSubCustomerId", Me.AgencySubCustomerId)
					.Add("RelationshipType", "Advertising")
					.Add("RelationshipCode", "Advertiser")
					.Add("ReciprocalCode", "Agency")
					.Add("EndDate", DateTime.MinValue)
				End With

				oRelationship = Me.AdvertiserInfo.Relationships.FindAll(FilterCriteria)
				' Counts as existing unless FindAll returns an empty array, so a Nothing result is
				' also treated as an existing relationship.
				relationshipexist = Not (oRelationship IsNot Nothing AndAlso oRelationship.Length = 0)
			End If
			Return relationshipexist
		End Function

#End Region

	End Class

	<Serializable()>
	Public Class AdvertisementFile
		Inherits Generated.AdvertisingInfo.AdvertisementFile
		Private _IsFileUploadRequired As Boolean = False
#Region "constructors"
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
#End Region
		Public Overrides Property IsFileUploadRequired() As Boolean
			Get
				Return _IsFileUploadRequired
			End Get
			Set(value As Boolean)
				_IsFileUploadRequired = value
			End Set
		End Property

		Public Overrides Property FileName() As String
			Get
				Return MyBase.FileName
			End Get
			Set(value As String)
				' The full value is kept in FilePath while FileName keeps only the last path part.
				' For example, C:\ads\a.pdf stores a.pdf as the file name.
				Me.FilePath = value
				Dim fileNamePath As String = IO.Path.GetFileName(value)
				' A value ending in a path separator gives an empty file name, so the whole value
				' is kept as the name.
				If String.IsNullOrEmpty(fileNamePath) Then
					fileNamePath = value
				End If
				MyBase.FileName = fileNamePath
			End Set
		End Property
	End Class

	<Serializable()>
	Public Class AdvertisingAdColorWebmedia
		Inherits Generated.AdvertisingInfo.AdvertisingAdColorWebmedia

#Region "constructors"
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
#End Region
		Public Overrides Property EnableForAllProductsFlag As Boolean
			Get
				Return MyBase.EnableForAllProductsFlag
			End Get

			Set(value As Boolean)
				MyBase.EnableForAllProductsFlag = value
				' Enabling all products clears the print and web flags and locks them. Disabling
				' unlocks them but does not restore their earlier values.
				If value Then
					EnableForPrintProductFlag = False
					EnableForWebProductFlag = False
				End If
				SetReadonlyFields()
			End Set
		End Property
		Public Overrides ReadOnly Property CanDelete As Boolean
			Get
				If Not MyBase.CanDelete OrElse IsDetailsExist() Then
					Return False
				Else
					Return True
				End If
			End Get
		End Property
#Region "Public Methods"
		Public Overrides Sub Validate()
			MyBase.Validate()
			ValidateUserRules()
		End Sub
		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			SetReadonlyFields()
		End Sub
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			SetReadonlyFields()
		End Sub
#End Region

#Region "Private Methods"
		Private Sub SetReadonlyFields()
			Me.ReadOnly("EnableForPrintProductFlag") = MyBase.EnableForAllProductsFlag
			Me.ReadOnly("EnableForWebProductFlag") = MyBase.EnableForAllProductsFlag
		End Sub

		Private Sub ValidateUserRules()
			Dim Inavlid As Boolean

			' At least one of the three enable flags must be set, otherwise the User Rules issue
			' is raised.
			If Not (EnableForAllProductsFlag OrElse EnableForPrintProductFlag OrElse EnableForWebProductFlag) Then
				Inavlid = True
			End If
			ValidateUserRulesIssue.Assert(Inavlid, Me, "User Rules")
		End Sub

		''' <summary>
		''' A code is in use, and cannot be deleted, when it has any products or when an
		''' ORDER_ADV_DETAIL row refers to it by AD_COLOR_WEBMEDIA_CODE.
		''' </summary>
		Private Function IsDetailsExist() As Boolean
			If Me.Products.Count <= 0 AndAlso
					Not AdvertisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ORDER_ADV_DETAIL", "AD_COLOR_WEBMEDIA_CODE", AdColorWebmediaCode, False) Then
				Return False
			End If
			Return True
		End Function
#End Region

	End Class

End Namespace
