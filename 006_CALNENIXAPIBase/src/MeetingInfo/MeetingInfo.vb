' Business rules for meeting requirement actuals, requirement inventories, room capacities and
' room costs, each layered over a generated base class. An inventory row sets aside a quantity of
' a requirement for a window of dates, and the actuals under it use up that quantity. The
' inventory's AvailableQuantity subtracts the actuals' used quantities, and its validation checks
' that its window covers every actual. Setting a requirement code on either class resets the
' subcode to the code's configured primary subcode. On an actual, the subcode change then copies
' vendor, cost and currency from the matching inventory. The actual's date setters check new dates
' against the meeting product and roll back any date that falls outside it; the start date setter
' also recomputes the RESERVED or REQUESTED status.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ComponentModel
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace MeetingInfo
'Override and add additional business and validation rules here.
	<Serializable()> _
	Public Class MeetingRequirementActual
		Inherits CALNENIX.API.Generated.MeetingInfo.MeetingRequirementActual

#Region " Constructors "
#Region " Deserialization Constructor "
		''' <summary>
		''' Passes the serialized state to the generated base so a deserialized object is rebuilt
		''' through the same path.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
						ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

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

		''' <summary>
		''' Holds the date from before the latest assignment so that
		''' ValidateSessionRequirementIsOutsideMeetingDatesIssue can write it back if the new date
		''' is rejected.
		''' </summary>
		Dim _OriginalStartDate as DateTime
		Dim _OriginalEndDate as DateTime

#Region " Properties "
		''' <summary>
		''' Returns an empty string rather than Nothing when no staff customer is loaded, so callers
		''' can show the label without a null check.
		''' </summary>
		Public Overrides ReadOnly Property StaffLabelName As String
			Get
				Dim LblName As String = ""
				If Not StaffInfo Is Nothing Then LblName = StaffInfo.LabelName
				Return LblName
			End Get
		End Property

		Public Overrides ReadOnly Property VendorLabelName As String
			Get
				Dim LblName As String = ""
				If Not VendorInfo Is Nothing Then LblName = VendorInfo.LabelName
				Return LblName
			End Get
		End Property
		''' <summary>
		''' Order matters here: remember the old value, store the new one through the base, then
		''' check it only if it changed, because the check may restore the old value.
		''' </summary>
		Public Overrides Property StartDate As Date
			Get
				Return MyBase.StartDate
			End Get
			Set(value As Date)
				_OriginalStartDate = MyBase.StartDate
				MyBase.StartDate = value
				If Not _OriginalStartDate = value Then
					ValidateSessionRequirementIsOutsideMeetingDatesIssue(value, _OriginalStartDate, "Start Date")
				End If
				' Runs on every assignment, even an unchanged one. The inventory match behind the
				' status compares the start date, which is why the EndDate setter does not
				' recompute the status.
				DefualtRequirementStatusCode()
			End Set
		End Property

		Public Overrides Property EndDate As Date
			Get
				Return MyBase.EndDate
			End Get
			Set(value As Date)
				_OriginalEndDate = MyBase.EndDate
				MyBase.EndDate = value
				If Not _OriginalEndDate = value Then
					ValidateSessionRequirementIsOutsideMeetingDatesIssue(value, _OriginalEndDate, "End Date")
				End If
			End Set
		End Property

		''' <summary>
		''' The subcode is always reset to the empty entry first so that a subcode left over from
		''' the previous code cannot remain. If the new code has a primary subcode configured under
		''' MTG/REQUIREMENT, that subcode is selected. Each subcode assignment also runs
		''' SetDefaultVendor.
		''' </summary>
		Public Overrides Property RequirementCode() As CALNENIX.API.Core.ICode
			Get
				Return MyBase.RequirementCode
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				MyBase.RequirementCode = value
				Me.RequirementSubcode = Me.RequirementSubcode.List("").ToCodeObject
				If (value.Code.Length > 0) Then
					Dim PrimarySubCode As String = Me.GetPrimarySubCode(value.Code)
					If (PrimarySubCode.Length > 0) Then
						Me.RequirementSubcode = Me.RequirementSubcode.List(PrimarySubCode).ToCodeObject
					End If
				End If
			End Set
		End Property

		''' <summary>
		''' Every subcode change, including the ones the RequirementCode setter makes, copies
		''' vendor, cost and currency from the inventory that matches the new code and subcode.
		''' </summary>
		Public Overrides Property RequirementSubcode() As CALNENIX.API.Core.ICode
			Get
				Return MyBase.RequirementSubcode
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				MyBase.RequirementSubcode = value
				Me.SetDefaultVendor()
			End Set
		End Property
#End Region

#Region " Methods "
		''' <summary>
		''' Sets the status to RESERVED when the meeting product does not enforce inventory. It also
		''' sets RESERVED when any enforced inventory row matches this actual's vendor, code,
		''' subcode, start date and product and has a RequiredQuantity greater than this record's
		''' own UsedQuantity. In every other case, including when there is no product, the status is
		''' REQUESTED. For example, RequiredQuantity 10 with UsedQuantity 4 gives RESERVED, and
		''' UsedQuantity 10 gives REQUESTED.
		''' </summary>
		Private Sub DefualtRequirementStatusCode()
			Dim ReserveRequirement As Boolean = False
			' A product id left at its default value counts as no product, so the status falls
			' through to REQUESTED.
			If ProductId <> Nothing Then
				If Not Me.ProductInfo Is Nothing AndAlso Not Me.ProductInfo.MeetingProduct Is Nothing Then
					If Not Me.ProductInfo.MeetingProduct.EnforceInventoryFlag Then
						ReserveRequirement = True
					Else
						' The loop does not stop at the first match; one matching row is enough to
						' reserve.
						For Each requirement As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory In Me.ProductInfo.MeetingProduct.RequirementInventories
							If requirement.EnforceInventoryFlag AndAlso _
							 requirement.VendorMasterCustomer = VendorMasterCustomer AndAlso _
							 requirement.VendorSubCustomer = VendorSubCustomer AndAlso _
							 requirement.RequirementCodeString = RequirementCodeString AndAlso _
							 requirement.RequirementSubcodeString = RequirementSubcodeString AndAlso _
							 requirement.RequiredStartDate = StartDate AndAlso _
							 requirement.ProductId = ProductId AndAlso _
							 requirement.RequiredQuantity > UsedQuantity Then
								ReserveRequirement = True
							End If
						Next
					End If
				End If
			End If

			If ReserveRequirement Then
				Me.RequirementStatusCode = Me.RequirementStatusCode.List("RESERVED").ToCodeObject
			Else
				Me.RequirementStatusCode = Me.RequirementStatusCode.List("REQUESTED").ToCodeObject
			End If
		End Sub

		''' <summary>
		''' Loads the MTG requirement application codes on every call and returns the PrimarySubcode
		''' of the first entry whose Code equals the argument. It returns an empty string when no
		''' entry matches, so the caller leaves the subcode empty.
		''' </summary>
		Private Function GetPrimarySubCode(ByVal Code As String) As String
			Dim PrimarySubCode As String = ""
			Dim AppCodes As CALNENIX.API.ApplicationInfo.IApplicationCodes = CType(Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCodes"), CALNENIX.API.ApplicationInfo.IApplicationCodes)
			AppCodes.FillMode = CollectionFillModeEnum.RuntimeAttributesOnly
			AppCodes.Filter.Add("Subsystem", "MTG")
			AppCodes.Filter.Add("Type", "REQUIREMENT")
			AppCodes.Fill()
			For Each AppCode As CALNENIX.API.ApplicationInfo.IApplicationCode In AppCodes
				If AppCode.Code = Code Then
					PrimarySubCode = AppCode.PrimarySubcode
					Exit For
				End If
			Next
			Return PrimarySubCode
		End Function

		''' <summary>
		''' Raises the issue only when an end date is set and the start date is later than it. An
		''' unset EndDate skips the check.
		''' </summary>
		Private Sub ValidateStartAndEndDates()
			StartAndEndDatesIssue.Assert(EndDate <> Nothing AndAlso StartDate > EndDate, Me, "Start Date")
		End Sub

		''' <summary>
		''' Each flag is True in the problem case. The two isValid flags are True when a customer id
		''' is entered but no customer record is found for it. A vendor that is a committee, or a
		''' staff customer that is not an individual, raises its own issue.
		''' </summary>
		Private Sub ValidateVendorAndStaff()
			Dim isValidVendor As Boolean = False
			Dim isValidStaff As Boolean = False
			Dim isNotAnIndividual As Boolean = False
			Dim isVendorACommittee As Boolean = False

			If VendorMasterCustomer.Length > 0 Then
				If VendorInfo Is Nothing Then
					isValidVendor = True
				Else
					isVendorACommittee = VendorInfo.IsCustomerACommittee
				End If
			End If

			If StaffMasterCustomer.Length > 0 Then
				If StaffInfo Is Nothing Then
					isValidStaff = True
				Else
					isNotAnIndividual = Not StaffInfo.IsCustomerAnIndividual
				End If
			End If

			Me.ValidationIssues.Assert(isValidVendor, New InventoriedProductInfo.InvalidVendorIssue(Me))
			VendorIsACommitteeIssue.Assert(isVendorACommittee, Me)
			InvalidCustomerIssue.Assert(isValidStaff, Me, "Staff")
			NotAnIndividualCustomer.Assert(isNotAnIndividual, Me, "Staff")
		End Sub

		''' <summary>
		''' Uses the root object when it is a product, which is the case when this actual is edited
		''' inside a product, and otherwise uses ProductInfo. It searches inventories by requirement
		''' code only, ignoring the subcode. It returns True when any match's required window covers
		''' this actual's dates inclusively. For example, an inventory of the 1st–5th covers an
		''' actual of the 2nd–4th, but not one of the 2nd–6th.
		''' </summary>
		Private Function IsRequirementCodeValid() As Boolean
			Dim SearchCriteria As New System.Collections.Specialized.ListDictionary
			Dim SearchResults As IBusinessObject()
			Dim RespProduct As CALNENIX.API.ProductInfo.IProduct = Nothing

			If (Not Me.RootObject Is Nothing AndAlso TypeOf (Me.RootObject) Is CALNENIX.API.ProductInfo.IProduct) Then
				RespProduct = CType(Me.RootObject, CALNENIX.API.ProductInfo.IProduct)
			Else
				RespProduct = Me.ProductInfo
			End If


			If (Not RespProduct Is Nothing _
							AndAlso Not RespProduct.MeetingProduct Is Nothing _
							AndAlso Not RespProduct.MeetingProduct.RequirementInventories Is Nothing _
							AndAlso Not RespProduct.MeetingProduct.RequirementInventories.Count <= 0) Then
				SearchCriteria.Add("RequirementCode", Me.RequirementCodeString)
				SearchResults = RespProduct.MeetingProduct.RequirementInventories.FindAll(SearchCriteria)
				If (Not SearchResults Is Nothing AndAlso SearchResults.Length > 0) Then
					For Each Req As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory In SearchResults
						If (Req.RequiredStartDate <= StartDate _
										AndAlso Req.RequiredEndDate >= EndDate) Then
							Return True
						End If
					Next
				End If
			End If

			Return False

		End Function

		''' <summary>
		''' Does nothing when the requirement code is blank or the product has no inventories.
		''' Otherwise it copies vendor, cost and currency from the first inventory matching both
		''' code and subcode.
		''' </summary>
		Private Sub SetDefaultVendor()
			If Not String.IsNullOrWhiteSpace(RequirementCodeString) Then
				Dim SearchCriteria As New System.Collections.Specialized.ListDictionary
				Dim MeetingVendorReq As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory = Nothing

				If (Not Me.ProductInfo Is Nothing _
								AndAlso Not Me.ProductInfo.MeetingProduct Is Nothing _
								AndAlso Not Me.ProductInfo.MeetingProduct.RequirementInventories Is Nothing _
								AndAlso Not Me.ProductInfo.MeetingProduct.RequirementInventories.Count <= 0) Then
					SearchCriteria.Add("RequirementCode", Me.RequirementCodeString)
					SearchCriteria.Add("RequirementSubcode", Me.RequirementSubcodeString)

					MeetingVendorReq = CType(Me.ProductInfo.MeetingProduct.RequirementInventories.FindObject(SearchCriteria), CALNENIX.API.MeetingInfo.IMeetingRequirementInventory)

					If Not MeetingVendorReq Is Nothing Then
						VendorMasterCustomer = MeetingVendorReq.VendorMasterCustomer
						VendorSubCustomer = MeetingVendorReq.VendorSubCustomer
						Me.Cost = MeetingVendorReq.Cost
						' The record-level and schema-level read-only flags of CurrencyCode are
						' saved, cleared for the copy and then restored, so the currency is set
						' even when the field is locked for insert or update.
						Dim CurrencyReadOnly As Boolean = Me.ReadOnly("CurrencyCode")
						Dim CurrencyOnUpdateReadOnly As Boolean = Me.Schema("CurrencyCode").IsReadOnly.OnUpdate
						Dim CurrencyOnInsertReadOnly As Boolean = Me.Schema("CurrencyCode").IsReadOnly.OnInsert
						Me.ReadOnly("CurrencyCode") = False
						Me.Schema("CurrencyCode").IsReadOnly.OnInsert = False
						Me.Schema("CurrencyCode").IsReadOnly.OnUpdate = False
						Me.CurrencyCodeString = MeetingVendorReq.CurrencyCodeString
						Me.ReadOnly("CurrencyCode") = CurrencyReadOnly
						Me.Schema("CurrencyCode").IsReadOnly.OnInsert = CurrencyOnInsertReadOnly
						Me.Schema("CurrencyCode").IsReadOnly.OnUpdate = CurrencyOnUpdateReadOnly
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' A start date before the meeting product's start, or an end date after its end, raises
		''' the issue. If the issue is then present, the base value is set back to OriginalValue and
		''' the issue is removed. An out-of-range date is therefore rejected by rollback rather than
		''' left as a pending error. ProductInfo and its MeetingProduct are read without null
		''' checks, so both must be loaded before the date setters run.
		''' </summary>
		Private Sub ValidateSessionRequirementIsOutsideMeetingDatesIssue(Value As DateTime, OriginalValue As DateTime, PropertyCaption As String)
			Dim Result As Boolean = False
			Dim IssueKey As String = String.Empty
			If StringsEqual(PropertyCaption, "Start Date") AndAlso Value < ProductInfo.MeetingProduct.StartDate Then
				Result = True
			ElseIf StringsEqual(PropertyCaption, "End Date") AndAlso Value > ProductInfo.MeetingProduct.EndDate Then
				Result = True
			End If
			SessionRequirementIsOutsideMeetingDatesIssue.Assert(Result, Me, PropertyCaption)

			' Looks up this object's issue for the given caption to find out whether the check
			' above raised it.
			IssueKey = SessionRequirementIsOutsideMeetingDatesIssue.GetKey(Me, New String() {PropertyCaption})
			If ValidationIssues.Contains(IssueKey) Then
				If StringsEqual(PropertyCaption, "Start Date") Then
					MyBase.StartDate = OriginalValue
					NotifyPropertyChanged("StartDate")
				ElseIf StringsEqual(PropertyCaption, "End Date") Then
					MyBase.EndDate = OriginalValue
					NotifyPropertyChanged("Enddate")
				End If
				ValidationIssues.Remove(IssueKey)
			End If

		End Sub
		''' <summary>
		''' For a new row, takes the next id from the MTG_REQUIREMENT_ACTUAL counter and the
		''' organization's default currency. It then copies the meeting product's dates through the
		''' overridden setters, so both go through the date check and the start date setter sets a
		''' status. The final call recomputes the status once both dates are in place.
		''' </summary>
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			Me.MeetingRequirementActualId = [Global].App.NextNumber("MTG_REQUIREMENT_ACTUAL", "MTG_REQUIREMENT_ACTUAL_ID")
			Me.CurrencyCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
			If Not Me.ProductInfo Is Nothing Then
				StartDate = Me.ProductInfo.MeetingProduct.StartDate
				EndDate = Me.ProductInfo.MeetingProduct.EndDate
			End If
			DefualtRequirementStatusCode()
		End Sub

		''' <summary>
		''' Runs the base rules first, then the vendor and staff checks. When the product enforces
		''' inventory and no inventory covers this actual's code and dates, it flags the actual. The
		''' date order check runs last.
		''' </summary>
		Public Overrides Sub Validate()
			MyBase.Validate()
			Me.ValidateVendorAndStaff()
			ActualMeetingRequirementIssue.Assert(Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.MeetingProduct.EnforceInventoryFlag AndAlso Not Me.IsRequirementCodeValid, Me)
			Me.ValidateStartAndEndDates()
		End Sub
#End Region

	End Class
	''' <summary>
	''' Inventory row that sets aside a requirement quantity for a date window. Its actuals draw on
	''' that quantity, and its validation keeps the window wide enough to cover all of them.
	''' </summary>
	<Serializable()> _
	Public Class MeetingRequirementInventory
		Inherits CALNENIX.API.Generated.MeetingInfo.MeetingRequirementInventory

#Region " Constructors "
#Region " Deserialization Constructor "
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
						ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

#End Region

#Region " Methods "

		''' <summary>
		''' Performs the same lookup as the actual's GetPrimarySubCode and returns an empty string
		''' when the code has no entry.
		''' </summary>
		Private Function GetPrimarySubCode(ByVal Code As String) As String
			Dim PrimarySubCode As String = ""
			Dim AppCodes As CALNENIX.API.ApplicationInfo.IApplicationCodes = CType(Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCodes"), CALNENIX.API.ApplicationInfo.IApplicationCodes)
			AppCodes.FillMode = CollectionFillModeEnum.RuntimeAttributesOnly
			AppCodes.Filter.Add("Subsystem", "MTG")
			AppCodes.Filter.Add("Type", "REQUIREMENT")
			AppCodes.Fill()
			For Each AppCode As CALNENIX.API.ApplicationInfo.IApplicationCode In AppCodes
				If AppCode.Code = Code Then
					PrimarySubCode = AppCode.PrimarySubcode
					Exit For
				End If
			Next
			Return PrimarySubCode
		End Function

		''' <summary>
		''' Besides checking that start is not after end, this finds the earliest start and latest
		''' end among the actuals. The MaxValue and MinValue starting points mean an empty
		''' collection raises nothing. For example, actuals of the 3rd–4th and 5th–8th against an
		''' inventory of the 4th–9th flag Requirement Start Date, because the 3rd is earlier than
		''' the 4th.
		''' </summary>
		Private Sub ValidateStartAndEndDates()
			StartAndEndDatesIssue.Assert(RequiredEndDate <> Nothing AndAlso RequiredStartDate > RequiredEndDate, Me, "Start Date")
			Dim IsRequirementStartDateInValid As Boolean = False
			Dim IsRequirementEndDateInValid As Boolean = False
			Dim StartDate As DateTime
			Dim EndDate As DateTime

			If Not Me.MeetingRequirementActuals Is Nothing Then

				'Find Start Date and teh end date of an availibilty for this requirement
				StartDate = DateTime.MaxValue
				EndDate = DateTime.MinValue
				For Each MRA As CALNENIX.API.MeetingInfo.IMeetingRequirementActual In Me.MeetingRequirementActuals
					If StartDate > MRA.StartDate Then StartDate = MRA.StartDate
					If EndDate < MRA.EndDate Then EndDate = MRA.EndDate
				Next

				If StartDate < DateTime.MaxValue AndAlso Me.RequiredStartDate > StartDate Then IsRequirementStartDateInValid = True
				If EndDate > DateTime.MinValue AndAlso Me.RequiredEndDate < EndDate Then IsRequirementEndDateInValid = True

				StartAndEndDatesIssue.Assert(IsRequirementStartDateInValid, Me, "Requirement Start Date")
				StartAndEndDatesIssue.Assert(IsRequirementEndDateInValid, Me, "Requirement End Date")
			End If
		End Sub

		''' <summary>
		''' Flags a vendor id that has no customer record, and a vendor that is a committee; a blank
		''' vendor raises neither issue.
		''' </summary>
		Private Sub ValidateVendor()
			Dim IsValidVendor As Boolean = False

			Dim IsEditableCustomer As Boolean = False

			If VendorMasterCustomer.Length > 0 AndAlso VendorInfo Is Nothing Then
				IsValidVendor = True
			ElseIf VendorMasterCustomer.Length > 0 AndAlso Not VendorInfo Is Nothing AndAlso VendorInfo.IsCustomerACommittee Then
				IsEditableCustomer = True
			End If

			ValidationIssues.Assert(IsValidVendor, New InventoriedProductInfo.InvalidVendorIssue(Me))
			VendorIsACommitteeIssue.Assert(IsEditableCustomer, Me)
		End Sub
		''' <summary>
		''' A new row takes the next id from the MTG_REQUIREMENT_INVENTORY counter and the
		''' organization's default currency code.
		''' </summary>
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			Me.MeetingRequirementInventoryId = [Global].App.NextNumber("MTG_REQUIREMENT_INVENTORY", "MTG_REQUIREMENT_INVENTORY_ID")
			CurrencyCode = Me.CurrencyCode.List(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString).ToCodeObject
		End Sub

		Public Overrides Sub Validate()
			MyBase.Validate()
			Me.ValidateVendor()
			Me.ValidateStartAndEndDates()
		End Sub
#End Region

#Region " Properties "
		''' <summary>
		''' Returns RequiredQuantity minus the UsedQuantity of every actual, with no lower bound.
		''' For example, 10 minus 3 and 4 gives 3, and the result goes negative when the actuals use
		''' more than was set aside.
		''' </summary>
		Public Overrides ReadOnly Property AvailableQuantity As Long
			Get
				Dim qty As Long = RequiredQuantity
				If Not Me.MeetingRequirementActuals Is Nothing Then
					For Each MRA As CALNENIX.API.MeetingInfo.IMeetingRequirementActual In Me.MeetingRequirementActuals
						qty -= MRA.UsedQuantity
					Next
				End If
				Return qty
			End Get
		End Property

		''' <summary>
		''' Resets the subcode to the empty entry and then to the code's primary subcode. Unlike the
		''' actual, this class has no subcode override, so no vendor is copied.
		''' </summary>
		Public Overrides Property RequirementCode() As CALNENIX.API.Core.ICode
			Get
				Return MyBase.RequirementCode
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				MyBase.RequirementCode = value
				Me.RequirementSubcode = Me.RequirementSubcode.List("").ToCodeObject
				If (value.Code.Length > 0) Then
					Dim PrimarySubCode As String = Me.GetPrimarySubCode(value.Code)
					If (PrimarySubCode.Length > 0) Then
						Me.RequirementSubcode = Me.RequirementSubcode.List(PrimarySubCode).ToCodeObject
					End If
				End If
			End Set
		End Property
		Public Overrides ReadOnly Property VendorLabelName As String
			Get
				Dim LblName As String = ""
				If Not VendorInfo Is Nothing Then LblName = VendorInfo.LabelName
				Return LblName
			End Get
		End Property
#End Region


	End Class
    ''' <summary>
    ''' Room capacity whose room schedule masters and details are loaded lazily for its session
    ''' product, once per object, and whose deletion is blocked while schedules exist.
    ''' </summary>
    <Serializable()>
    Public Class MeetingRoomCapacity
        Inherits CALNENIX.API.Generated.MeetingInfo.MeetingRoomCapacity

#Region " Constructors "
#Region " Deserialization Constructor "
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                        ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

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

#Region "Properties"
        Private _IsScheduleMastersFilled As Boolean
        Private _IsScheduleDetailsFilled As Boolean
        ''' <summary>
        ''' The fill happens only on the first read with a positive SessionProductId. Without one,
        ''' the collection is returned unfilled and a later read tries again, since the flag stays
        ''' False.
        ''' </summary>
        Public Overrides ReadOnly Property RoomMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
            Get
                If (Not _IsScheduleMastersFilled AndAlso Me.SessionProductId > 0) Then
                    MyBase.RoomMasters.Filter.Add("ProductId", CStr(Me.SessionProductId))
                    MyBase.RoomMasters.Fill(False, True, False)
                    _IsScheduleMastersFilled = True
                End If
                Return MyBase.RoomMasters
            End Get
        End Property

        Public Overrides ReadOnly Property RoomDetails() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
            Get
                If (Not _IsScheduleDetailsFilled AndAlso Me.SessionProductId > 0) Then
                    MyBase.RoomDetails.Filter.Add("ProductId", CStr(Me.SessionProductId))
                    MyBase.RoomDetails.Fill(False, True, False)
                    _IsScheduleDetailsFilled = True
                End If
                Return MyBase.RoomDetails
            End Get
        End Property

        Public Overrides ReadOnly Property FacilityLabelName() As String
            Get
                Dim LblName As String = ""
                If Not MyBase.FacilityInfo Is Nothing Then LblName = MyBase.FacilityInfo.LabelName
                Return LblName
            End Get
        End Property

        ''' <summary>
        ''' Reading RoomMasters here may trigger its lazy fill. Any existing schedule master blocks
        ''' deletion and raises FacilityScheduleAlreadyExistsIssue, even when the base would allow
        ''' it.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                Dim Result As Boolean = MyBase.CanDelete
                If (Result AndAlso Not Me.RoomMasters Is Nothing AndAlso Me.RoomMasters.Count > 0) Then
                    Result = False
                    FacilityScheduleAlreadyExistsIssue.Assert(True, Me)
                End If
                Return Result
            End Get
        End Property
#End Region

#Region " BuildRow "
        ''' <summary>
        ''' Clears both fill flags so a newly built row loads its schedules on first access.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            _IsScheduleMastersFilled = False
            _IsScheduleDetailsFilled = False
        End Sub
#End Region

    End Class
    <Serializable()>
    Public Class MeetingRoomCost
        Inherits CALNENIX.API.Generated.MeetingInfo.MeetingRoomCost

#Region " Constructors "
#Region " Deserialization Constructor "
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                        ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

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

#Region "Properties"
        ''' <summary>
        ''' Current means today's server date lies inside the effective range, inclusive at both
        ''' ends, and an unset end date means no end. For example, a begin date of tomorrow gives
        ''' False, and a begin date of today with no end date gives True.
        ''' </summary>
        Public Overrides ReadOnly Property IsCurrent As Boolean
            Get
                If EffectiveBeginDate > [Global].App.ServerDateTime.Date OrElse
                   (EffectiveEndDate <> Nothing AndAlso EffectiveEndDate < [Global].App.ServerDateTime.Date) Then

                    Return False
                End If
                Return True
            End Get
        End Property
#End Region

#Region " BuildRow "
        ''' <summary>
        ''' A new cost starts taking effect on the server's current date and uses the organization's
        ''' currency.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            EffectiveBeginDate = [Global].App.ServerDateTime.Date
            CurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCode
        End Sub
#End Region

    End Class

End Namespace
