' Extends the generated abstract call business object with product-derived fields, cached
' submission counts, an active check against server time, deletion rules and date validation.
' Setting PrimaryProductId copies code, parent product and subsystem from ProductInfo, then
' SetProductFields locks those three fields and makes them required only for a positive id;
' BuildRow and OnFillComplete reapply this after loading. Counts and existence checks go through
' AbstractCommon, filtered by organization, organization unit and call code. CanDelete stores its
' outcome in two fields that IsCalledCanDelete and IsCanDelete report.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.Common

Namespace AbstractInfo
	<Serializable>
	Public Class AbstractCall
		Inherits Generated.AbstractInfo.AbstractCall

#Region "Fields"
		''' <summary>
		''' -1 means not yet loaded; the first read of the matching count property replaces it, and
		''' later reads return the cached number even if submissions change afterwards.
		''' </summary>
		Private _TotalCallSubmissions As Long = -1
		Private _TotalCallAcceptedSubmissions As Long = -1
		''' <summary>
		''' Written only by CanDelete; until it runs, IsCalledCanDelete reports False and
		''' IsCanDelete reports True.
		''' </summary>
		Private _IsCalledCanDelete As Boolean = False
		Private _IsCanDelete As Boolean = True

#End Region

#Region "Constructors"

		Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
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

#Region "Properties"

		''' <summary>
		''' Gets/Sets the Call Primary Product Id.
		''' </summary>
		''' <value><b>Integer (Long)</b></value>
		''' <remarks>The product id is used to populate the product information fields.</remarks>
		Public Overrides Property PrimaryProductId() As Long
			Get
				Return MyBase.PrimaryProductId
			End Get
			Set(ByVal Value As Long)
				MyBase.PrimaryProductId = Value
				'reset read-only flag to false, to avoid exception during set properties, they will be set back to R/O in SetProductFields() 
				Me.ReadOnly("PrimaryProductCode") = False
				Me.ReadOnly("PrimaryParentProduct") = False
				Me.ReadOnly("PrimaryProductSubsystem") = False
				' ProductInfo is read after the id is stored; when it yields Nothing, the three
				' product fields are cleared to empty strings.
				If (Not Me.ProductInfo Is Nothing) Then
					MyBase.PrimaryProductCode = Me.ProductInfo.ProductCode
					MyBase.PrimaryParentProduct = Me.ProductInfo.ParentProduct
					MyBase.PrimaryProductSubsystem = Me.ProductInfo.SubsystemString
				Else
					MyBase.PrimaryProductCode = ""
					MyBase.PrimaryParentProduct = ""
					MyBase.PrimaryProductSubsystem = ""
				End If
				' An id of 0 leaves the fields read-only but optional, while an id of 42 makes
				' them read-only and required.
				SetProductFields(MyBase.PrimaryProductId > 0)
			End Set
		End Property


		Public Overrides ReadOnly Property TotalCallSubmissions() As Long
			Get
				' The filter is rebuilt on every read, even when the cached count is returned; its
				' keys are column names matched in ABS_SUBMISSION.
				Dim lFields As Hashtable = New Hashtable()
				lFields.Add("ORG_ID", OrganizationId)
				lFields.Add("ORG_UNIT_ID", OrganizationUnitId)
				lFields.Add("ABS_CALL_CODE", AbstractCallCode)
				If (_TotalCallSubmissions = -1) Then
					_TotalCallSubmissions = AbstractCommon.GetRecordsCount("ABS_SUBMISSION", "ABS_SUBMISSION_ID", lFields)
				End If
				Return _TotalCallSubmissions
			End Get
		End Property


		Public Overrides ReadOnly Property TotalCallAcceptedSubmissions() As Long
			Get
				Dim lFields As Hashtable = New Hashtable()
				lFields.Add("ORG_ID", OrganizationId)
				lFields.Add("ORG_UNIT_ID", OrganizationUnitId)
				lFields.Add("ABS_CALL_CODE", AbstractCallCode)
				' Adding ACCEPTED_FLAG = "Y" narrows the same filter to accepted submissions only.
				lFields.Add("ACCEPTED_FLAG", "Y")
				If (_TotalCallAcceptedSubmissions = -1) Then
					_TotalCallAcceptedSubmissions = AbstractCommon.GetRecordsCount("ABS_SUBMISSION", "ABS_SUBMISSION_ID", lFields)
				End If
				Return _TotalCallAcceptedSubmissions
			End Get
		End Property


		Public Overrides ReadOnly Property ActiveFlag() As Boolean
			Get
				' The call is inactive if it starts after server time, or if it has an end date
				' (not MinValue) that is at or before server time. A start of yesterday with no
				' end date gives True, and an end equal to the current server time gives False.
				If (Me.CallStartDate > [Global].App.ServerDateTime OrElse (Me.CallEndDate <> Date.MinValue AndAlso Me.CallEndDate <= [Global].App.ServerDateTime)) Then
					Return False
				End If
				Return True
			End Get
		End Property

		''' <summary>
		''' AbstractCall.CanDelete. Represent whether the call can be deleted.
		''' Return true if the item is new created. 
		''' </summary>
		''' <value><b>Boolean</b></value>
		Public Overrides ReadOnly Property CanDelete() As Boolean
			Get
				Dim lcandeleteSuper As Boolean = True
				' New objects skip the database checks, and this early return leaves the recorded
				' CanDelete flags unchanged.
				If Me.IsNewObjectFlag Then Return True

				' Any existing submission blocks deletion outright and raises CannotDeleteIssue.
				lcandeleteSuper = Not Me.IsSubmissionExist()
				CannotDeleteIssue.Assert(Not lcandeleteSuper, Me)
				If lcandeleteSuper Then
					' The details issue is asserted only if absent, so a response given to an
					' earlier assertion is not lost by re-asserting.
					If Not Me.ValidationIssues.Contains(DetailsExistIssue.GetKey(Me)) Then
						DetailsExistIssue.Assert(Me.IsDetailExists(), Me)
					End If
					If (Me.ValidationIssues.Contains(DetailsExistIssue.GetKey(Me))) Then
						Dim lDetailIssue As IIssue = Me.ValidationIssues(DetailsExistIssue.GetKey(Me))
						If Not lDetailIssue Is Nothing Then
							' A Delete response permits deletion, and the issue is removed so the
							' next call asks again. An unanswered issue blocks deletion.
							If lDetailIssue.Responded Then
								lcandeleteSuper = lDetailIssue.Response.StandardResponseValue = StandardResponseEnum.Delete
								Me.ValidationIssues.Remove(lDetailIssue)
							Else
								lcandeleteSuper = False
							End If
						End If
					End If
				End If
				' Records that the check ran and its result, for IsCalledCanDelete and
				' IsCanDelete.
				_IsCalledCanDelete = True
				_IsCanDelete = lcandeleteSuper
				Return lcandeleteSuper
			End Get
		End Property

		Public Overrides ReadOnly Property IsCalledCanDelete() As Boolean
			Get
				Return _IsCalledCanDelete
			End Get
		End Property

		Public Overrides ReadOnly Property IsCanDelete() As Boolean
			Get
				Return _IsCanDelete
			End Get
		End Property

#End Region

#Region "Methods"
		''' <summary>Builds data row from data row.</summary>
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			' Reapplied after the base class builds the row, so the product fields keep their
			' read-only and required state.
			SetProductFields(MyBase.PrimaryProductId > 0)
		End Sub

		''' <summary>Builds object from data row.</summary>
		Public Overrides Sub OnFillComplete()
			' Change notifications are suppressed while the base fill and the flag updates run,
			' then re-enabled.
			DisableNotifyPropertyChange = True
			MyBase.OnFillComplete()
			SetProductFields(MyBase.PrimaryProductId > 0)
			DisableNotifyPropertyChange = False
		End Sub

		''' <summary> Perform the validation of the data and relationships. </summary>
		Public Overrides Sub Validate()
			Dim lInvalid As Boolean = False
			MyBase.Validate()
			' The product is invalid when a positive id finds no product, or when the product's
			' status is not "A" or its subsystem is not one of MTG, SUB or INV.
			If (Me.PrimaryProductId > 0 AndAlso Me.ProductInfo Is Nothing) Then
				lInvalid = True
			ElseIf Not Me.ProductInfo Is Nothing Then
				If Not (CALNENIX.Common.Utilities.StringsEqual(Me.ProductInfo.ProductStatusCodeString, "A") AndAlso CALNENIX.Common.Utilities.StringInArr(Me.ProductInfo.SubsystemString, {"MTG", "SUB", "INV"})) Then
					lInvalid = True
				End If
			End If
			InvalidProductIssue.Assert(lInvalid, Me)
			' Date rules run after the base and product validation.
			ValidateDates()
		End Sub
#End Region

#Region "Private Methods"
		Private Sub SetProductFields(ByVal Required As Boolean)
			Me.Required("PrimaryProductCode") = Required
			Me.Required("PrimaryParentProduct") = Required
			Me.Required("PrimaryProductSubsystem") = Required
			Me.ReadOnly("PrimaryProductCode") = True
			Me.ReadOnly("PrimaryParentProduct") = True
			Me.ReadOnly("PrimaryProductSubsystem") = True
		End Sub

		Private Sub ValidateDates()

			' An unset end date (MinValue) is exempt. Otherwise an end earlier than the start
			' raises the issue.
			InvalidCallDateIssue.Assert(Me.CallEndDate <> Date.MinValue AndAlso Me.CallEndDate < CallStartDate, Me, "CallEndDate < CallStartDate")
			' Only modified calls are checked against their children. The start may not be later
			' than the earliest web submittal start or the earliest submission date, and the end
			' may not be earlier than the latest web submittal end or the latest submission date.
			' For example, a start on the 10th with a submission type starting on the 5th raises
			' the issue.
			If Me.ObjectState = BusinessObjectState.Modified Then 'check update
				Dim lMinSubmissionTypeDate As Date = GetSubmissionTypeDate("Min")
				InvalidCallDateIssue.Assert((Me.CallStartDate <> Nothing AndAlso lMinSubmissionTypeDate <> Nothing AndAlso Me.CallStartDate > lMinSubmissionTypeDate), Me, "CallStartDate > MinWebSubmittalStartDate")
				Dim lMaxSubmissionTypeDate As Date = GetSubmissionTypeDate("Max")
				InvalidCallDateIssue.Assert((Me.CallEndDate <> Nothing AndAlso lMaxSubmissionTypeDate <> Nothing AndAlso Me.CallEndDate < lMaxSubmissionTypeDate), Me, "CallEndDate < MaxWebSubmittalEndDate")
				Dim lMinSubmissionDate As Date = GetSubmissionDate("Min")
				InvalidCallDateIssue.Assert((Me.CallStartDate <> Nothing AndAlso lMinSubmissionDate <> Nothing AndAlso Me.CallStartDate > lMinSubmissionDate), Me, "CallStartDate > MinSubmissionDate")
				Dim lMaxSubmissionDate As Date = GetSubmissionDate("Max")
				InvalidCallDateIssue.Assert((Me.CallEndDate <> Nothing AndAlso lMaxSubmissionDate <> Nothing AndAlso Me.CallEndDate < lMaxSubmissionDate), Me, "CallEndDate < MaxSubmissionDate")

			End If
		End Sub

		''' <summary>
		''' Passes True for "Min" and False for "Max" to GetColumnValue, with Date.MinValue as the
		''' fallback. Any other type string returns the default DateTime, which the Nothing
		''' comparisons in ValidateDates treat as absent.
		''' </summary>
		Private Function GetSubmissionDate(ByVal type As String) As DateTime
			Dim lRet As DateTime
			Dim lFields As Hashtable = New Hashtable()
			lFields.Add("ORG_ID", OrganizationId)
			lFields.Add("ORG_UNIT_ID", OrganizationUnitId)
			lFields.Add("ABS_CALL_CODE", AbstractCallCode)
			Select Case type
				Case "Min"
					Return CDate(AbstractCommon.GetColumnValue("ABS_SUBMISSION", "SUBMISSION_DATE", True, lFields, Date.MinValue))
				Case "Max"
					Return CDate(AbstractCommon.GetColumnValue("ABS_SUBMISSION", "SUBMISSION_DATE", False, lFields, Date.MinValue))
			End Select
			Return lRet
		End Function

		''' <summary>
		''' Sorts the call's submission types on one date property and takes the first element. With
		''' no submission types it returns Date.MinValue, which equals Nothing for a Date, so the
		''' related checks are skipped.
		''' </summary>
		Private Function GetSubmissionTypeDate(ByVal type As String) As DateTime
			Dim lTmpList As List(Of IBusinessObject)
			Dim lRet As DateTime = Date.MinValue
			' A one-element array holds the single sort key.
			Dim sortPropertyInfoList(0) As ISortPropertyInfo
			If (Me.AbstractCallSubmissionTypes.Count > 0) Then
				Select Case type
					Case "Min"
						sortPropertyInfoList(0) = New SortPropertyInfo("WebSubmittalStartDate", Enumerations.SortDirection.Ascending)
						lTmpList = Me.AbstractCallSubmissionTypes.GetSortedList(sortPropertyInfoList)
						lRet = CType(lTmpList(0), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType).WebSubmittalStartDate
					Case "Max"
						sortPropertyInfoList(0) = New SortPropertyInfo("WebSubmittalEndDate", Enumerations.SortDirection.Descending)
						lTmpList = Me.AbstractCallSubmissionTypes.GetSortedList(sortPropertyInfoList)
						lRet = CType(lTmpList(0), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType).WebSubmittalEndDate
				End Select
			End If
			Return lRet
		End Function

		''' <summary>
		''' True when any submission row matches this call's organization, unit and code.
		''' </summary>
		Private Function IsSubmissionExist() As Boolean
			Dim lFields As Hashtable = New Hashtable()
			lFields.Add("ORG_ID", OrganizationId)
			lFields.Add("ORG_UNIT_ID", OrganizationUnitId)
			lFields.Add("ABS_CALL_CODE", AbstractCallCode)
			Return AbstractCommon.IsRecordExists("ABS_SUBMISSION", lFields, Nothing)
		End Function

		''' <summary>
		''' Checks each listed child table for rows with the same three keys; the result decides
		''' whether CanDelete raises DetailsExistIssue.
		''' </summary>
		Private Function IsDetailExists() As Boolean
			Dim lFields As Hashtable = New Hashtable()
			lFields.Add("ORG_ID", OrganizationId)
			lFields.Add("ORG_UNIT_ID", OrganizationUnitId)
			lFields.Add("ABS_CALL_CODE", AbstractCallCode)
			Return AbstractCommon.IsRecordsExist(New String() {"ABS_CALL_SUBMISSION_TYPE", "ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL", "ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL", "ABS_CALL_SUBMISSION_TYPE_KEYWORD", "ABS_CALL_SUBMISSION_TYPE_PRODUCT_LINK", "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD", "ABS_CALL_SUBMISSION_TYPE_REVIEWER", "ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL", "ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL", "ABS_CALL_SUBMISSION_TYPE_STAFF", "ABS_CALL_SUBMISSION_TYPE_TEXT_BLOCK_CONTROL", "ABS_CALL_SUBMISSION_TYPE_TOPIC", "ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS"}, lFields)
		End Function

#End Region

	End Class
End Namespace
