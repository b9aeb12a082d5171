' Represents one gift line of a speed donation entry: donor, solicitor, gift, fund, campaign and
' appeal coding, card or check payment, pledge terms and recurring-gift settings, exposed for data
' binding through INotifyPropertyChanged and the list-changed events of the owning collections.
' Several setters cascade into lookups. DonorId loads the customer and copies its primary address
' into the card billing fields. KeyCode loads the mail master and fills market, list and empty
' coding fields. ProductId loads the product, applies pledge defaults and may lock fund, campaign
' and appeal. Every lookup reads OrgId, OrgUnitId or BatchId from the master given to the
' constructor. IsDataEnteredValid gathers missing fields into MissingRequiredValues, and SplitGift
' clones the line into a new detail in the same container.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports System.ComponentModel

Namespace FundRaisingInfo
  ''' <summary>
  ''' An instance belongs to the master passed at construction. Container is the details collection
  ''' holding it and is assigned separately; most setters raise list-change events only once
  ''' Container is set.
  ''' </summary>
  <Serializable(), Bindable(True), ListBindable(True), ToolboxItem(False)> _
  Public Class SpeedDonationEntryDetail
    Implements ISpeedDonationEntryDetail, INotifyPropertyChanged

#Region "fields"
    Private _UniqueID As Integer
    Private _DonorId As String
    Private _DonorName As String
    Private _SolicitorName As String
    Private _SolicitorMastCust As String
    Private _SolicitorSubCust As Integer
    Private _GiftType As String
    Private _GiftCode As String
    Private _GiftName As String
    Private _GiftAmount As Decimal
    Private _ReceiptType As String
    Private _ListCode As String
    Private _KeyCode As String
    Private _MarketCode As String
    Private _Campaign As String
    Private _Fund As String
    Private _Appeal As String
    ''' <summary>
    ''' Holds the value produced by Encryption.Encrypt, never the entered text. It starts empty so
    ''' the getter returns String.Empty without calling Decrypt.
    ''' </summary>
    Private _CreditCardNo As String = String.Empty
    Private _CCExpDate As Date
    Private _CCName As String
    Private _CCAddress As String
    Private _CCCity As String
    Private _CCState As String
    Private _CCPostalCode As String
    Private _CCCountryCode As String
    Private _CCSecurityNumber As String
    Private _CCTransactionID As Long
    Private _CCStartDate As Date
    Private _CCManualAuthFlag As Boolean
    Private _CheckNumber As String
    Private _IsCreditCardDeclined As Boolean
    Private _CheckDate As Date
    Private _CCRejectReason As String
    Private _ProcessStatus As String
    Private _IsCheckPayment As Boolean
    Private _DonorTotal As Decimal
    Private _AnonymousFlag As Boolean
    Private _ListDonorAs As String
    Private _ProductId As Long
    ''' <summary>
    ''' Supplies OrgId, OrgUnitId and BatchId to every donor, product, receipt type, mail master and
    ''' batch lookup, so it must be non-null before those setters run.
    ''' </summary>
    Private _SpeedEntryMaster As ISpeedDonationEntryMaster
    Private _Container As ISpeedDonationEntryDetails
    Private _BatchInfo As CALNENIX.API.AccountingInfo.IARBatch
    ''' <summary>
    ''' Cached product for ProductId. It is cleared when ProductId changes and reloaded lazily by
    ''' the ProductInfo property.
    ''' </summary>
    Private _ProductInfo As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' Cached customer for DonorId. It is cleared by the DonorId setter and reloaded lazily by the
    ''' DonorInfo property.
    ''' </summary>
    Private _DonorInfo As CALNENIX.API.CustomerInfo.ICustomer
    Private _CreditCardInterface As ICCProcessingInterface
    Private _ExistingPledgePaymentFlag As Boolean
    Private _PledgeFrequencyCode As String
    Private _PledgePeriods As Integer
    Private _TotalPledgeAmount As Decimal
    ''' <summary>
    ''' Written only by IsDataEnteredValid. It is empty after a passing check and holds the
    ''' user-facing message after a failing one.
    ''' </summary>
    Private _MissingRequiredValues As String
    Private _RecurringGiftFlag As Boolean
    Private _RecurringGiftStatusCode As String = String.Empty
    ''' <summary>
    ''' Filled on first read of RecurringGiftStatusList and then reused for the life of this
    ''' instance; _GiftFrequencyList works the same way.
    ''' </summary>
    Private _RecurringGiftStatusList As ICodeList
    Private _GiftFrequencyCode As String = String.Empty
    Private _GiftFrequencyList As ICodeList
    ''' <summary>
    ''' Date.MinValue means no next date has been chosen. ValidateRecurringGiftProperties replaces
    ''' that value, and IsDataEnteredValid skips its date check for it.
    ''' </summary>
    Private _NextRecurringGiftDate As DateTime
    ''' <summary>
    ''' Cached batch collection used by BatchDate. It is refetched when it is empty or when its
    ''' first batch no longer matches the master's BatchId.
    ''' </summary>
    Private _Batches As CALNENIX.API.AccountingInfo.IARBatches = Nothing
    ''' <summary>
    ''' These three flags change only inside the ProductId setter, from the product's exclusive
    ''' flags. While a flag is True, the matching setter discards assignments.
    ''' </summary>
    Private _IsFundReadOnly As Boolean
    Private _IsAppealReadOnly As Boolean
    Private _IsCampaignReadOnly As Boolean

#End Region

    ''' <summary>
    ''' constructor
    ''' </summary>
    ''' <param name="oSpeedEntryMaster">Speeed Entry Master object</param>
    Public Sub New(ByVal oSpeedEntryMaster As ISpeedDonationEntryMaster)
      ' Container stays Nothing here until the owning collection assigns it, so setters called
      ' during construction raise no list events.
      _SpeedEntryMaster = oSpeedEntryMaster
    End Sub

    ''' <summary>
    ''' There is no setter. The ProductId setter changes this flag and raises PropertyChanged so
    ''' bound editors can enable or disable the fund field.
    ''' </summary>
    Public ReadOnly Property IsFundReadOnly As Boolean Implements ISpeedDonationEntryDetail.IsFundReadOnly
      Get
        Return _IsFundReadOnly
      End Get
    End Property

    Public ReadOnly Property IsAppealReadOnly As Boolean Implements ISpeedDonationEntryDetail.IsAppealReadOnly
      Get
        Return _IsAppealReadOnly
      End Get
    End Property

    Public ReadOnly Property IsCampaignReadOnly As Boolean Implements ISpeedDonationEntryDetail.IsCampaignReadOnly
      Get
        Return _IsCampaignReadOnly
      End Get
    End Property
#Region "properties"
    Public Property UniqueID As Integer Implements ISpeedDonationEntryDetail.UniqueID
      Get
        Return _UniqueID
      End Get
      Set(value As Integer)
        _UniqueID = value
      End Set
    End Property
    Public Property SolicitorName As String Implements ISpeedDonationEntryDetail.SolicitorName
      Get
        Return _SolicitorName
      End Get
      Set(value As String)
        _SolicitorName = value
      End Set
    End Property
    Public Property SolicitorMastCust As String Implements ISpeedDonationEntryDetail.SolicitorMastCust
      Get
        Return _SolicitorMastCust
      End Get
      Set(value As String)
        _SolicitorMastCust = value
      End Set
    End Property
    Public Property SolicitorSubCust As Integer Implements ISpeedDonationEntryDetail.SolicitorSubCust
      Get
        Return _SolicitorSubCust
      End Get
      Set(value As Integer)
        _SolicitorSubCust = value
      End Set
    End Property
    Public Property Appeal() As String Implements ISpeedDonationEntryDetail.Appeal
      Get
        Return _Appeal
      End Get
      Set(ByVal Value As String)
        ' The assignment is dropped silently while the appeal is locked. This also applies to
        ' values pushed by OnKeyCodeChange and SplitGift. ProductId assigns the product's appeal
        ' before it sets the lock, so that value is the one that stays.
        If Not IsAppealReadOnly Then
          _Appeal = Value
        End If
      End Set
    End Property
    Public Property Campaign() As String Implements ISpeedDonationEntryDetail.Campaign
      Get
        Return _Campaign
      End Get
      Set(ByVal Value As String)
        ' Gated in the same way as Appeal, by IsCampaignReadOnly.
        If Not IsCampaignReadOnly Then
          _Campaign = Value
        End If
      End Set
    End Property
    Public Property CCAddress() As String Implements ISpeedDonationEntryDetail.CCAddress
      Get
        Return _CCAddress
      End Get
      Set(ByVal Value As String)
        _CCAddress = Value
      End Set
    End Property
    Public Property CCCity() As String Implements ISpeedDonationEntryDetail.CCCity
      Get
        Return _CCCity
      End Get
      Set(ByVal Value As String)
        _CCCity = Value
      End Set
    End Property
    Public Property CCCountryCode() As String Implements ISpeedDonationEntryDetail.CCCountryCode
      Get
        Return _CCCountryCode
      End Get
      Set(ByVal Value As String)
        _CCCountryCode = Value
      End Set
    End Property
    Public Property CCExpDate() As Date Implements ISpeedDonationEntryDetail.CCExpDate
      Get
        Return _CCExpDate
      End Get
      Set(ByVal Value As Date)
        _CCExpDate = Value
      End Set
    End Property
    Public Property CCManualAuthFlag() As Boolean Implements ISpeedDonationEntryDetail.CCManualAuthFlag
      Get
        Return _CCManualAuthFlag
      End Get
      Set(ByVal Value As Boolean)
        _CCManualAuthFlag = Value
      End Set
    End Property
    Public Property CCName() As String Implements ISpeedDonationEntryDetail.CCName
      Get
        Return _CCName
      End Get
      Set(ByVal Value As String)
        _CCName = Value
      End Set
    End Property
    Public Property CCPostalCode() As String Implements ISpeedDonationEntryDetail.CCPostalCode
      Get
        Return _CCPostalCode
      End Get
      Set(ByVal Value As String)
        _CCPostalCode = Value
      End Set
    End Property
    Public Property CCSecurityNumber() As String Implements ISpeedDonationEntryDetail.CCSecurityNumber
      Get
        Return _CCSecurityNumber
      End Get
      Set(ByVal Value As String)
        _CCSecurityNumber = Value
      End Set
    End Property
    Public Property CCStartDate() As Date Implements ISpeedDonationEntryDetail.CCStartDate
      Get
        Return _CCStartDate
      End Get
      Set(ByVal Value As Date)
        _CCStartDate = Value
      End Set
    End Property
    Public Property CCState() As String Implements ISpeedDonationEntryDetail.CCState
      Get
        Return _CCState
      End Get
      Set(ByVal Value As String)
        _CCState = Value
      End Set
    End Property
    Public Property CheckDate() As Date Implements ISpeedDonationEntryDetail.CheckDate
      Get
        Return _CheckDate
      End Get
      Set(ByVal Value As Date)
        _CheckDate = Value
      End Set
    End Property
    Public Property CheckNumber() As String Implements ISpeedDonationEntryDetail.CheckNumber
      Get
        Return _CheckNumber
      End Get
      Set(ByVal Value As String)
        _CheckNumber = Value
      End Set
    End Property
    Public Property Container As ISpeedDonationEntryDetails Implements ISpeedDonationEntryDetail.Container
      Get
        Return _Container
      End Get
      Set(value As ISpeedDonationEntryDetails)
        _Container = value
      End Set
    End Property
    Public Property CreditCardNo() As String Implements ISpeedDonationEntryDetail.CreditCardNo
      Get
        ' A null or empty backing value returns String.Empty without decryption. Any other value
        ' is passed through Encryption.Decrypt on every read.
        If String.IsNullOrEmpty(_CreditCardNo) Then Return String.Empty

        Return Encryption.Decrypt(_CreditCardNo)
      End Get
      Set(ByVal Value As String)
        ' Null and empty input are both stored as String.Empty, so the getter never decrypts an
        ' empty string. Any other value is stored only in encrypted form.
        If String.IsNullOrEmpty(Value) Then
          _CreditCardNo = String.Empty
        Else
          _CreditCardNo = Encryption.Encrypt(Value)
        End If
      End Set
    End Property
    Public Property DonorId() As String Implements ISpeedDonationEntryDetail.DonorId
      Get
        Return _DonorId
      End Get
      Set(ByVal Value As String)
        ' Value must not be Nothing, because GetDonorInfo and DonorInfo read DonorId.Length;
        ' SplitGift converts Nothing to String.Empty for this reason. The cache is cleared first
        ' so that the DonorInfo property, used by SetDonorAddressInformation, loads the customer
        ' for the new id. Card name and address fields already typed are then overwritten whenever
        ' a single match is found.
        _DonorId = Value
        _DonorInfo = Nothing
        GetDonorInfo()
        SetDonorAddressInformation()
        If Not Me.Container Is Nothing Then
          ' A Reset change with index 0 tells bound views to re-read the whole details list rather
          ' than one row.
          CType(Me.Container, SpeedDonationEntryDetails).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
        End If
      End Set
    End Property
    Public Property DonorName() As String Implements ISpeedDonationEntryDetail.DonorName
      Get
        Return _DonorName
      End Get
      Set(ByVal Value As String)
        _DonorName = Value
        ' While the gift is not anonymous, the displayed name follows DonorName. An anonymous line
        ' keeps "Anonymous".
        If AnonymousFlag = False Then ListDonorAs = DonorName
        If Not Me.Container Is Nothing Then
          CType(Me.Container, SpeedDonationEntryDetails).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
        End If
      End Set
    End Property
    Public ReadOnly Property DonorTotal() As Decimal Implements ISpeedDonationEntryDetail.DonorTotal
      Get
        Return _DonorTotal
      End Get
    End Property
    Public Property Fund() As String Implements ISpeedDonationEntryDetail.Fund
      Get
        Return _Fund
      End Get
      Set(ByVal Value As String)
        ' Gated in the same way as Appeal, by IsFundReadOnly.
        If Not IsFundReadOnly Then
          _Fund = Value
        End If
      End Set
    End Property
    Public Property GiftAmount() As Decimal Implements ISpeedDonationEntryDetail.GiftAmount
      Get
        Return _GiftAmount
      End Get
      Set(ByVal Value As Decimal)
        _GiftAmount = Value
      End Set
    End Property
    Public Property GiftType() As String Implements ISpeedDonationEntryDetail.GiftType
      Get
        Return _GiftType
      End Get
      Set(ByVal Value As String)
        _GiftType = Value
      End Set
    End Property
    Public Property GiftCode() As String Implements ISpeedDonationEntryDetail.GiftCode
      Get
        Return _GiftCode
      End Get
      Set(ByVal Value As String)
        _GiftCode = Value
      End Set
    End Property
    Public Property GiftName() As String Implements ISpeedDonationEntryDetail.GiftName
      Get
        Return _GiftName
      End Get
      Set(ByVal Value As String)
        _GiftName = Value
      End Set
    End Property
    Public Property CCRejectReason() As String Implements ISpeedDonationEntryDetail.CCRejectReason
      Get
        Return _CCRejectReason
      End Get
      Set(ByVal Value As String)
        _CCRejectReason = Value
      End Set
    End Property
    Public Property CCTransactionID() As Long Implements ISpeedDonationEntryDetail.CCTransactionID
      Get
        Return _CCTransactionID
      End Get
      Set(ByVal Value As Long)
        _CCTransactionID = Value
      End Set
    End Property
    Public Property IsCheckPayment() As Boolean Implements ISpeedDonationEntryDetail.IsCheckPayment
      Get
        Return _IsCheckPayment
      End Get
      Set(ByVal Value As Boolean)
        _IsCheckPayment = Value
      End Set
    End Property
    Public Property KeyCode() As String Implements ISpeedDonationEntryDetail.KeyCode
      Get
        Return _KeyCode
      End Get
      Set(ByVal Value As String)
        ' OnKeyCodeChange may blank the backing field when the key code has no mail master. A read
        ' right after this assignment can therefore return "" rather than the value set.
        _KeyCode = Value
        OnKeyCodeChange()
        If Not Me.Container Is Nothing Then
          CType(Me.Container, SpeedDonationEntryDetails).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
        End If
      End Set
    End Property
    Public Property MarketCode() As String Implements ISpeedDonationEntryDetail.MarketCode
      Get
        Return _MarketCode
      End Get
      Set(ByVal Value As String)
        _MarketCode = Value
      End Set
    End Property
    Public Property ListCode() As String Implements ISpeedDonationEntryDetail.ListCode
      Get
        Return _ListCode
      End Get
      Set(ByVal Value As String)
        _ListCode = Value
      End Set
    End Property
    Public Property ProductId() As Long Implements ISpeedDonationEntryDetail.ProductId
      Get
        Return _ProductId
      End Get
      Set(ByVal Value As Long)
        ' The product cache is dropped and the three locks are released only when the id actually
        ' changes. Re-setting the same id keeps the current locks, so the product's coding
        ' assignments below are then ignored for locked fields.
        If Value <> _ProductId Then
          _ProductInfo = Nothing
          _IsFundReadOnly = False
          NotifyPropertyChanged("IsFundReadOnly")
          _IsCampaignReadOnly = False
          NotifyPropertyChanged("IsCampaignReadOnly")
          _IsAppealReadOnly = False
          NotifyPropertyChanged("IsAppealReadOnly")
        End If

        _ProductId = Value

        ' ProductInfo loads here on demand. For a PLEDGE product the runtime defaults are applied.
        ' The PledgePeriods setter recomputes GiftAmount when TotalPledgeAmount is already
        ' positive. For example, a total of 1200 with a default of 12 periods gives a GiftAmount
        ' of 100.
        If Me.ProductId > 0 AndAlso Me.IsPledgeProduct Then
          Me.PledgeFrequencyCode = [Global].App.ApplicationRuntimeParameters.DefaultPledgePayFrequency
          Me.PledgePeriods = [Global].App.ApplicationRuntimeParameters.DefaultPledgePeriod
          If Not Me.Container Is Nothing Then
            ' Raised on the master's collection rather than the details collection, so the
            ' master-level list refreshes.
            CType(Me.SpeedEntryMaster.Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
          End If
        End If

        ' Setting 0 leaves ProductInfo Nothing, so the fields stay unlocked but keep their earlier
        ' fund, campaign and appeal values. For a positive id, the product's coding is copied
        ' before the locks are applied. For example, with FundExclusiveFlag True, Fund takes the
        ' product's fund and then refuses edits until ProductId changes.
        If Not Me.ProductInfo Is Nothing Then
          If Value > 0 Then
            Me.Fund = Me.ProductInfo.FundString
            Me.Campaign = Me.ProductInfo.CampaignString
            Me.Appeal = Me.ProductInfo.AppealString

            _IsFundReadOnly = Me.ProductInfo.FundExclusiveFlag
            NotifyPropertyChanged("IsFundReadOnly")
            _IsCampaignReadOnly = Me.ProductInfo.CampaignExclusiveFlag
            NotifyPropertyChanged("IsCampaignReadOnly")
            _IsAppealReadOnly = Me.ProductInfo.AppealExclusiveFlag
            NotifyPropertyChanged("IsAppealReadOnly")
          End If
        End If
      End Set
    End Property
    Public Property IsCreditCardDeclined() As Boolean Implements ISpeedDonationEntryDetail.IsCreditCardDeclined
      Get
        Return _IsCreditCardDeclined
      End Get
      Set(ByVal Value As Boolean)
        _IsCreditCardDeclined = Value
      End Set
    End Property
    Public Property ProcessStatus() As String Implements ISpeedDonationEntryDetail.ProcessStatus
      Get
        Return _ProcessStatus
      End Get
      Set(ByVal Value As String)
        _ProcessStatus = Value

        ' Once the status becomes "APPROVED", the decrypted number is replaced by the result of
        ' Functions.GetMaskedCreditCardNo, which is stored back through the encrypting setter. An
        ' approved line is also exempt from IsDataEnteredValid.
        If Not String.IsNullOrEmpty(Value) Then
          If Value = "APPROVED" Then
            If Not String.IsNullOrEmpty(CreditCardNo) Then CreditCardNo = Functions.GetMaskedCreditCardNo(CreditCardNo)
          End If
        End If
      End Set
    End Property
    Public Property AnonymousFlag() As Boolean Implements ISpeedDonationEntryDetail.AnonymousFlag
      Get
        Return _AnonymousFlag
      End Get
      Set(ByVal Value As Boolean)
        ' ListDonorAs is derived here from the flag: "Anonymous" when set, otherwise the current
        ' DonorName. Any custom listing name is lost on every assignment.
        _AnonymousFlag = Value
        ListDonorAs = ""
        If Value = True Then
          ListDonorAs = "Anonymous"
        Else
          ListDonorAs = DonorName
        End If
        If Not Me.Container Is Nothing Then
          CType(Me.SpeedEntryMaster.Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
        End If
      End Set
    End Property
    Public Property ListDonorAs() As String Implements ISpeedDonationEntryDetail.ListDonorAs
      Get
        Return _ListDonorAs
      End Get
      Set(ByVal Value As String)
        _ListDonorAs = Value
      End Set
    End Property
    Public Property ReceiptType() As String Implements ISpeedDonationEntryDetail.ReceiptType
      Get
        Return _ReceiptType
      End Get
      Set(ByVal Value As String)
        _ReceiptType = Value
      End Set
    End Property
    Public ReadOnly Property SpeedEntryMaster() As ISpeedDonationEntryMaster Implements ISpeedDonationEntryDetail.SpeedEntryMaster
      Get
        Return _SpeedEntryMaster
      End Get
    End Property
    Public Property ExistingPledgePaymentFlag() As Boolean Implements ISpeedDonationEntryDetail.ExistingPledgePaymentFlag
      Get
        Return _ExistingPledgePaymentFlag
      End Get
      Set(ByVal Value As Boolean)
        _ExistingPledgePaymentFlag = Value
        ' Paying against an existing pledge clears pledge terms, product and gift identity.
        ' Setting ProductId to 0 also unlocks fund, campaign and appeal. IsDataEnteredValid stops
        ' requiring Gift Type for such lines, but GiftAmount is kept.
        If _ExistingPledgePaymentFlag Then
          PledgeFrequencyCode = String.Empty
          ' Neither zero assignment recomputes GiftAmount, because both pledge setters divide only
          ' when periods and total are both above zero.
          PledgePeriods = 0
          TotalPledgeAmount = 0
          ProductId = 0
          GiftName = String.Empty
          GiftCode = String.Empty
          GiftType = String.Empty
          If Not Me.Container Is Nothing Then
            CType(Me.SpeedEntryMaster.Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
          End If
        End If
      End Set
    End Property
    Public Property PledgeFrequencyCode() As String Implements ISpeedDonationEntryDetail.PledgeFrequencyCode
      Get
        Return _PledgeFrequencyCode
      End Get
      Set(ByVal Value As String)
        _PledgeFrequencyCode = Value
      End Set
    End Property
    Public Property PledgePeriods() As Integer Implements ISpeedDonationEntryDetail.PledgePeriods
      Get
        Return _PledgePeriods
      End Get
      Set(ByVal Value As Integer)
        _PledgePeriods = Value
        ' The gift amount is the per-period share, using Decimal division with no rounding here.
        ' For example, a total of 1000 over 4 periods gives 250. Zero or negative periods skip the
        ' division, so there is no divide-by-zero.
        If _PledgePeriods > 0 And TotalPledgeAmount > 0 Then
          GiftAmount = TotalPledgeAmount / _PledgePeriods
        End If

        If Not Me.Container Is Nothing Then
          CType(Me.SpeedEntryMaster.Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
        End If
      End Set
    End Property
    Public Property TotalPledgeAmount() As Decimal Implements ISpeedDonationEntryDetail.TotalPledgeAmount
      Get
        Return _TotalPledgeAmount
      End Get
      Set(ByVal Value As Decimal)
        _TotalPledgeAmount = Value
        ' Same division as PledgePeriods, run from the other side. For example, a total of 1000
        ' with 3 periods gives 333.333…. A total of zero or less changes nothing else and raises
        ' no list event.
        If _TotalPledgeAmount > 0 Then
          If _PledgePeriods > 0 Then GiftAmount = _TotalPledgeAmount / _PledgePeriods
          If Not Me.Container Is Nothing Then
            CType(Me.SpeedEntryMaster.Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
          End If
        End If
      End Set
    End Property
#End Region
#Region "methods"
    ''' <summary>
    ''' Builds a new detail under the same master with the given type and amount, status PENDING,
    ''' and this line's donor, solicitor, coding and payment data. This line's own GiftAmount is not
    ''' reduced. Order matters. DonorId runs first, and its address lookup is then overwritten by
    ''' the CC fields copied later. KeyCode may fill coding, which the explicit Campaign, Fund and
    ''' Appeal copies then replace. ProductId and pledge terms are not copied, so the copy's coding
    ''' is never locked.
    ''' </summary>
    Public Function SplitGift(ByVal SplitGiftType As String, ByVal SplitGiftAmount As Decimal) As ISpeedDonationEntryDetail Implements ISpeedDonationEntryDetail.SplitGift
      Dim o As New SpeedDonationEntryDetail(Me.SpeedEntryMaster)
      With o
        ' Passing String.Empty instead of Nothing keeps the copy's DonorId setter from reading
        ' Length on a null string.
        If DonorId Is Nothing Then
          .DonorId = String.Empty
        Else
          .DonorId = DonorId
        End If
        .SolicitorMastCust = SolicitorMastCust
        .SolicitorSubCust = SolicitorSubCust
        .SolicitorName = SolicitorName
        .GiftAmount = SplitGiftAmount
        .GiftType = SplitGiftType
        .CreditCardNo = CreditCardNo
        .DonorName = DonorName
        .ReceiptType = ReceiptType
        .KeyCode = KeyCode
        .ListCode = ListCode
        .MarketCode = MarketCode
        .Campaign = Campaign
        .Fund = Fund
        .Appeal = Appeal
        .CreditCardNo = CreditCardNo
        .CCExpDate = CCExpDate
        .CCName = CCName
        .CCAddress = CCAddress
        .CCCity = CCCity
        .CCState = CCState
        .CCPostalCode = CCPostalCode
        .CCCountryCode = CCCountryCode
        .CCSecurityNumber = CCSecurityNumber
        .CCStartDate = CCStartDate
        .CCManualAuthFlag = CCManualAuthFlag
        .CheckNumber = CheckNumber
        .CheckDate = CheckDate
        ' AnonymousFlag rewrites ListDonorAs, so the source's ListDonorAs is copied after it to
        ' keep the original display name.
        .AnonymousFlag = AnonymousFlag
        .ListDonorAs = ListDonorAs
        .ProcessStatus = "PENDING"
        ' Setting the flag first applies ACTIVE and MONTHLY defaults and computes a date. The
        ' source's status and frequency then overwrite them, and the source's next date is copied
        ' last so it wins.
        If Me.RecurringGiftFlag = True Then
          .RecurringGiftFlag = Me.RecurringGiftFlag
          .RecurringGiftStatusCode = Me.RecurringGiftStatusCode
          .GiftFrequencyCode = Me.GiftFrequencyCode
          .NextRecurringGiftDate = Me.NextRecurringGiftDate
        End If
      End With

      ' The copy is added only when this line sits in a container. Otherwise the caller receives a
      ' detached detail.
      If Not Me.Container Is Nothing Then
        Me.Container.Add(o)
        CType(Me.SpeedEntryMaster.Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
      End If

      Return o
    End Function
    Public ReadOnly Property MissingRequiredValues() As String Implements ISpeedDonationEntryDetail.MissingRequiredValues
      Get
        Return _MissingRequiredValues
      End Get
    End Property
    ''' <summary>
    ''' True only when a product loads for ProductId and its type code is exactly "PLEDGE". A
    ''' ProductId of 0 or an unknown product gives False.
    ''' </summary>
    ReadOnly Property IsPledgeProduct() As Boolean Implements ISpeedDonationEntryDetail.IsPledgeProduct
      Get
        If ProductInfo Is Nothing Then Return False
        If ProductInfo.ProductTypeCodeString <> "PLEDGE" Then
          Return False
        End If

        Return True
      End Get
    End Property
    ''' <summary>
    ''' True only when the loaded product has a fund-raising part whose AllowRecurringGiftFlag is
    ''' set.
    ''' </summary>
    ReadOnly Property IsRecurringProduct() As Boolean Implements ISpeedDonationEntryDetail.IsRecurringProduct
      Get
        If ProductInfo Is Nothing Then Return False
        If ProductInfo.FundRaisingProduct Is Nothing OrElse Not ProductInfo.FundRaisingProduct.AllowRecurringGiftFlag Then
          Return False
        End If

        Return True
      End Get
    End Property

    ''' <summary>
    ''' Walks SplitGiftAmount by index, so SplitGiftType needs at least as many entries. Each amount
    ''' text is converted with CType, which throws on non-numeric text and leaves earlier splits
    ''' already added. The function returns True whenever it completes.
    ''' </summary>
    Public Function SplitGift(ByVal SplitGiftType() As String, ByVal SplitGiftAmount() As String) As Boolean Implements ISpeedDonationEntryDetail.SplitGift
      Dim i As Integer

      For i = 0 To SplitGiftAmount.Length - 1
        SplitGift(SplitGiftType(i).ToString, CType(SplitGiftAmount(i), Decimal))
      Next
      Return True
    End Function

    ''' <summary>
    ''' Each missing field appends a label ending in a comma. The last comma is removed and the verb
    ''' is chosen by whether a comma remains. For example, "Donor Id,Gift Amount," becomes "Donor
    ''' Id,Gift Amount are required…". A lone "Receipt Type," becomes "Receipt Type is required…".
    ''' </summary>
    Public Function IsDataEnteredValid() As Boolean Implements API.Core.ISpeedDonationEntryDetail.IsDataEnteredValid
      Dim s As New System.Text.StringBuilder
      _MissingRequiredValues = String.Empty
      ' Approved lines pass without any checks, and the message is left empty.
      If Me.ProcessStatus = "APPROVED" Then Return True
      If DonorId Is Nothing OrElse DonorId.Length = 0 Then s.Append("Donor Id,")
      If ReceiptType Is Nothing OrElse ReceiptType.Length = 0 Then s.Append("Receipt Type,")
      If Me.ExistingPledgePaymentFlag = False Then
        If GiftType Is Nothing OrElse GiftType.Length = 0 Then s.Append("Gift Type,")
      End If
      ' Amounts below 1, such as 0.50, count as missing.
      If GiftAmount < 1 Then s.Append("Gift Amount,")
      ' Appends either an empty string or the comma-terminated card labels, so the trailing-comma
      ' format above still holds.
      s.Append(IsCreditCardInfoValid)

      If s.ToString.Length > 0 Then
        _MissingRequiredValues = s.ToString
        ' lop off the trailing comma and add "is required"
        _MissingRequiredValues = _MissingRequiredValues.Substring(0, _MissingRequiredValues.Length - 1)
        If _MissingRequiredValues.IndexOf(","c) < 0 Then
          _MissingRequiredValues += " is"
        Else
          _MissingRequiredValues += " are"

        End If
        _MissingRequiredValues += " required. Please enter / modify the required field(s) before adding a new receipt."
        Return False
      End If

      ' Runs only after all required fields pass. An unset date (MinValue) is skipped; otherwise
      ' the next recurring date must not fall before the batch date.
      If RecurringGiftFlag AndAlso NextRecurringGiftDate > Date.MinValue AndAlso NextRecurringGiftDate < BatchDate Then
        _MissingRequiredValues = "Next Gift Date should be greater than this Gift Date."
        Return False
      End If

      Return True
    End Function
#End Region

#Region "Recurring Gift Properties"

    ''' <summary>
    ''' The Property PropertyChanged.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged synchronously. Any exception from a handler is rethrown unchanged to
    ''' whoever set the property.
    ''' </summary>
    Public Sub NotifyPropertyChanged(ByVal propertyName As String)
      Try

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
      Catch ex As Exception

        Throw
      End Try

    End Sub
    Public Property RecurringGiftFlag() As Boolean Implements ISpeedDonationEntryDetail.RecurringGiftFlag

      Get
        Return _RecurringGiftFlag
      End Get
      Set(ByVal value As Boolean)
        ' The flag is stored before the codes so that ValidateRecurringGiftProperties, reached
        ' through GiftFrequencyCode, sees it. Turning it on therefore also sets a next date one
        ' frequency step after the batch date. Turning it off clears both codes and resets the
        ' date to MinValue.
        _RecurringGiftFlag = value
        If value Then
          RecurringGiftStatusCode = "ACTIVE"
          GiftFrequencyCode = "MONTHLY"

        Else
          RecurringGiftStatusCode = String.Empty
          GiftFrequencyCode = String.Empty

        End If
      End Set
    End Property

    Public Property RecurringGiftStatusCode() As String Implements ISpeedDonationEntryDetail.RecurringGiftStatusCode
      Get
        Return _RecurringGiftStatusCode
      End Get
      Set(ByVal value As String)
        _RecurringGiftStatusCode = value
      End Set
    End Property
    Public ReadOnly Property RecurringGiftStatusList() As ICodeList Implements ISpeedDonationEntryDetail.RecurringGiftStatusList
      Get
        If _RecurringGiftStatusList Is Nothing Then
          ' The code list is built once per instance and then reused.
          _RecurringGiftStatusList = New AppCode(Nothing, Nothing, "FND", "RECURRING_GIFT_STATUS").List
        End If

        Return _RecurringGiftStatusList
      End Get
    End Property

    Public Property GiftFrequencyCode() As String Implements ISpeedDonationEntryDetail.GiftFrequencyCode
      Get
        Return _GiftFrequencyCode
      End Get
      Set(ByVal value As String)
        ' Resetting the date forces ValidateRecurringGiftProperties to recompute it for the new
        ' frequency. A next date entered by hand must therefore be set after the frequency, as
        ' SplitGift does.
        _GiftFrequencyCode = value
        NextRecurringGiftDate = Date.MinValue
        ValidateRecurringGiftProperties()

        ' This guard checks the master rather than Container. The cast then requires the master's
        ' Container to be a SpeedDonationEntryMasters.
        If Not Me.SpeedEntryMaster Is Nothing Then
          CType(Me.SpeedEntryMaster.Container, SpeedDonationEntryMasters).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
        End If
      End Set
    End Property

    Public ReadOnly Property GiftFrequencyList() As ICodeList Implements ISpeedDonationEntryDetail.GiftFrequencyList
      Get
        If _GiftFrequencyList Is Nothing Then
          _GiftFrequencyList = New AppCode(Nothing, Nothing, "FND", "GIFT_FREQUENCY").List
        End If

        Return _GiftFrequencyList
      End Get
    End Property

    Public Property NextRecurringGiftDate() As Date Implements ISpeedDonationEntryDetail.NextRecurringGiftDate
      Get
        Return _NextRecurringGiftDate
      End Get
      Set(ByVal value As Date)
        _NextRecurringGiftDate = value
      End Set
    End Property

#End Region

#Region "private functions"
    Private Function IsCreditCardInfoValid() As String
      Dim sMsg As String = String.Empty
      ' The receipt type from the cache supplies the card length, the allowed start digits and the
      ' check-digit switch used below, plus the payment handler whose parameters decide whether an
      ' address is required.
      Dim oReceiptType As CALNENIX.API.AccountingInfo.IARReceiptType = CachedApplicationData.ApplicationDataCache.ARReceiptType(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, Me.ReceiptType)
      If IsReceiptTypeCreditCard() Then
        If String.IsNullOrEmpty(Me.CreditCardNo) OrElse Not CreditCardInterface.IsCreditCardNumberValid(Me.CreditCardNo, oReceiptType.CCLength, oReceiptType.CCStartDigits, oReceiptType.ValidateCheckDigitFlag) Then
          sMsg += "Valid Credit Card Number,"
        End If

        ' The billing address is required only when the payment handler's BILLING_ADDRESS_REQUIRED
        ' parameter is "Y". Name, address, city and country are always needed then. State and
        ' postal code are added only for USA or CAN.
        If [Global].InterfaceParameters.GetParamValue(oReceiptType.PaymentHandlerString, "BILLING_ADDRESS_REQUIRED") = "Y" Then
          If String.IsNullOrEmpty(Me.CCName) OrElse String.IsNullOrEmpty(Me.CCAddress) OrElse String.IsNullOrEmpty(Me.CCCity) OrElse String.IsNullOrEmpty(Me.CCCountryCode) OrElse (Utilities.StringInArr(Me.CCCountryCode, "USA", "CAN") AndAlso (String.IsNullOrEmpty(Me.CCState) OrElse String.IsNullOrEmpty(Me.CCPostalCode))) Then
            sMsg += "Valid Address,"
          End If
        End If
        ' The expiration date is checked for every credit-card receipt type, whatever the address
        ' setting.
        If Not CreditCardInterface.IsExpirationDateValid(Me.CCExpDate) Then
          sMsg += "Valid Expiration Date,"
        End If
      End If

      Return sMsg
    End Function
    Private Function IsReceiptTypeCreditCard() As Boolean
      ' An empty or null receipt type returns False before any cache lookup. Otherwise the cached
      ' receipt type's CreditCardReceiptFlag decides.
      If Not Me.ReceiptType Is Nothing AndAlso Me.ReceiptType.Length > 0 AndAlso CachedApplicationData.ApplicationDataCache.ARReceiptType(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, Me.ReceiptType).CreditCardReceiptFlag = True Then
        Return True
      End If

      Return False
    End Function
    Private ReadOnly Property DonorInfo() As CALNENIX.API.CustomerInfo.ICustomer
      Get
        ' Loads only when nothing is cached and DonorId is non-empty. A null DonorId throws here.
        If _DonorInfo Is Nothing AndAlso Me.DonorId.Length > 0 Then _DonorInfo = GetDonorInfo()
        Return _DonorInfo
      End Get
    End Property
    Private ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
      Get
        ' Loads only for a positive id, so ProductId 0 always yields Nothing.
        If _ProductInfo Is Nothing AndAlso Me.ProductId > 0 Then _ProductInfo = GetProductInfo()
        Return _ProductInfo
      End Get
    End Property
    Private Function GetProductInfo() As API.ProductInfo.IProduct
      If Me.ProductId > 0 Then
        ' Uses a read-only collection filled by product id. A product is returned only when
        ' exactly one row matches; zero or several give Nothing.
        Dim oProducts As CALNENIX.API.ProductInfo.IProducts = [Global].GetCollectionReadOnly(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, Enumerations.NamespaceEnum.ProductInfo, "Products")
        oProducts.Fill(Me.ProductId)
        If oProducts.Count = 1 Then Return oProducts(0)
      End If

      Return Nothing
    End Function
    Private Function GetDonorInfo() As CALNENIX.API.CustomerInfo.ICustomer
      If Me.DonorId.Length > 0 Then
        ' A customer is returned only when exactly one match is found for DonorId. Otherwise
        ' DonorInfo stays Nothing and the address is not copied.
        Dim oCustomers As CALNENIX.API.CustomerInfo.ICustomers = [Global].GetCollection(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, Enumerations.NamespaceEnum.CustomerInfo, "Customers")
        oCustomers.Fill(Me.DonorId, 0)
        If oCustomers.Count = 1 Then Return oCustomers(0)
      End If

      Return Nothing
    End Function
    Private Sub OnKeyCodeChange()
      Dim oMailMaster As CALNENIX.API.MarketingInfo.IMarketingMailMaster
      Dim oMails As CALNENIX.API.MarketingInfo.IMarketingMailMasters = [Global].GetCollection(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, Enumerations.NamespaceEnum.MarketingInfo, "MarketingMailMasters")
      ' Searches mail masters in the master's org and org unit. When none is found, the backing
      ' field is blanked directly, which avoids re-entering the KeyCode setter.
      oMails.Fill(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, _KeyCode)
      If oMails.Count = 0 Then
        _KeyCode = ""
      Else
        ' The first match always overwrites MarketCode and ListCode. Campaign, fund and appeal are
        ' filled only where the line's value is empty and the mail master's is not, and those
        ' assignments still respect the product locks.
        oMailMaster = oMails(0)
        Me.MarketCode = oMailMaster.MarketCode
        Me.ListCode = oMailMaster.ListCode

        If Me.Campaign Is Nothing OrElse Me.Campaign.Length = 0 Then
          If oMailMaster.CampaignString.Length > 0 Then Me.Campaign = oMailMaster.CampaignString
        End If
        If Me.Fund Is Nothing OrElse Me.Fund.Length = 0 Then
          If oMailMaster.FundString.Length > 0 Then Me.Fund = oMailMaster.FundString
        End If
        If Me.Appeal Is Nothing OrElse Me.Appeal.Length = 0 Then
          If oMailMaster.AppealString.Length > 0 Then Me.Appeal = oMailMaster.AppealString
        End If
      End If
    End Sub
    Private Sub SetDonorAddressInformation()
      If Not Me.DonorInfo Is Nothing Then
        With Me.DonorInfo
          ' An empty first name gives the last name alone. Otherwise the name is "First Last" with
          ' a single space.
          If String.IsNullOrEmpty(.FirstName) Then
            Me.CCName = .LastName
          Else
            Me.CCName = .FirstName & " " & .LastName
          End If

          ' Every card address field is replaced from the customer's primary address, including
          ' with empty values.
          Me.CCAddress = .PrimaryAddress.Address.Address1
          Me.CCCity = .PrimaryAddress.Address.City
          Me.CCState = .PrimaryAddress.Address.State
          Me.CCPostalCode = .PrimaryAddress.Address.PostalCode
          Me.CCCountryCode = .PrimaryAddress.Address.CountryCodeString
        End With
      End If
    End Sub
    Private ReadOnly Property CreditCardInterface() As CCProcessingInterface
      Get
        ' Created once per instance and reused for all card number and expiry checks.
        If _CreditCardInterface Is Nothing Then _CreditCardInterface = New CCProcessingInterface

        Return CType(_CreditCardInterface, CCProcessingInterface)
      End Get
    End Property
    Private Sub ValidateRecurringGiftProperties()
      ' A date is computed only for a recurring gift with a frequency set and no next date yet. An
      ' existing date is left alone.
      If Me.RecurringGiftFlag AndAlso Me.GiftFrequencyCode.Length > 0 AndAlso Me.NextRecurringGiftDate = Date.MinValue Then
        Dim oCode As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "GIFT_FREQUENCY", Me.GiftFrequencyCode)
        Dim iOption1 As Integer

        ' Option1 of the GIFT_FREQUENCY code is read as a month count. A missing code or
        ' non-integer text falls back to 1 month. AddMonths clamps to month end, so a batch date
        ' on the 31st plus one month lands on the last day of a 30-day month.
        If oCode Is Nothing OrElse Not Integer.TryParse(oCode.Option1, iOption1) Then iOption1 = 1

        Me.NextRecurringGiftDate = Me.BatchDate.AddMonths(iOption1)

      End If
    End Sub
    Private ReadOnly Property BatchDate() As Date
      Get
        If Not Me.SpeedEntryMaster Is Nothing Then
          ' The cached batches are refetched when there is no cache, when it is empty, or when its
          ' first batch differs from the master's current BatchId. This way a batch change on the
          ' master is picked up.
          If _Batches Is Nothing OrElse _Batches.Count = 0 OrElse _Batches(0).Batch <> Me.SpeedEntryMaster.BatchId Then
            _Batches = [Global].GetCollection(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, Enumerations.NamespaceEnum.AccountingInfo, "ARBatches")
            _Batches.Fill(Me.SpeedEntryMaster.OrgId, Me.SpeedEntryMaster.OrgUnitId, Me.SpeedEntryMaster.BatchId)
          End If
        End If

        ' The batch date is used only when exactly one batch matches. Otherwise, including when
        ' there is no master, the date part of the server time is returned.
        If Not _Batches Is Nothing AndAlso _Batches.Count = 1 Then
          Return _Batches(0).BatchDate
        End If

        Return [Global].App.ServerDateTime.Date
      End Get
    End Property
#End Region

  End Class

End Namespace
