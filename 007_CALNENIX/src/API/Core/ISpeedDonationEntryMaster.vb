' Declares the header of a speed donation entry batch: organization, batch id, solicitor, and
' default gift, receipt, list, key, market, campaign, fund and appeal values. Batch totals and a
' receipt count are read-only. Details holds the detail lines, and AddNextDonor returns a new
' ISpeedDonationEntryDetail.
Namespace API.Core
<System.ComponentModel.Bindable(True), _
   System.ComponentModel.ListBindable(True)> _
Public Interface ISpeedDonationEntryMaster

#Region " Properties "

    Property OrgId() As String

    Property OrgUnitId() As String

    Property BatchId() As String

    Property SolicitorName() As String

    Property SolicitorMastCust() As String

    Property SolicitorSubCust() As Integer

    Property ExistingPledgePaymentFlag() As Boolean

    Property DefaultGiftType() As String

    Property DefaultGiftCode() As String

    Property DefaultGiftName() As String

    ''' <summary>
    ''' A String here, while ProductId on a detail line is a Long.
    ''' </summary>
    Property DefaultProductID() As String

    Property DefaultGiftAmount() As Decimal

    Property DefaultReceiptType() As String

    Property ListCode() As String

    Property KeyCode() As String

    Property MarketCode() As String

    Property Campaign() As String

    Property Fund() As String

    Property Appeal() As String

    ReadOnly Property IsCampaignReadOnly() As Boolean

    ReadOnly Property IsFundReadOnly() As Boolean

    ReadOnly Property IsAppealReadOnly() As Boolean

    ReadOnly Property BatchTotal() As Decimal

    ReadOnly Property ApprovedTotal() As Decimal

    ReadOnly Property RejectedTotal() As Decimal

    ReadOnly Property ReceiptsCount() As Integer

    Property IsPresettledCreditCards() As Boolean

    Property IsSuccessfullyProcessed() As Boolean

    ReadOnly Property ReceiptTypeList() As ICodeList

    ReadOnly Property PaymentFrequencyList() As ICodeList

    ReadOnly Property Details() As ISpeedDonationEntryDetails

    Property Container() As ISpeedDonationEntryMasters

#End Region

#Region " Public Methods "

    Function ProcessUnprocessedCreditCards() As Boolean

    Function AddNextDonor() As ISpeedDonationEntryDetail

    Function ClearSpeedEntryInfo() As Boolean

    ''' <summary>
    ''' A read-only property, although it sits in the methods region.
    ''' </summary>
    ReadOnly Property UnprocessedRecordsExists() As Boolean
    ''' <summary>
    ''' Public, so callers outside the master can raise a change for a named property.
    ''' </summary>
    Sub NotifyPropertyChanged(ByVal propertyName As String)


#End Region

End Interface
End Namespace
