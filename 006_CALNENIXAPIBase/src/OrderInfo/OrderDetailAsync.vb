' Extends the generated order detail so that setting one field changes others and switches which
' fields are read-only or required. Appeal, campaign and fund descriptions are read from FND_
' tables through GetDescription on first use. Each is cached until its code is set again. Setting
' KeyCode loads a marketing mail master, copies its market and list codes, and fills campaign,
' fund and appeal where they are empty. The ProductId, RecurringGiftFlag and
' ExistingPledgePaymentFlag setters call shared helpers that reset pledge and recurring-gift
' fields. OnFillComplete applies the same read-only and required rules after a row is loaded, and
' locks every value property once the detail is processed to production.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.Text

Namespace OrderInfo

#Region " OrderDetail - Summary "

	Partial Public Class OrderDetail
		Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

	End Class

#End Region

#Region " OrderDetailAsync "

	<Serializable()> _
	Public Class OrderDetailAsync
		Inherits CALNENIX.API.Generated.OrderInfo.OrderDetailAsync

#Region " ctor& dtor "

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region

		''' <summary>
		''' Cached descriptions, where empty means not looked up yet. A code with no matching row
		''' therefore queries again on every read.
		''' </summary>
		Private _AppealDescription As String = String.Empty
		Private _CampaignDescription As String = String.Empty
		Private _FundDescription As String = String.Empty
		''' <summary>
		''' Built on the first read of ProcessingStatusList and kept afterwards, so a later status
		''' change does not swap the list.
		''' </summary>
		Private _ProcessingCode As AppCode = Nothing

		Public Overrides Property Appeal() As String
			Get
				Return MyBase.Appeal
			End Get
			Set(ByVal Value As String)
				MyBase.Appeal = Value
				' Clearing the cache makes AppealDescription query again for the new code.
				_AppealDescription = String.Empty
			End Set
		End Property
		'------------------------------
		Public Overrides ReadOnly Property AppealDescription() As String
			Get
				' Queries only when a code is set and nothing is cached. For example, Appeal "A1"
				' with an empty cache runs GetDescription("APPEAL", "A1"), which reads FND_APPEAL.
				If Me.Appeal.Length > 0 AndAlso Me._AppealDescription.Length = 0 Then
					Me._AppealDescription = Me.GetDescription("APPEAL", Appeal)
				End If
				Return Me._AppealDescription
			End Get
		End Property
		'---
		Public Overrides Property Campaign() As String
			Get
				Return MyBase.Campaign
			End Get
			Set(ByVal Value As String)
				MyBase.Campaign = Value
				' Forces a fresh CampaignDescription lookup.
				_CampaignDescription = String.Empty
			End Set
		End Property
		'----------------------------------------------
		Public Overrides ReadOnly Property CampaignDescription() As String
			Get
				If Me.Campaign.Length > 0 AndAlso Me._CampaignDescription.Length = 0 Then
					Me._CampaignDescription = Me.GetDescription("CAMPAIGN", Campaign)
				End If
				Return Me._CampaignDescription
			End Get
		End Property
		'---
		Public Overrides Property Fund() As String
			Get
				Return MyBase.Fund
			End Get
			Set(ByVal Value As String)
				MyBase.Fund = Value
				' Forces a fresh FundDescription lookup.
				_FundDescription = String.Empty
			End Set
		End Property
		'----------------------------------------
		Public Overrides ReadOnly Property FundDescription() As String
			Get
				If Me.Fund.Length > 0 AndAlso Me._FundDescription.Length = 0 Then
					Me._FundDescription = Me.GetDescription("FUND", Fund)
				End If
				Return Me._FundDescription
			End Get
		End Property
		'---
		Public Overrides Property KeyCode() As String
			Get
				Return MyBase.KeyCode
			End Get
			Set(ByVal Value As String)
				' Goes through SetKeyCode, which clears the key code again when no mail master
				' matches.
				Me.SetKeyCode(Value)
			End Set
		End Property
		'---
		Public Overrides Property AnonymousFlag() As Boolean
			Get
				Return MyBase.AnonymousFlag
			End Get
			Set(ByVal Value As Boolean)
				MyBase.AnonymousFlag = Value
				' An anonymous gift locks ListDonorAs, and its getter then shows "Anonymous" while
				' the stored value is empty.
				Me.ReadOnly("ListDonorAs") = Value
			End Set
		End Property
		'---
		Public Overrides Property ListDonorAs() As String
			Get
				' With no stored value the name is derived: "Anonymous" when flagged, otherwise
				' the billing customer's label name. If neither applies, the empty base value is
				' returned.
				If String.IsNullOrEmpty(MyBase.ListDonorAs) Then
					If Me.AnonymousFlag Then
						Return "Anonymous"
					ElseIf Not (Me.OrderMasterAsync Is Nothing OrElse Me.OrderMasterAsync.BillCustomerInfo Is Nothing) Then
						Return Me.OrderMasterAsync.BillCustomerInfo.LabelName
					End If
				End If
				Return MyBase.ListDonorAs
			End Get
			Set(ByVal Value As String)
				MyBase.ListDonorAs = Value
			End Set
		End Property
		'---
		Public Overrides Property ExistingPledgePaymentFlag() As Boolean
			Get
				Return MyBase.ExistingPledgePaymentFlag
			End Get
			Set(ByVal Value As Boolean)
				MyBase.ExistingPledgePaymentFlag() = Value
				' Paying an existing pledge clears the product. Through the ProductId setter this
				' empties Description and resets the pledge and recurring-gift fields.
				If Value Then Me.ProductId = 0
				Me.EnableDisableGift()
			End Set
		End Property
		'---
		Public Overrides Property ProductId() As Long
			Get
				Return MyBase.ProductId
			End Get
			Set(ByVal Value As Long)
				MyBase.ProductId = Value
				' Zero clears the description, and a positive id with product info copies the
				' product's short name. A negative id, or no product info, leaves Description as
				' it was.
				If Value = 0 Then
					Me.Description = String.Empty
				ElseIf Me.ProductId > 0 AndAlso Not Me.ProductInfo Is Nothing Then
					Me.Description = Me.ProductInfo.ShortName
				End If
				' Pledge fields are reset first. Recurring-gift values are then cleared with
				' False, and the required and read-only flags are recomputed for the new product.
				Me.EnableDisablePledgeSpecific()
				Me.SetRecurringGiftDefaults(False)
				Me.MarkRecurringGiftRelatedFiledsRequired()
			End Set
		End Property
		'---
		Public Overrides Property ProcessedToProductionFlag() As Boolean
			Get
				Return MyBase.ProcessedToProductionFlag
			End Get

			Set(ByVal Value As Boolean)
				MyBase.ProcessedToProductionFlag() = Value
				' Only True stamps the server time; clearing the flag keeps the earlier date.
				If Value Then Me.ProcessedToProductionDate = App.ServerDateTime
			End Set
		End Property
		'--------------------------------
		Public Overrides ReadOnly Property ProcessingStatusList() As CALNENIX.API.Core.CodeList
			Get
				If Me._ProcessingCode Is Nothing Then
					' A FAILED detail gets a code whose list holds only FAILED and PENDING. Any
					' other status uses the FND PROCESSING_STATUS list.
					If Me.ProcessingStatusCodeString = "FAILED" Then
						Me._ProcessingCode = New AppCode(Nothing, Nothing, "XXX", "XXXXX")
						DirectCast(Me._ProcessingCode, Code).List.Add("FAILED", "Failed")
						DirectCast(Me._ProcessingCode, Code).List.Add("PENDING", "Pending")
					Else
						Me._ProcessingCode = New AppCode(Nothing, Nothing, "FND", "PROCESSING_STATUS")
					End If
				End If
				Return DirectCast(Me._ProcessingCode, Code).List
			End Get
		End Property
		'--
		Public Overrides Property RecurringGiftFlag() As Boolean
			Get
				Return MyBase.RecurringGiftFlag
			End Get
			Set(value As Boolean)
				MyBase.RecurringGiftFlag = value
				' True fills in defaults and False clears the related fields. Required and
				' read-only flags are then recomputed.
				Me.SetRecurringGiftDefaults(value)
				Me.MarkRecurringGiftRelatedFiledsRequired()
			End Set
		End Property
		Public Overrides Property GiftFrequencyCode() As ICode
			Get
				Return MyBase.GiftFrequencyCode
			End Get
			Set(value As ICode)
				MyBase.GiftFrequencyCode = value
				' An empty code, such as one cleared by SetRecurringGiftDefaults, leaves
				' NextRecurringGiftDate untouched.
				If (Me.GiftFrequencyCodeString.Length > 0) Then
					Dim oCode As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode(CALNENIX.API.Core.CodeList.FND_TABLES.FND, CALNENIX.API.Core.CodeList.FND_CODES.GIFT_FREQUENCY, Me.GiftFrequencyCodeString)
					Dim dOff As Integer
					Dim rgDate As DateTime
					' The month offset comes from the code's Option1, and a missing code or
					' non-numeric Option1 falls back to 1. For example, Option1 "3" gives the base
					' date plus three months. AddMonths clamps to month end, so the 31st plus one
					' month in a 30-day month gives the 30th.
					If Integer.TryParse(oCode?.Option1, dOff) Then
					Else
						dOff = 1
					End If
					' Without an order master, today's server date is the base.
					If Me.OrderMasterAsync Is Nothing Then
						rgDate = App.ServerDateTime.Date
					Else
						rgDate = Me.OrderMasterAsync.OrderDate
					End If
					Me.NextRecurringGiftDate = rgDate.AddMonths(dOff)
				End If
			End Set
		End Property
#Region "Basic Property Processing "

		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			Dim l As Long
			' Processed details are fully locked, and none of the rules in the Else branch are
			' applied.
			If Me.ProcessedToProductionFlag() Then
				For Each oInfo As PropertyInfo In Schema.ValueProperties
					Me.ReadOnly(oInfo.Name) = True
				Next
			Else
				' Amount is locked when there is no order master, or when the credit card
				' transaction id parses as a positive number. For example, "12345" locks it, while
				' "0" or non-numeric text leaves it editable.
				If (OrderMasterAsync Is Nothing) OrElse ((OrderMasterAsync.CCTransactionId.Length > 0) AndAlso Long.TryParse(OrderMasterAsync.CCTransactionId, l) AndAlso (l > 0)) Then
					Me.ReadOnly("Amount") = True
				End If
				Me.ReadOnly("ListDonorAs") = Me.AnonymousFlag
				Me.EnableDisableMarketCode()
				Me.EnableDisableGift()
				' Pledge fields are locked here for non-pledge products without clearing their
				' values, unlike EnableDisablePledgeSpecific.
				If Me.ProductInfo Is Nothing OrElse Me.ProductInfo.ProductTypeCodeString <> CodeList.PRODUCT_TYPE_CODES.PLEDGE Then
					Me.ReadOnly("TotalPledgeAmount") = True
					Me.ReadOnly("PledgePeriod") = True
					Me.ReadOnly("PledgePaymentFrequencyCode") = True
				End If
				' The status stays editable only while it is FAILED.
				Me.ReadOnly("ProcessingStatusCode") = Me.ProcessingStatusCodeString <> CodeList.ORDER_PROCESSING_STATUS_CODES.FAILED
				Me.MarkPledgeRelatedFiledRequired()
				Me.MarkRecurringGiftRelatedFiledsRequired()
			End If
		End Sub
#End Region

		Public Overrides Sub Validate()
			MyBase.Validate()
			' Raises an issue when Amount is zero or negative.
			CALNENIX.API.Base.AccountingInfo.ReceiptAmountMustBeGreaterThanZeroIssue.Assert(Me.Amount <= 0, Me)
			' A recurring gift whose next date is earlier than the order date is invalid. A
			' MinValue date or a missing order master skips the check.
			InvalidNextGiftDateIssue.Assert(Me.RecurringGiftFlag AndAlso Me.NextRecurringGiftDate > DateTime.MinValue AndAlso Not Me.OrderMasterAsync Is Nothing AndAlso Me.NextRecurringGiftDate < Me.OrderMasterAsync.OrderDate, Me)

		End Sub

#Region "Item Description"
		''' <summary>
		''' Queries FND_&lt;Table&gt; for the context's org and org unit, with the table name also
		''' used as the key column (Table "FUND" matches column FUND). It returns the first column
		''' of a single row, or empty when no row or several rows come back.
		''' </summary>
		Private Function GetDescription(ByVal Table As String, ByVal Value As String) As String
			Dim s As StringBuilder = New StringBuilder
			With s
				.Append("SELECT DESCRIPTION FROM FND_")
				.Append(Table)
				.Append(" (nolock) WHERE ORG_ID = ")
				.Append(QuoteString(Me.BusinessContext.OrgId))
				.Append(" AND ORG_UNIT_ID = ")
				.Append(QuoteString(Me.BusinessContext.OrgUnitId))
				.Append("  AND ")
				.Append(Table)
				.Append(" = ")
				.Append(QuoteString(Value))
			End With
			Dim r As CALNENIX.Interfaces.IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", s.ToString, Nothing))
			Dim ds As DataSet = r.Unpack
			If (Not (ds Is Nothing)) AndAlso (ds.Tables.Count = 1) AndAlso (ds.Tables(0).Rows.Count = 1) Then
				Return ds.Tables("T1").Rows(0).Item(0).ToString
			Else
				Return String.Empty
			End If
		End Function
#End Region

#Region " Key Code Marketing Processing "

		Private Sub SetKeyCode(ByVal value As String)
			MyBase.KeyCode = value
			If Not String.IsNullOrEmpty(value) Then
				' Loads the mail masters for the org, org unit and key code; only the first match
				' is used.
				Dim o As CALNENIX.API.MarketingInfo.IMarketingMailMasters = CType(Me.GetCollection(NamespaceEnum.MarketingInfo, "MarketingMailMasters"), CALNENIX.API.MarketingInfo.IMarketingMailMasters)
				o.Fill(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, value)
				If o.Count = 0 Then
					' An unknown key code is not kept: the base value is cleared, so KeyCode reads
					' back as empty.
					MyBase.KeyCode = String.Empty
				Else
					With o(0)
						Me.MarketCode = .MarketCode
						Me.ListCode = .ListCode
						' Each value is filled only where it is empty, and goes through its setter
						' so the cached description resets.
						If (Me.Campaign.Length = 0) AndAlso (.CampaignString.Length > 0) Then Me.Campaign = .CampaignString
						If (Me.Fund.Length = 0) AndAlso (.FundString.Length > 0) Then Me.Fund = .FundString
						If (Me.Appeal.Length = 0) AndAlso (.AppealString.Length > 0) Then Me.Appeal = .AppealString
					End With
				End If
			End If
			' Also runs for an empty value, which unlocks the market and list codes.
			Me.EnableDisableMarketCode()
		End Sub
		'--
		Private Sub EnableDisableMarketCode()
			' Market and list codes come from the key code, so they stay locked while one is set.
			Me.ReadOnly("MarketCode") = Not String.IsNullOrEmpty(Me.KeyCode)
			Me.ReadOnly("ListCode") = Not String.IsNullOrEmpty(Me.KeyCode)
		End Sub
		'--
		Private Sub EnableDisableGift()
			' Locked while paying an existing pledge, since that setter has cleared the product.
			Me.ReadOnly("ProductId") = Me.ExistingPledgePaymentFlag
			Me.ReadOnly("Description") = Me.ExistingPledgePaymentFlag
		End Sub
		'--
		Private Sub EnableDisablePledgeSpecific()
			' With no product or a non-pledge product, pledge values are cleared and locked.
			' Pledge products unlock them and fill an empty period and frequency from the runtime
			' defaults.
			If Me.ProductInfo Is Nothing OrElse Me.ProductInfo.ProductTypeCodeString <> CodeList.PRODUCT_TYPE_CODES.PLEDGE Then
				If Me.TotalPledgeAmount <> 0 Then Me.TotalPledgeAmount = 0
				If Me.PledgePeriod <> 0 Then Me.PledgePeriod = 0
				If Me.PledgePaymentFrequencyCodeString.Length > 0 Then Me.PledgePaymentFrequencyCode = New Code()
				Me.ReadOnly("TotalPledgeAmount") = True
				Me.ReadOnly("PledgePeriod") = True
				Me.ReadOnly("PledgePaymentFrequencyCode") = True
			Else
				Me.ReadOnly("TotalPledgeAmount") = False
				Me.ReadOnly("PledgePeriod") = False
				Me.ReadOnly("PledgePaymentFrequencyCode") = False
				If Me.PledgePeriod = 0 Then Me.PledgePeriod = App.ApplicationRuntimeParameters.DefaultPledgePeriod
				If Me.PledgePaymentFrequencyCodeString.Length = 0 Then Me.PledgePaymentFrequencyCode = Me.PledgePaymentFrequencyCode.List.Item(App.ApplicationRuntimeParameters.DefaultPledgePayFrequency).ToCodeObject
			End If
			Me.MarkPledgeRelatedFiledRequired()
		End Sub

		Private Sub MarkPledgeRelatedFiledRequired()
			' The frequency is required only for a positive product id whose type is pledge.
			Me.Required("PledgePaymentFrequencyCode") = Me.ProductId > 0 AndAlso Not Me.ProductInfo Is Nothing AndAlso Me.ProductInfo.ProductTypeCodeString = CodeList.PRODUCT_TYPE_CODES.PLEDGE
		End Sub

#End Region
#Region " Recurring Gift related "

		Private Sub MarkRecurringGiftRelatedFiledsRequired()
			' These fields are required exactly when the flag is on.
			Me.Required("GiftFrequencyCode") = Me.RecurringGiftFlag
			Me.Required("RecurringGiftStatusCode") = Me.RecurringGiftFlag
			Me.Required("NextRecurringGiftDate") = Me.RecurringGiftFlag
			' Read-only state depends only on whether the product allows recurring gifts, and it
			' overrides what SetRecurringGiftDefaults set just before.
			If Me.ProductInfo Is Nothing OrElse Me.ProductInfo.FundRaisingProduct Is Nothing OrElse Not Me.ProductInfo.FundRaisingProduct.AllowRecurringGiftFlag Then
				Me.ReadOnly("RecurringGiftFlag") = True
				Me.ReadOnly("RecurringGiftStatusCode") = True
				Me.ReadOnly("NextRecurringGiftDate") = True
				Me.ReadOnly("GiftFrequencyCode") = True
			Else
				Me.ReadOnly("RecurringGiftFlag") = False
				Me.ReadOnly("RecurringGiftStatusCode") = False
				Me.ReadOnly("NextRecurringGiftDate") = False
				Me.ReadOnly("GiftFrequencyCode") = False
			End If
		End Sub

		Private Sub SetRecurringGiftDefaults(ByVal NewRecurringGiftFlag As Boolean)
			'-- if new value is True, then set defaults for recurring gift code/status/date fields
			If NewRecurringGiftFlag Then
				' Fields are unlocked before the defaults are written. An empty status becomes
				' ACTIVE, and an empty frequency becomes MONTHLY, whose setter then computes the
				' next gift date.
				Me.ReadOnly("RecurringGiftStatusCode") = False
				Me.ReadOnly("NextRecurringGiftDate") = False
				Me.ReadOnly("GiftFrequencyCode") = False
				If Me.RecurringGiftStatusCodeString.Length = 0 Then Me.RecurringGiftStatusCode = Me.RecurringGiftStatusCode.List(CodeList.FND_ORD_STATUS_CODE.ACTIVE).ToCodeObject
				If Me.GiftFrequencyCodeString.Length = 0 Then Me.GiftFrequencyCode = Me.GiftFrequencyCode.List(CodeList.FND_GIFT_FREQUENCY_CODES.MONTHLY).ToCodeObject
			Else
				' Reached from ProductId while the flag is on. The flag is turned off through its
				' own setter, which calls this method again with False but finds the flag already
				' off. The flag's lock is lifted for that write and restored afterwards.
				If Me.RecurringGiftFlag Then
					Dim r As Boolean = Me.ReadOnly("RecurringGiftFlag")
					Me.ReadOnly("RecurringGiftFlag") = False
					Me.RecurringGiftFlag() = False
					Me.ReadOnly("RecurringGiftFlag") = r
				End If

				' Each field is unlocked before it is cleared, and all three are locked again at
				' the end.
				If Me.GiftFrequencyCodeString.Length > 0 Then
					Me.ReadOnly("GiftFrequencyCode") = False
					Me.GiftFrequencyCode = New Code()
				End If
				If Me.RecurringGiftStatusCodeString.Length > 0 Then
					Me.ReadOnly("RecurringGiftStatusCode") = False
					Me.RecurringGiftStatusCode = New Code()
				End If
				If Me.NextRecurringGiftDate > DateTime.MinValue Then
					Me.ReadOnly("NextRecurringGiftDate") = False
					Me.NextRecurringGiftDate = DateTime.MinValue
				End If
				Me.ReadOnly("RecurringGiftStatusCode") = True
				Me.ReadOnly("NextRecurringGiftDate") = True
				Me.ReadOnly("GiftFrequencyCode") = True
			End If
		End Sub
#End Region

	End Class

#End Region

End Namespace
