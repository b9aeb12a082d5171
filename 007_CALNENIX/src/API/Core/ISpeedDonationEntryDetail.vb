' Declares one bindable donor line of a speed donation entry. It holds donor, solicitor, gift,
' list, key and market codes, campaign, fund and appeal, plus credit card, check, pledge and
' recurring-gift details. SpeedEntryMaster returns an ISpeedDonationEntryMaster, whose Details
' property returns the ISpeedDonationEntryDetails type that Container also holds. SplitGift has a
' single form that returns a new detail and an array form that returns a Boolean.
Namespace API.Core
<System.ComponentModel.Bindable(True), _
    System.ComponentModel.ListBindable(True)> _
Public Interface ISpeedDonationEntryDetail

#Region " Properties "

    Property UniqueID() As Integer

    Property DonorId() As String

    Property SolicitorName() As String

    Property SolicitorMastCust() As String

    Property SolicitorSubCust() As Integer

    Property DonorName() As String

    Property GiftType() As String

    Property GiftCode() As String

    Property GiftName() As String

    Property GiftAmount() As Decimal

    Property ReceiptType() As String

    Property ListCode() As String

    Property KeyCode() As String

    Property MarketCode() As String

    Property Campaign() As String

    Property Fund() As String

    Property Appeal() As String

    Property CreditCardNo() As String

    Property CCExpDate() As Date

    Property CCName() As String

    Property CCAddress() As String

    Property CCCity() As String

    Property CCState() As String

    Property CCPostalCode() As String

    Property CCCountryCode() As String

    Property CCSecurityNumber() As String

    ''' <summary>
    ''' Typed as Long, unlike the string card fields around it.
    ''' </summary>
    Property CCTransactionID() As Long

    Property CCStartDate() As Date

    Property CCManualAuthFlag() As Boolean

    Property CCRejectReason() As String

    Property IsCreditCardDeclined() As Boolean

    Property AnonymousFlag() As Boolean

    Property ListDonorAs() As String

    Property CheckNumber() As String

    Property CheckDate() As Date

    Property ProcessStatus() As String

    Property IsCheckPayment() As Boolean

    Property ProductId() As Long

    Property ExistingPledgePaymentFlag() As Boolean

    Property TotalPledgeAmount() As Decimal

    Property PledgeFrequencyCode() As String

    Property PledgePeriods() As Integer

    'Recurring Gift Information Related Information 

    Property RecurringGiftFlag() As Boolean

    Property RecurringGiftStatusCode() As String

    ''' <summary>
    ''' Read-only ICodeList exposed beside the writable status code string above it.
    ''' </summary>
    ReadOnly Property RecurringGiftStatusList() As ICodeList

    Property GiftFrequencyCode() As String

    ReadOnly Property GiftFrequencyList() As ICodeList

    Property NextRecurringGiftDate() As Date

#End Region

#Region " Read Only Properties "

    ReadOnly Property DonorTotal() As Decimal

    ReadOnly Property SpeedEntryMaster() As ISpeedDonationEntryMaster

    ''' <summary>
    ''' Settable, although it sits in the read-only region.
    ''' </summary>
    Property Container() As ISpeedDonationEntryDetails

#End Region

    ''' <summary>
    ''' Single form takes one gift type and a Decimal amount and returns an
    ''' ISpeedDonationEntryDetail.
    ''' </summary>
    Function SplitGift(ByVal SplitGiftType As String, ByVal SplitGiftAmount As Decimal) As ISpeedDonationEntryDetail

    ''' <summary>
    ''' Array form takes gift types and amounts as two arrays, with the amounts as strings rather
    ''' than Decimal.
    ''' </summary>
    Function SplitGift(ByVal SplitGiftType() As String, ByVal SplitGiftAmount() As String) As Boolean

    Function IsDataEnteredValid() As Boolean

#Region " New 4.3 "

    ReadOnly Property IsPledgeProduct() As Boolean

    ''' <summary>
    ''' Returned as one string rather than as a list.
    ''' </summary>
    ReadOnly Property MissingRequiredValues() As String

#End Region

#Region " New 4.4 "

    ReadOnly Property IsRecurringProduct() As Boolean

    ReadOnly Property IsFundReadOnly() As Boolean

    ReadOnly Property IsCampaignReadOnly() As Boolean

    ReadOnly Property IsAppealReadOnly() As Boolean

#End Region
End Interface
End Namespace
