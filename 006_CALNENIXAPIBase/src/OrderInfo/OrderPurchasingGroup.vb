' Two business objects for order purchasing groups: the group itself and its detail rows, each
' extending a generated base class with defaults, validation and delete checks. For a group,
' CanDelete refuses deletion while it still has details or while product discounts or rate
' structure defaults refer to it, and it raises an issue naming the blocking ids. Those delete
' issues are cleared at the start of every check and again in Validate. The group can also look up
' its marketing list description, submit a server job to refresh its list, and run a stored
' procedure to clear it. Detail rows stamp organization defaults, revalidate the customer when its
' ids change, cache a looked-up customer name, and warn when date changes or deletions may trigger
' later recalculation of orders.
Imports System.Text
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace OrderInfo
<Serializable()>
Public Class OrderPurchasingGroup
	'The Base layer class inherits from generated framework layer class and will
	'contain all manual code.  The user-interface should reference the base layer class.
	'Changes to the framework layer class will overwrite the corresponding generated file.
	Inherits CALNENIX.API.Generated.OrderInfo.OrderPurchasingGroup
#Region " Constructor(s) "

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As Core.ISchema)
		MyBase.New(Schema)
	End Sub

#End Region

#Region " Base class overrides and new public methods "

	''' <summary>
	''' Organization fields are read-only on insert, so the flag is lifted only long enough to stamp
	''' the current business context's org and unit, then restored. Unlike the detail class, this
	''' overwrites any value already present.
	''' </summary>
	Public Overrides Sub SetDefaults()
		MyBase.SetDefaults()

		With CType(Schema, CALNENIX.API.Core.IPropertyInfoList)

			.Item("OrganizationId").IsReadOnly.OnInsert = False
			.Item("OrganizationUnitId").IsReadOnly.OnInsert = False

			OrganizationId = BusinessContext.OrgId
			OrganizationUnitId = BusinessContext.OrgUnitId

			.Item("OrganizationId").IsReadOnly.OnInsert = True
			.Item("OrganizationUnitId").IsReadOnly.OnInsert = True

		End With

	End Sub

	''' <summary>
	''' Issues left by an earlier CanDelete check are cleared after base validation, so a refused
	''' delete does not keep the object marked invalid.
	''' </summary>
	Public Overrides Sub Validate()
		MyBase.Validate()

		'clear all issues that may have been raised when deleting this object
		ClearIssueRaisedOnDelete()

	End Sub

	''' <summary>
	''' Checks run in order and stop at the first blocker: detail rows, then the base rule, then
	''' product discounts, then rate structure defaults. Each database lookup runs only if every
	''' earlier check passed, and new objects skip all checks and return True.
	''' </summary>
	Public Overrides ReadOnly Property CanDelete() As Boolean
		Get
			CanDelete = True
			' Resetting first means an issue from an earlier refusal disappears once the blocking
			' reference has been removed.
			ClearIssueRaisedOnDelete()

			If Not IsNewObjectFlag Then
				'check if there are details for this purchasing group
				If Details.Count > 0 Then
					PurchasingGroupDetailsExistsIssue.Assert(True, Me)
					CanDelete = False
				Else

					'call the base class
					CanDelete = MyBase.CanDelete

					'check if this purchasing group used in any product discounts
					If CanDelete Then
						' A non-blank result means at least one discount row matches this group's
						' org, unit and purchasing group; the comma-joined ids go into the issue
						' message.
						Dim discountProductId As String = GetObjectIdForPurchasingGroup("PRODUCT_DISCOUNT")
						If Not String.IsNullOrWhiteSpace(discountProductId) Then
							'there are some product discounts for this purchasing group
							PurchasingGroupUsedinDiscountsIssue.Assert(True, Me, discountProductId)
							CanDelete = False
						End If
					End If

					'check if this purchasing group used in any rate structure
					If CanDelete Then
						' Same pattern as the discount check, but against rate structure defaults,
						' whose ids are reported in their own issue.
						Dim rateStructureId As String = GetObjectIdForPurchasingGroup("RATE_STRUCTURE_DEFAULT")
						If Not String.IsNullOrWhiteSpace(rateStructureId) Then
							'there are some rate structures for this purchasing group
							PurchasingGroupUsedinRateStructureIssue.Assert(True, Me, rateStructureId)
							CanDelete = False
						End If
					End If
				End If
			End If

		End Get
	End Property

	''' <summary>
	''' Get specific object ids (product discounts or rate structures)
	''' </summary>
	''' <param name="strTableName">Table name</param>
	''' <returns>string values separated by comma</returns>
	Private Function GetObjectIdForPurchasingGroup(ByVal strTableName As String) As String
		' Builds a select on the given table that returns one id column, filtered by this object's
		' org, unit and purchasing group, and joins the ids with commas. It returns an empty
		' string when nothing matches or the query fails. Only the two table names used by
		' CanDelete map to a column; any other name leaves the column name empty.
		Dim discountProductIds As String = String.Empty
        Dim strColName As String = String.Empty
        Dim strOutput As StringBuilder = Nothing
		Dim req As New SelectRequest(strTableName)
		Dim response As IQueryResult = Nothing

		req.Tables.Add(strTableName)
		If Utilities.StringsEqual(strTableName, "PRODUCT_DISCOUNT") Then
			strColName = "PRODUCT_DISCOUNT_ID"
		ElseIf Utilities.StringsEqual(strTableName, "RATE_STRUCTURE_DEFAULT") Then
			strColName = "RATE_STRUCTURE"
		End If
		req.Tables(0).ResultColumns.Add(strColName)
		req.QueryParameters.Add(New ParameterItem(strTableName, "ORG_ID", "ORG_ID", Me.OrganizationId))
		req.QueryParameters.Add(New ParameterItem(strTableName, "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId))
		req.QueryParameters.Add(New ParameterItem(strTableName, "PURCHASING_GROUP", "PURCHASING_GROUP", Me.PurchasingGroup))

		If Utilities.StringsEqual(strTableName, "RATE_STRUCTURE_DEFAULT") Then
			' For rate structure defaults, PARENT_PURCHASING_GROUP is added as a further equality
			' filter on this same group, joined with And.
			req.QueryParameters.Add(New ParameterItem(strTableName, "PARENT_PURCHASING_GROUP", "PARENT_PURCHASING_GROUP", Me.PurchasingGroup, ParameterDirection.Input, QueryOperatorType.Equals, ConjunctionType.And))
		End If

		response = App.Execute(req)
		If response.Success AndAlso response.DataSet IsNot Nothing AndAlso response.DataSet.Tables IsNot Nothing AndAlso response.DataSet.Tables(0).Rows.Count > 0 Then
			For Each row As DataRow In response.DataSet.Tables(0).Rows()
				If row IsNot Nothing Then
                    ' The builder is created lazily, so it stays Nothing if every row is null, and
                    ' the later check then leaves the result empty.
                    If strOutput Is Nothing Then
                        strOutput = New StringBuilder
                    End If
                    strOutput.AppendFormat("{0},", row(strColName))
				End If
			Next
            If strOutput IsNot Nothing Then
                ' Trims the trailing comma left by the format string, e.g. rows D1 and D2 build
                ' "D1,D2," which becomes "D1,D2".
                strOutput.Remove(strOutput.Length - 1, 1)
                discountProductIds = strOutput.ToString()
            End If
		End If
		Return discountProductIds
	End Function

	''' <summary>
	''' Clear issuse following delete
	''' </summary>
	Private Sub ClearIssueRaisedOnDelete()
		'clear all issues that may have been raised when deleting this object
		PurchasingGroupDetailsExistsIssue.Assert(False, Me)
		PurchasingGroupUsedinDiscountsIssue.Assert(False, Me, String.Empty)
		PurchasingGroupUsedinRateStructureIssue.Assert(False, Me, String.Empty)
	End Sub

	''' <summary>
	''' Returns a list code description for given list code
	''' </summary>
	''' <returns>List Code Description</returns>
	Public Overridable Function GetListCodeDescription() As String
		Dim listDescription As String = String.Empty
		' Fills the marketing list masters collection filtered by this group's list code and
		' returns the first match's description, or an empty string when none matches.
		Dim marketingListMaster As IMarketingListMasters = GetCollectionReadOnly(Enumerations.NamespaceEnum.MarketingInfo, "MarketingListMasters")

		With marketingListMaster
			.Filter.Add("ListCode", Me.ListCode)
			.Fill()
		End With
		If marketingListMaster IsNot Nothing AndAlso marketingListMaster.Count > 0 Then
			listDescription = marketingListMaster(0).Description
		End If

		Return listDescription
	End Function

	''' <summary>
	''' Submits a Job request to the server for execution
	''' </summary>
	''' <param name="ErrorMessage">Error message from server (if failed to add request)</param>
	''' <returns>Long integer (Request ID)</returns>
	Public Overridable Function RefreshMyList(ByRef ErrorMessage As String) As Long
		' Packs org, unit, run mode, list code, purchasing group and an effective date window into
		' a parameter table and submits it as a server job. The helper's request id is returned,
		' and its error message is passed back through the ByRef argument.
		Dim jobParams As New Hashtable
		Dim jobErrorMessage As String = String.Empty
		' Server time is used, not the local clock, so the begin date matches the server's day.
		Dim currentDate As DateTime = App.ServerDateTime
		' The begin date is the server date at midnight as text; the end date is sent as an empty
		' string.
		Dim effectiveBeginDateStrng As String = currentDate.Date.ToString
		Dim effectiveEndDateString As String = String.Empty
		Dim requestId As Long = 0

		'create job parameters of  'Collection' type
		jobParams.Add("ORG_ID", Me.BusinessContext.OrgId)
		jobParams.Add("ORG_UNIT_ID", Me.BusinessContext.OrgUnitId)
		jobParams.Add("RUN_MODE", "PROD")

		jobParams.Add("LIST_CODE", ListCode)
		jobParams.Add("PURCHASING_GROUP", PurchasingGroup)
		jobParams.Add("EFFECTIVE_BEGIN_DATE", effectiveBeginDateStrng)
		jobParams.Add("EFFECTIVE_END_DATE", effectiveEndDateString)

		'submit the Job request
		requestId = CommonHelper.SubmitTRSJob(Me, "PGR100", jobParams, jobErrorMessage)
		ErrorMessage = jobErrorMessage
		Return requestId
	End Function

	''' <summary>
	''' Execute Stored Procedure to clear existing list data for this purchasing group
	''' </summary>
	''' <returns>error message (if any)</returns>
	Public Overridable Function ClearMyList() As String
		Dim errorMessage As String = String.Empty
		Dim spRequest As IStoredProcedureRequest
		Dim presults As IQueryResult
		Dim pGroupId As String = Me.PurchasingGroup

		' Calls the stored procedure with org, unit, upper-cased user id and purchasing group,
		' plus two output parameters for an error number and message. An empty string is returned
		' on success.
		spRequest = New StoredProcedureRequest("USP_CLEAR_PURCHASING_GROUP_LIST")
		spRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@IP_ORG_ID", Me.OrganizationId, ParameterDirection.Input))
		spRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@IP_ORG_UNIT_ID", Me.OrganizationUnitId, ParameterDirection.Input))
		spRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@IP_MODOPER", App.Context.UserId.ToUpper, ParameterDirection.Input))
		spRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@IP_PURCHASING_GROUP", pGroupId, ParameterDirection.Input))
		spRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@OP_ERROR_NO", 0, ParameterDirection.Output))
		spRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@OP_ERROR_MESSAGE", String.Empty, ParameterDirection.Output))
		presults = App.Execute(New QueryRequest(spRequest, Nothing))

		' When the call itself fails, the first validation message is returned.
		If Not presults.Success Then
			errorMessage = presults.ValidationMessages(0)
		Else
			If presults.DataSet IsNot Nothing AndAlso presults.DataSet.Tables("ParameterReturnValues") IsNot Nothing Then
				' Output values come back as rows of a ParameterReturnValues table; any error
				' number other than "0" means the procedure reported a failure, and its message
				' output is returned.
				If presults.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@OP_ERROR_NO'")(0).Item("ParameterValue") <> "0" Then
					errorMessage = presults.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@OP_ERROR_MESSAGE'")(0).Item("ParameterValue")
				End If
			End If
		End If

		Return errorMessage
	End Function

#End Region

End Class

<Serializable()>
Public Class OrderPurchasingGroupDetail
	'The Base layer class inherits from generated framework layer class and will
	'contain all manual code.  The user-interface should reference the base layer class.
	'Changes to the framework layer class will overwrite the corresponding generated file.
	Inherits CALNENIX.API.Generated.OrderInfo.OrderPurchasingGroupDetail
#Region " Private Fields "
	''' <summary>
	''' Cached customer name, valid for the customer whose key is held in _CustomerId.
	''' </summary>
	Private _CustomerName As String = String.Empty
	''' <summary>
	''' Key of the customer whose name is cached, built as master id, a pipe, then sub id.
	''' </summary>
	Private _CustomerId As String = String.Empty
#End Region

#Region " Constructors "

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As Core.ISchema)
		MyBase.New(Schema)
	End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Setting a non-empty master id re-runs the customer validator on the master and sub id pair.
    ''' </summary>
    Public Overrides Property MasterCustomerId() As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(ByVal Value As String)
            MyBase.MasterCustomerId = Value
            If Not String.IsNullOrEmpty(Value) Then
                CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
            End If
        End Set
    End Property

	''' <summary>
	''' Setting the sub id re-runs the same customer validator on the master and sub id pair.
	''' </summary>
	Public Overrides Property SubCustomerId As Integer
		Get
			Return MyBase.SubCustomerId
		End Get
		Set(value As Integer)
			MyBase.SubCustomerId = value
            If Not String.IsNullOrEmpty(value) Then
                CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
            End If
		End Set
	End Property

#End Region

#Region " Base Class Overrides and New methods "

	Public Overrides Sub SetDefaults()
		MyBase.SetDefaults()
		' Unlike the group class, the detail only fills org fields that are still empty, so values
		' already set are kept; each field is briefly made writable on insert and then locked
		' again.
		If Me.OrganizationId.Length = 0 Then
			'Set the OrganizationId field to the BusinessContext value
			With CType(Schema, Core.IPropertyInfoList)
				.Item("OrganizationId").IsReadOnly.OnInsert = False
				OrganizationId = BusinessContext.OrgId
				.Item("OrganizationId").IsReadOnly.OnInsert = True
			End With
		End If

		If Me.OrganizationUnitId.Length = 0 Then
			'Set the OrganizationUnitId field to the BusinessContext value
			With CType(Schema, Core.IPropertyInfoList)
				.Item("OrganizationUnitId").IsReadOnly.OnInsert = False
				OrganizationUnitId = BusinessContext.OrgUnitId
				.Item("OrganizationUnitId").IsReadOnly.OnInsert = True
			End With
		End If
	End Sub

	''' <summary>
	''' When the base has no name, the customer's name is looked up and cached under the key
	''' "master|sub", e.g. master 100 and sub 0 give "100|0"; the lookup repeats only when that key
	''' changes. With no master id the key is cleared, but the previously cached name is still
	''' returned.
	''' </summary>
	Public Overrides ReadOnly Property LastFirstName As String
		Get
			If String.IsNullOrEmpty(MyBase.LastFirstName) Then
				If String.Concat(Me.MasterCustomerId, "|", SubCustomerId.ToString) <> _CustomerId Then
					If String.IsNullOrEmpty(MasterCustomerId) Then
						_CustomerId = String.Empty
					Else
						_CustomerId = String.Concat(Me.MasterCustomerId, "|", SubCustomerId.ToString)
						GetCustomerName()
					End If
				End If

				Return _CustomerName
			End If
			Return MyBase.LastFirstName
		End Get
	End Property

	''' <summary>
	''' Active when a begin date is set and is not after today's server date, and the end date is
	''' either unset (MinValue) or not before today. For example, begin yesterday and end today is
	''' active; end yesterday is inactive.
	''' </summary>
	Public Overrides ReadOnly Property ActiveFlag() As Boolean
		Get
			If EffectiveBeginDate <= DateTime.MinValue OrElse EffectiveBeginDate > [Global].ServerDateTime.Date OrElse (EffectiveEndDate <> DateTime.MinValue AndAlso EffectiveEndDate < [Global].ServerDateTime.Date) Then
				ActiveFlag = False
			Else
				ActiveFlag = True
			End If
		End Get
	End Property

	''' <summary>
	''' Raises the date issue (value 1) only when an end date is set and falls before the begin
	''' date; an unset end date always passes.
	''' </summary>
	Public Overrides Sub Validate()

		MyBase.Validate()

		'Validate dates
		GeneralLedgerInfo.InvalidGLShippingAccountEffectiveBeginAndEndDateIssue.Assert(If(EffectiveEndDate > DateTime.MinValue AndAlso EffectiveEndDate < EffectiveBeginDate, 1, 0), DirectCast(Me, IBusinessObject))

	End Sub

	''' <summary>
	''' Warns when a set begin date is earlier than today's server date; this applies to both new
	''' and existing rows.
	''' </summary>
	Public Overrides Property EffectiveBeginDate As Date
		Get
			Return MyBase.EffectiveBeginDate
		End Get
		Set(value As Date)
			MyBase.EffectiveBeginDate = value

			If value > DateTime.MinValue And value < [Global].ServerDateTime.Date Then
				GenericWarning.Assert(Me, "The Effective Begin Date is less than the current date.  This may result in later recalculation of existing orders.")
			End If
		End Set
	End Property

	''' <summary>
	''' Persisted rows raise a recalculation warning, but the result itself is always the base
	''' class's answer.
	''' </summary>
	Public Overrides ReadOnly Property CanDelete As Boolean
		Get
			If Not IsNewObjectFlag Then
				'Warning
				GenericWarning.Assert(Me, "Deletion of this record may result in later recalculation of existing orders.")
			End If
			Return MyBase.CanDelete
		End Get
	End Property

	''' <summary>
	''' Unlike the begin date, the past end date warning is raised only for existing rows.
	''' </summary>
	Public Overrides Property EffectiveEndDate As Date
		Get
			Return MyBase.EffectiveEndDate
		End Get
		Set(value As Date)
			MyBase.EffectiveEndDate = value

			If Not IsNewObjectFlag AndAlso value > DateTime.MinValue And value < [Global].ServerDateTime.Date Then
				GenericWarning.Assert(Me, "The Effective End Date is less than the current date.  This may result in later recalculation of existing orders.")
			End If
		End Set
	End Property

#End Region

#Region " Private methods "

	''' <summary>
	''' Get lastfirstname for given customer id and subcustomer id.
	''' </summary>
	Private Sub GetCustomerName()
		Dim response As DataSet = Nothing
		Dim reqSet As New RequestSet
		Dim r As SimpleRequest
		Dim strQuery As String
		Dim args As New ArrayList

		' Runs a single scalar query that calls a database function with the quoted master id and
		' the sub id. The first cell of the first row becomes the cached name; when no row comes
		' back, the old name is kept.
		strQuery = "SELECT DBO.[GetCustomerLastFirstName](" + Functions.QuoteString(Me.MasterCustomerId) + ", " + Me.SubCustomerId.ToString + ")"

		r = New SimpleRequest("QRS", strQuery, Nothing)
		reqSet.Add(r)

		response = [Global].GetDataSet(reqSet)
		If response.Tables(0).Rows.Count > 0 Then
            _CustomerName = response.Tables(0).Rows(0).Item(0)
		End If
	End Sub

#End Region

End Class
End Namespace
