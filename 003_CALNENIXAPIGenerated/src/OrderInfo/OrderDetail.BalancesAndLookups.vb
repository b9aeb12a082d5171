' Exposes the values of an order line through properties that implement IOrderDetail, covering
' balances, payment schedules, fundraising credits, exhibition booths, meeting rooms, hotels,
' commissions and digital delivery. The values are kept in two ways. Some properties read and
' write through the inherited Getter and Setter under a string key, then convert the returned
' object with CStr, CBool, CDec, CDate, CLng or CType. The rest read and write private underscore
' fields that never pass through Getter or Setter. Read-only properties over fields can be
' assigned only by code inside the class, while the writable ones store whatever a caller gives
' them, and every member is Overridable except TransferPrintDigitalCodeString.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.SharedInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.DigitalContentDeliveryInfo


Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits BusinessObject
        Implements IOrderDetail

        ''' <summary>
        ''' The value is read from the inherited Getter under the key "CourseCode" and passed
        ''' through CStr. When the store yields Nothing, CStr returns Nothing instead of a string,
        ''' so callers should test for Nothing before calling string methods on the result.
        ''' </summary>
        Public Overridable Property CourseCode() As String Implements IOrderDetail.CourseCode
            Get
                Return CStr(Getter("CourseCode"))
            End Get
            Set(ByVal value As String)
                ' Setter uses the same key text that the getter reads. If the two literals ever
                ' differ, a value written here can no longer be read back through this property,
                ' so both strings must change together.
                Setter("CourseCode", value)
            End Set
        End Property
        Public Overridable Property ExamCode() As String Implements IOrderDetail.ExamCode
            Get
                Return CStr(Getter("ExamCode"))
            End Get
            Set(ByVal value As String)
                ' ExamCode follows the CourseCode pattern exactly. Its key "ExamCode" is
                ' independent, so writing one code never changes the other.
                Setter("ExamCode", value)
            End Set
        End Property
        ''' <summary>
        ''' The property is read-only, but it returns whatever object the store holds under this
        ''' key. CType yields Nothing when the store yields Nothing, and throws InvalidCastException
        ''' when the stored object does not implement ICustomerAddressDetail.
        ''' </summary>
        Public Overridable ReadOnly Property ShipAddressDetailInfo() As ICustomerAddressDetail Implements IOrderDetail.ShipAddressDetailInfo
            Get
                Return CType(Getter("ShipAddressDetailInfo"), ICustomerAddressDetail)
            End Get
        End Property
        Public Overridable Property TransferDate() As Date Implements IOrderDetail.TransferDate
            Get
                ' CDate of Nothing yields Date.MinValue instead of failing, so an unset transfer
                ' date reads as Date.MinValue. Callers that need to tell unset from set must
                ' compare against that value.
                Return CDate(Getter("TransferDate"))
            End Get
            Set(ByVal value As Date)
                Setter("TransferDate", value)
            End Set
        End Property
        ''' <summary>
        ''' StartIssueInfo and EndIssueInfo keep their references in private fields, so assigning
        ''' them never goes through Setter. Nothing in these two properties ties one issue to the
        ''' other.
        ''' </summary>
        Public Overridable Property StartIssueInfo() As ISubscriptionIssue Implements IOrderDetail.StartIssueInfo
            Get
                Return _StartIssueInfo
            End Get
            Set(ByVal value As ISubscriptionIssue)
                ' The reference is stored exactly as given, including Nothing. Reading the
                ' property afterwards returns that same reference.
                _StartIssueInfo = value
            End Set
        End Property
        Public Overridable Property EndIssueInfo() As ISubscriptionIssue Implements IOrderDetail.EndIssueInfo
            Get
                Return _EndIssueInfo
            End Get
            Set(ByVal value As ISubscriptionIssue)
                _EndIssueInfo = value
            End Set
        End Property
        ''' <summary>
        ''' Callers get the booth-request collection object held in the field but cannot replace it
        ''' through this property. The field is only assigned from inside the class.
        ''' </summary>
        Public Overridable ReadOnly Property BoothRequestsByShow() As IExhibitionBoothRequests Implements IOrderDetail.BoothRequestsByShow
            Get
                Return _BoothRequestsByShow
            End Get
        End Property
        ''' <summary>
        ''' SpaceReductionFee, SpaceReductionFeeMessage and AssessSpaceReductionFee are three
        ''' separate fields. Setting the amount does not set the flag or the message, so a caller
        ''' that wants the three to agree must assign each one.
        ''' </summary>
        Public Overridable Property SpaceReductionFee() As Decimal Implements IOrderDetail.SpaceReductionFee
            Get
                Return _SpaceReductionFee
            End Get
            Set(ByVal value As Decimal)
                _SpaceReductionFee = value
            End Set
        End Property
        Public Overridable Property SpaceReductionFeeMessage() As String Implements IOrderDetail.SpaceReductionFeeMessage
            Get
                Return _SpaceReductionFeeMessage
            End Get
            Set(ByVal value As String)
                _SpaceReductionFeeMessage = value
            End Set
        End Property
        ''' <summary>
        ''' The Boolean field defaults to False, so the fee is not marked for assessment until
        ''' something sets this to True.
        ''' </summary>
        Public Overridable Property AssessSpaceReductionFee() As Boolean Implements IOrderDetail.AssessSpaceReductionFee
            Get
                Return _AssessSpaceReductionFee
            End Get
            Set(ByVal value As Boolean)
                _AssessSpaceReductionFee = value
            End Set
        End Property
        ''' <summary>
        ''' CurrencyInfo, like the other CType lookups in this class, returns the stored object
        ''' without conversion beyond the interface cast. A stored object of any other type throws
        ''' InvalidCastException on read.
        ''' </summary>
        Public Overridable ReadOnly Property CurrencyInfo() As IApplicationCurrency Implements IOrderDetail.CurrencyInfo
            Get
                Return CType(Getter("CurrencyInfo"), IApplicationCurrency)
            End Get
        End Property
        Public Overridable ReadOnly Property ProductBooths() As IExhibitionProductBooths Implements IOrderDetail.ProductBooths
            Get
                Return CType(Getter("ProductBooths"), IExhibitionProductBooths)
            End Get
        End Property
        ''' <summary>
        ''' OriginalBoothNumber is kept in a field, apart from the keyed store. Writing
        ''' ProductBooths entries or other keyed values leaves it unchanged.
        ''' </summary>
        Public Overridable Property OriginalBoothNumber() As String Implements IOrderDetail.OriginalBoothNumber
            Get
                Return _OriginalBoothNumber
            End Get
            Set(ByVal value As String)
                _OriginalBoothNumber = value
            End Set
        End Property
        ''' <summary>
        ''' IsLineValid has no setter, like many of the read-only flags and amounts that follow. Its
        ''' value can only be produced by code inside the class, and until that code assigns the
        ''' field it reads as False, the default for a Boolean field.
        ''' </summary>
        Public Overridable ReadOnly Property IsLineValid() As Boolean Implements IOrderDetail.IsLineValid
            Get
                Return _IsLineValid
            End Get
        End Property
        ''' <summary>
        ''' Unlike IsLineValid, IsLineDirty is writable from outside. Assigning it changes only the
        ''' field; this property starts no recalculation or validation.
        ''' </summary>
        Public Overridable Property IsLineDirty() As Boolean Implements IOrderDetail.IsLineDirty
            Get
                Return _IsLineDirty
            End Get
            Set(ByVal value As Boolean)
                _IsLineDirty = value
            End Set
        End Property
        Public Overridable Property TranscriptCreatedFlag() As Boolean Implements IOrderDetail.TranscriptCreatedFlag
            Get
                ' CBool of Nothing yields False, so a flag never stored reads as False. A numeric
                ' stored value converts as zero to False and anything else to True, while a string
                ' that is neither a Boolean literal nor a number throws InvalidCastException.
                Return CBool(Getter("TranscriptCreatedFlag"))
            End Get
            Set(ByVal value As Boolean)
                Setter("TranscriptCreatedFlag", value)
            End Set
        End Property
        ''' <summary>
        ''' FundInfo, CampaignInfo and AppealInfo are separate keyed lookups. Each is cast on its
        ''' own, so any one of them can be Nothing while the others hold objects.
        ''' </summary>
        Public Overridable ReadOnly Property FundInfo() As IFundRaisingFund Implements IOrderDetail.FundInfo
            Get
                Return CType(Getter("FundInfo"), IFundRaisingFund)
            End Get
        End Property
        Public Overridable ReadOnly Property CampaignInfo() As IFundRaisingCampaign Implements IOrderDetail.CampaignInfo
            Get
                Return CType(Getter("CampaignInfo"), IFundRaisingCampaign)
            End Get
        End Property
        Public Overridable ReadOnly Property AppealInfo() As IFundRaisingAppeal Implements IOrderDetail.AppealInfo
            Get
                Return CType(Getter("AppealInfo"), IFundRaisingAppeal)
            End Get
        End Property
        ''' <summary>
        ''' SolicitorCustomer is cast to ICustomer from its own key. It has no setter here, so the
        ''' value can only enter the store through Setter calls made inside the class.
        ''' </summary>
        Public Overridable ReadOnly Property SolicitorCustomer() As ICustomer Implements IOrderDetail.SolicitorCustomer
            Get
                Return CType(Getter("SolicitorCustomer"), ICustomer)
            End Get
        End Property
        ''' <summary>
        ''' SpaceCreditBalance is a read-only Decimal field that defaults to 0 until code inside the
        ''' class assigns it. Decimal holds base-ten amounts exactly, so a value like 0.10 is kept
        ''' without binary rounding.
        ''' </summary>
        Public Overridable ReadOnly Property SpaceCreditBalance() As Decimal Implements IOrderDetail.SpaceCreditBalance
            Get
                Return _SpaceCreditBalance
            End Get
        End Property

        ''' <summary>
        ''' CurrentAdjustmentAmount and TypeOfAdjustment are independent fields. If an amount such
        ''' as 25 is set while the type is left unset, the type reads as the AdjustmentType member
        ''' whose value is 0, the enum default.
        ''' </summary>
        Public Overridable Property CurrentAdjustmentAmount() As Decimal Implements IOrderDetail.CurrentAdjustmentAmount
            Get
                Return _CurrentAdjustmentAmount
            End Get
            Set(ByVal value As Decimal)
                _CurrentAdjustmentAmount = value
            End Set
        End Property
        Public Overridable Property TypeOfAdjustment() As AdjustmentType Implements IOrderDetail.TypeOfAdjustment
            Get
                Return _TypeOfAdjustment
            End Get
            Set(ByVal value As AdjustmentType)
                _TypeOfAdjustment = value
            End Set
        End Property
        ''' <summary>
        ''' The advertising detail and the advertising media are read from two distinct keys.
        ''' Reading one never fills or checks the other.
        ''' </summary>
        Public Overridable ReadOnly Property OrderAdvertisingDetail() As IOrderAdvertisingDetail Implements IOrderDetail.OrderAdvertisingDetail
            Get
                Return CType(Getter("OrderAdvertisingDetail"), IOrderAdvertisingDetail)
            End Get
        End Property
        Public Overridable ReadOnly Property AdvertisingMedia() As IAdvertisingMedia Implements IOrderDetail.AdvertisingMedia
            Get
                Return CType(Getter("AdvertisingMedia"), IAdvertisingMedia)
            End Get
        End Property
        ''' <summary>
        ''' DeferredAmount has no setter and no link to the DeferredReceipts collection further
        ''' down. It returns only what the class last stored in its field.
        ''' </summary>
        Public Overridable ReadOnly Property DeferredAmount() As Decimal Implements IOrderDetail.DeferredAmount
            Get
                Return _DeferredAmount
            End Get
        End Property
        ''' <summary>
        ''' CopyScheduletoSubProducts is a plain writable flag. Assigning it copies nothing by
        ''' itself; it only records the choice in the field.
        ''' </summary>
        Public Overridable Property CopyScheduletoSubProducts() As Boolean Implements IOrderDetail.CopyScheduletoSubProducts
            Get
                Return _CopyScheduletoSubProducts
            End Get
            Set(ByVal value As Boolean)
                _CopyScheduletoSubProducts = value
            End Set
        End Property
        ''' <summary>
        ''' TotalLineCost, PaymentsandRefunds, TotalFinalBalance, FutureBalancebySchedule and
        ''' CurrentBalanceDuebySchedule each return their own read-only field. None of these getters
        ''' computes one balance from another, so a cost of 100 with payments of 40 yields a final
        ''' balance of 60 only if the class stored 60.
        ''' </summary>
        Public Overridable ReadOnly Property TotalLineCost() As Decimal Implements IOrderDetail.TotalLineCost
            Get
                Return _TotalLineCost
            End Get
        End Property
        Public Overridable ReadOnly Property PaymentsandRefunds() As Decimal Implements IOrderDetail.PaymentsandRefunds
            Get
                Return _PaymentsandRefunds
            End Get
        End Property
        Public Overridable ReadOnly Property TotalFinalBalance() As Decimal Implements IOrderDetail.TotalFinalBalance
            Get
                Return _TotalFinalBalance
            End Get
        End Property
        Public Overridable ReadOnly Property FutureBalancebySchedule() As Decimal Implements IOrderDetail.FutureBalancebySchedule
            Get
                Return _FutureBalancebySchedule
            End Get
        End Property
        Public Overridable ReadOnly Property CurrentBalanceDuebySchedule() As Decimal Implements IOrderDetail.CurrentBalanceDuebySchedule
            Get
                Return _CurrentBalanceDuebySchedule
            End Get
        End Property
        ''' <summary>
        ''' Each withSubLine amount is a separate field and is not summed from the line-only amounts
        ''' in these getters. Code that changes how line totals are kept has to keep both sets of
        ''' fields in step.
        ''' </summary>
        Public Overridable ReadOnly Property TotalLineCostwithSubLine() As Decimal Implements IOrderDetail.TotalLineCostwithSubLine
            Get
                Return _TotalLineCostwithSubLine
            End Get
        End Property
        Public Overridable ReadOnly Property PaymentsandRefundswithSubLine() As Decimal Implements IOrderDetail.PaymentsandRefundswithSubLine
            Get
                Return _PaymentsandRefundswithSubLine
            End Get
        End Property
        Public Overridable ReadOnly Property FutureBalancebySchedulewithSubLine() As Decimal Implements IOrderDetail.FutureBalancebySchedulewithSubLine
            Get
                Return _FutureBalancebySchedulewithSubLine
            End Get
        End Property
        Public Overridable ReadOnly Property CurrentBalanceDuebySchedulewithSubLine() As Decimal Implements IOrderDetail.CurrentBalanceDuebySchedulewithSubLine
            Get
                Return _CurrentBalanceDuebySchedulewithSubLine
            End Get
        End Property
        Public Overridable ReadOnly Property TotalFinalBalancewithSubLine() As Decimal Implements IOrderDetail.TotalFinalBalancewithSubLine
            Get
                Return _TotalFinalBalancewithSubLine
            End Get
        End Property
        ''' <summary>
        ''' SubsystemString and IsMainLine are read-only fields. They read as Nothing and False
        ''' respectively until the class assigns them.
        ''' </summary>
        Public Overridable ReadOnly Property SubsystemString() As String Implements IOrderDetail.SubsystemString
            Get
                Return _SubsystemString
            End Get
        End Property
        Public Overridable ReadOnly Property IsMainLine() As Boolean Implements IOrderDetail.IsMainLine
            Get
                Return _IsMainLine
            End Get
        End Property
        ''' <summary>
        ''' The rate-card flag can be set by any caller. Setting it does not itself trigger
        ''' repricing.
        ''' </summary>
        Public Overridable Property IsADVRateCardChanged() As Boolean Implements IOrderDetail.IsADVRateCardChanged
            Get
                Return _IsADVRateCardChanged
            End Get
            Set(ByVal value As Boolean)
                _IsADVRateCardChanged = value
            End Set
        End Property
        Public Overridable ReadOnly Property FundraisingCredits() As IFundRaisingCredits Implements IOrderDetail.FundraisingCredits
            Get
                ' FundraisingCredits and FundraisingSoftCredits come from the keyed store. They
                ' are cast to the same IFundRaisingCredits interface as the tax credits below.
                Return CType(Getter("FundraisingCredits"), IFundRaisingCredits)
            End Get
        End Property
        ''' <summary>
        ''' Although it has the same IFundRaisingCredits type as its neighbours,
        ''' FundraisingTaxCredits is backed by a field instead of the keyed store. It therefore
        ''' never passes through Getter, and callers cannot replace it.
        ''' </summary>
        Public Overridable ReadOnly Property FundraisingTaxCredits() As IFundRaisingCredits Implements IOrderDetail.FundraisingTaxCredits
            Get
                Return _FundraisingTaxCredits
            End Get
        End Property
        Public Overridable ReadOnly Property FundraisingSoftCredits() As IFundRaisingCredits Implements IOrderDetail.FundraisingSoftCredits
            Get
                Return CType(Getter("FundraisingSoftCredits"), IFundRaisingCredits)
            End Get
        End Property
        Public Overridable Property DuesScheduleBasisFrom() As Decimal Implements IOrderDetail.DuesScheduleBasisFrom
            Get
                ' CDec of Nothing yields 0. A stored string is parsed under the current culture,
                ' so a text such as "1,5" can read as 1.5 under one culture and 15 under another.
                Return CDec(Getter("DuesScheduleBasisFrom"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("DuesScheduleBasisFrom", Value)
            End Set
        End Property
        Public Overridable Property ConsolidatedAssociateClassAutoCreatedFlag() As Boolean Implements IOrderDetail.ConsolidatedAssociateClassAutoCreatedFlag
            Get
                ' This flag is held in the keyed store. The related IsAssociateClassProductExists
                ' below is held in a field, so setting one never updates the other.
                Return CBool(Getter("ConsolidatedAssociateClassAutoCreatedFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ConsolidatedAssociateClassAutoCreatedFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' IsAssociateClassProductExists is a writable field-backed flag. Assignments bypass Setter
        ''' entirely.
        ''' </summary>
        Public Overridable Property IsAssociateClassProductExists() As Boolean Implements IOrderDetail.IsAssociateClassProductExists
            Get
                Return _IsAssociateClassProductExists
            End Get
            Set(ByVal Value As Boolean)
                _IsAssociateClassProductExists = Value
            End Set
        End Property
        ''' <summary>
        ''' The confirmation-printed and meeting-expired states are read-only. Only code inside the
        ''' class can change them, so callers can read them but not clear them.
        ''' </summary>
        Public Overridable ReadOnly Property IsConfirmationPrinted() As Boolean Implements IOrderDetail.IsConfirmationPrinted
            Get
                Return _IsConfirmationPrinted
            End Get
        End Property
        Public Overridable ReadOnly Property IsMeetingExpired() As Boolean Implements IOrderDetail.IsMeetingExpired
            Get
                Return _IsMeetingExpired
            End Get
        End Property
        ''' <summary>
        ''' Unlike IsMeetingExpired, the capacity-override flag is writable by callers. Changing it
        ''' only updates the field.
        ''' </summary>
        Public Overridable Property IsMeetingCapacityOverriden() As Boolean Implements IOrderDetail.IsMeetingCapacityOverriden
            Get
                Return _IsMeetingCapacityOverriden
            End Get
            Set(ByVal Value As Boolean)
                _IsMeetingCapacityOverriden = Value
            End Set
        End Property
        ''' <summary>
        ''' AssociateClassProducts is cast to IMembershipDuesScheduleDetailAssociates from its key.
        ''' It is Nothing whenever the store yields Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property AssociateClassProducts() As IMembershipDuesScheduleDetailAssociates Implements IOrderDetail.AssociateClassProducts
            Get
                Return CType(Getter("AssociateClassProducts"), IMembershipDuesScheduleDetailAssociates)
            End Get
        End Property
        Public Overridable ReadOnly Property DCDInfoList() As IOrderDetailECDInfoList Implements IOrderDetail.DCDInfoList
            Get
                Return CType(Getter("DCDInfoList"), IOrderDetailECDInfoList)
            End Get
        End Property
        Public Overridable ReadOnly Property DCDFileDownLoadInfoList() As IDigitalContentDeliverySendLogs Implements IOrderDetail.DCDFileDownLoadInfoList
            Get
                Return CType(Getter("DCDFileDownLoadInfoList"), IDigitalContentDeliverySendLogs)
            End Get
        End Property
        ''' <summary>
        ''' LastDCDFileDownLoad is a field separate from the keyed DCDFileDownLoadInfoList. This
        ''' getter does not look into that list, so the two can differ until the class assigns the
        ''' field.
        ''' </summary>
        Public Overridable ReadOnly Property LastDCDFileDownLoad() As IDigitalContentDeliverySendLog Implements IOrderDetail.LastDCDFileDownLoad
            Get
                Return _LastDCDFileDownLoad
            End Get
        End Property
        Public Overridable Property IsResetCACProducts() As Boolean Implements IOrderDetail.IsResetCACProducts
            Get
                Return _IsResetCACProducts
            End Get
            Set(ByVal Value As Boolean)
                _IsResetCACProducts = Value
            End Set
        End Property
        ''' <summary>
        ''' Setting IsMarkedForDelete only records the mark in the field. Nothing in this property
        ''' removes the line from any collection.
        ''' </summary>
        Public Overridable Property IsMarkedForDelete() As Boolean Implements IOrderDetail.IsMarkedForDelete
            Get
                Return _IsMarkedForDelete
            End Get
            Set(ByVal Value As Boolean)
                _IsMarkedForDelete = Value
            End Set
        End Property
        ''' <summary>
        ''' IsAssociateMembersEdited and IsResetCACProducts are independent writable flags. Each
        ''' defaults to False.
        ''' </summary>
        Public Overridable Property IsAssociateMembersEdited() As Boolean Implements IOrderDetail.IsAssociateMembersEdited
            Get
                Return _IsAssociateMembersEdited
            End Get
            Set(ByVal Value As Boolean)
                _IsAssociateMembersEdited = Value
            End Set
        End Property
        Public Overridable Property ShipSalesTerritory() As String Implements IOrderDetail.ShipSalesTerritory
            Get
                ' CStr returns Nothing for an unset territory, and a non-string stored value is
                ' converted to its string form.
                Return CStr(Getter("ShipSalesTerritory"))
            End Get
            Set(ByVal Value As String)
                Setter("ShipSalesTerritory", Value)
            End Set
        End Property
        Public Overridable ReadOnly Property Commissions() As IOrderDetailCommissions Implements IOrderDetail.Commissions
            Get
                Return CType(Getter("Commissions"), IOrderDetailCommissions)
            End Get
        End Property
        ''' <summary>
        ''' The manual sales and agency commission flags sit under separate keys. Setting one does
        ''' not affect the other or the Commissions collection.
        ''' </summary>
        Public Overridable Property ManualSalesCommissionFlag() As Boolean Implements IOrderDetail.ManualSalesCommissionFlag
            Get
                Return CBool(Getter("ManualSalesCommissionFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ManualSalesCommissionFlag", Value)
            End Set
        End Property
        Public Overridable Property ManualAgencyCommissionFlag() As Boolean Implements IOrderDetail.ManualAgencyCommissionFlag
            Get
                Return CBool(Getter("ManualAgencyCommissionFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ManualAgencyCommissionFlag", Value)
            End Set
        End Property
        Public Overridable Property AgencyCommissionPercent() As Decimal Implements IOrderDetail.AgencyCommissionPercent
            Get
                ' CDec of Nothing yields 0, so an unset agency commission percent reads as 0. The
                ' scale of the stored number is kept exactly as stored, with no conversion between
                ' fractions and percentages here.
                Return CDec(Getter("AgencyCommissionPercent"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("AgencyCommissionPercent", Value)
            End Set
        End Property
        ''' <summary>
        ''' The short-pay override is a writable field flag. Assigning it bypasses the keyed store.
        ''' </summary>
        Public Overridable Property IsShortPayOverriden() As Boolean Implements IOrderDetail.IsShortPayOverriden
            Get
                Return _IsShortPayOverriden
            End Get
            Set(ByVal value As Boolean)
                _IsShortPayOverriden = value
            End Set
        End Property
        ''' <summary>
        ''' IsLineTaxable is read-only and defaults to False until the class assigns it.
        ''' </summary>
        Public Overridable ReadOnly Property IsLineTaxable() As Boolean Implements IOrderDetail.IsLineTaxable
            Get
                Return _IsLineTaxable
            End Get
        End Property
        ''' <summary>
        ''' IsRecalculatingOnCurrencyLock is writable by callers and holds only what was last
        ''' assigned.
        ''' </summary>
        Public Overridable Property IsRecalculatingOnCurrencyLock() As Boolean Implements IOrderDetail.IsRecalculatingOnCurrencyLock
            Get
                Return _IsRecalculatingOnCurrencyLock
            End Get
            Set(ByVal value As Boolean)
                _IsRecalculatingOnCurrencyLock = value
            End Set
        End Property
        ''' <summary>
        ''' ResultingScheduleBalance has no setter, so it cannot be derived from the writable
        ''' schedule inputs below by callers. Only code inside the class fills it.
        ''' </summary>
        Public Overridable ReadOnly Property ResultingScheduleBalance() As Decimal Implements IOrderDetail.ResultingScheduleBalance
            Get
                Return _ResultingScheduleBalance
            End Get
        End Property
        ''' <summary>
        ''' ExpectedDownPayment, ScheduleStartDate, ScheduleEndDate, SchedulePeriod and
        ''' ScheduleAmount are independent writable fields. No property here cross-checks them, so
        ''' an end date earlier than the start date is stored as given.
        ''' </summary>
        Public Overridable Property ExpectedDownPayment() As Decimal Implements IOrderDetail.ExpectedDownPayment
            Get
                Return _ExpectedDownPayment
            End Get
            Set(ByVal value As Decimal)
                _ExpectedDownPayment = value
            End Set
        End Property
        ''' <summary>
        ''' An unassigned Date field reads as Date.MinValue. That matches what the keyed
        ''' TransferDate returns when its store is empty.
        ''' </summary>
        Public Overridable Property ScheduleStartDate() As Date Implements IOrderDetail.ScheduleStartDate
            Get
                Return _ScheduleStartDate
            End Get
            Set(ByVal value As Date)
                _ScheduleStartDate = value
            End Set
        End Property
        Public Overridable Property ScheduleEndDate() As Date Implements IOrderDetail.ScheduleEndDate
            Get
                Return _ScheduleEndDate
            End Get
            Set(ByVal value As Date)
                _ScheduleEndDate = value
            End Set
        End Property
        ''' <summary>
        ''' SchedulePeriod is an Integer field that defaults to 0 until it is assigned.
        ''' </summary>
        Public Overridable Property SchedulePeriod() As Integer Implements IOrderDetail.SchedulePeriod
            Get
                Return _SchedulePeriod
            End Get
            Set(ByVal value As Integer)
                _SchedulePeriod = value
            End Set
        End Property
        Public Overridable Property ScheduleAmount() As Decimal Implements IOrderDetail.ScheduleAmount
            Get
                Return _ScheduleAmount
            End Get
            Set(ByVal value As Decimal)
                _ScheduleAmount = value
            End Set
        End Property
        ''' <summary>
        ''' IsPaymentScheduleProcessed is a writable flag. Setting it does not run or undo any
        ''' schedule processing in this property.
        ''' </summary>
        Public Overridable Property IsPaymentScheduleProcessed() As Boolean Implements IOrderDetail.IsPaymentScheduleProcessed
            Get
                Return _IsPaymentScheduleProcessed
            End Get
            Set(ByVal value As Boolean)
                _IsPaymentScheduleProcessed = value
            End Set
        End Property
        ''' <summary>
        ''' Setting RecalculateAgencyDiscount only records the request in the field.
        ''' </summary>
        Public Overridable Property RecalculateAgencyDiscount() As Boolean Implements IOrderDetail.RecalculateAgencyDiscount
            Get
                Return _RecalculateAgencyDiscount
            End Get
            Set(ByVal value As Boolean)
                _RecalculateAgencyDiscount = value
            End Set
        End Property
        ''' <summary>
        ''' The hotels collection comes from the keyed store. The three hotel flags below are
        ''' separate read-only fields and are not derived from this collection in these getters.
        ''' </summary>
        Public Overridable ReadOnly Property OrderDetailHotels() As IOrderDetailHotels Implements IOrderDetail.OrderDetailHotels
            Get
                Return CType(Getter("OrderDetailHotels"), IOrderDetailHotels)
            End Get
        End Property
        Public Overridable ReadOnly Property IsHotelReservationFlag() As Boolean Implements IOrderDetail.IsHotelReservationFlag
            Get
                Return _IsHotelReservationFlag
            End Get
        End Property
        Public Overridable ReadOnly Property CanCreateHotelReservationBridge() As Boolean Implements IOrderDetail.CanCreateHotelReservationBridge
            Get
                Return _CanCreateHotelReservationBridge
            End Get
        End Property
        Public Overridable ReadOnly Property CanManageHotelReservation() As Boolean Implements IOrderDetail.CanManageHotelReservation
            Get
                Return _CanManageHotelReservation
            End Get
        End Property
        ''' <summary>
        ''' IsAgencyUnitDiscountReadOnly is read-only, so callers cannot unlock the discount through
        ''' this property.
        ''' </summary>
        Public Overridable ReadOnly Property IsAgencyUnitDiscountReadOnly() As Boolean Implements IOrderDetail.IsAgencyUnitDiscountReadOnly
            Get
                Return _IsAgencyUnitDiscountReadOnly
            End Get
        End Property
        Public Overridable ReadOnly Property IssuesArchivedFlag() As Boolean Implements IOrderDetail.IssuesArchivedFlag
            Get
                ' IssuesArchivedFlag is keyed but has no setter. It follows the CBool rules, so an
                ' unset value reads as False.
                Return CBool(Getter("IssuesArchivedFlag"))
            End Get
        End Property
        Public Overridable Property IsReturnMode() As Boolean Implements IOrderDetail.IsReturnMode
            Get
                Return _IsReturnMode
            End Get
            Set(ByVal value As Boolean)
                _IsReturnMode = value
            End Set
        End Property
        ''' <summary>
        ''' IsWarehouseManuallyChanged is a field, while ManualWarehouseFlag further down lives in
        ''' the keyed store. The two are stored apart, and setting one leaves the other untouched.
        ''' </summary>
        Public Overridable Property IsWarehouseManuallyChanged() As Boolean Implements IOrderDetail.IsWarehouseManuallyChanged
            Get
                Return _IsWarehouseManuallyChanged
            End Get
            Set(ByVal value As Boolean)
                _IsWarehouseManuallyChanged = value
            End Set
        End Property
        Public Overridable ReadOnly Property IsOrderLineInvoiced() As Boolean Implements IOrderDetail.IsOrderLineInvoiced
            Get
                Return _IsOrderLineInvoiced
            End Get
        End Property
        Public Overridable ReadOnly Property RoomReservationInfo() As IMeetingRoomScheduleMaster Implements IOrderDetail.RoomReservationInfo
            Get
                Return CType(Getter("RoomReservationInfo"), IMeetingRoomScheduleMaster)
            End Get
        End Property
        ''' <summary>
        ''' The numeric id uses its own key, separate from RoomReservationInfo, so setting it here
        ''' does not write that key. When the stored value is fractional, CLng rounds to the nearest
        ''' whole number with ties to even, so 2.5 becomes 2 and 3.5 becomes 4.
        ''' </summary>
        Public Overridable Property MeetingRoomScheduleMasterId() As Int64 Implements IOrderDetail.MeetingRoomScheduleMasterId
            Get
                Return CLng(Getter("MeetingRoomScheduleMasterId"))
            End Get
            Set(ByVal value As Int64)
                Setter("MeetingRoomScheduleMasterId", value)
            End Set
        End Property
        ''' <summary>
        ''' FacilityId is writable, while FacilityAddressInfo is a read-only field. Changing the id
        ''' does not update the address returned below.
        ''' </summary>
        Public Overridable Property FacilityId() As String Implements IOrderDetail.FacilityId
            Get
                Return _FacilityId
            End Get
            Set(ByVal value As String)
                _FacilityId = value
            End Set
        End Property
        Public Overridable ReadOnly Property FacilityAddressInfo() As ICustomerAddress Implements IOrderDetail.FacilityAddressInfo
            Get
                Return _FacilityAddressInfo
            End Get
        End Property
        Public Overridable Property ManualWarehouseFlag() As Boolean Implements IOrderDetail.ManualWarehouseFlag
            Get
                ' ManualWarehouseFlag is kept in the keyed store and defaults to False through
                ' CBool when unset.
                Return CBool(Getter("ManualWarehouseFlag"))
            End Get
            Set(ByVal value As Boolean)
                Setter("ManualWarehouseFlag", value)
            End Set
        End Property

        Public Overridable ReadOnly Property CanEditPaymentSchedule() As Boolean Implements IOrderDetail.CanEditPaymentSchedule
            Get
                Return _CanEditPaymentSchedule
            End Get
        End Property
        ''' <summary>
        ''' PaidAmountInclDefReceipts is not summed from the DeferredReceipts collection in this
        ''' getter. It returns only its field.
        ''' </summary>
        Public Overridable ReadOnly Property PaidAmountInclDefReceipts() As Decimal Implements IOrderDetail.PaidAmountInclDefReceipts
            Get
                Return _PaidAmountInclDefReceipts
            End Get
        End Property
        Public Overridable ReadOnly Property DisplaySaleAmount() As Decimal Implements IOrderDetail.DisplaySaleAmount
            Get
                Return _DisplaySaleAmount
            End Get
        End Property
        Public Overridable ReadOnly Property IsLineMBRZiplink() As Boolean Implements IOrderDetail.IsLineMBRZiplink
            Get
                Return _IsLineMBRZiplink
            End Get
        End Property
        Public Overridable ReadOnly Property IsReplacementIssueOrderLine() As Boolean Implements IOrderDetail.IsReplacementIssueOrderLine
            Get
                Return _IsReplacementIssueOrderLine
            End Get
        End Property
        ''' <summary>
        ''' TotalAdjustmentWithSublines and TotalWriteoffsWithSubLine are read-only fields filled
        ''' inside the class. Each reads as 0 until assigned.
        ''' </summary>
        Public Overridable ReadOnly Property TotalAdjustmentWithSublines() As Decimal Implements IOrderDetail.TotalAdjustmentWithSublines
            Get
                Return _TotalAdjustmentWithSublines
            End Get
        End Property
        Public Overridable ReadOnly Property TotalWriteoffsWithSubLine() As Decimal Implements IOrderDetail.TotalWriteoffsWithSubLine
            Get
                Return _TotalWriteoffsWithSubLine
            End Get
        End Property
        ''' <summary>
        ''' SplitFromLineNumber is a writable Integer field. It reads as 0 until assigned.
        ''' </summary>
        Public Overridable Property SplitFromLineNumber() As Integer Implements IOrderDetail.SplitFromLineNumber
            Get
                Return _SplitFromLineNumber
            End Get
            Set(ByVal value As Integer)
                _SplitFromLineNumber = value
            End Set
        End Property
        ''' <summary>
        ''' PaymentsRefundsandTransfers and its withSubLine counterpart are separate fields from
        ''' PaymentsandRefunds. Reading one pair does not derive the other.
        ''' </summary>
        Public Overridable ReadOnly Property PaymentsRefundsandTransfers() As Decimal Implements IOrderDetail.PaymentsRefundsandTransfers
            Get
                Return _PaymentsRefundsandTransfers
            End Get
        End Property
        Public Overridable ReadOnly Property PaymentsRefundsandTransferswithSubLine() As Decimal Implements IOrderDetail.PaymentsRefundsandTransferswithSubLine
            Get
                Return _PaymentsRefundsandTransferswithSubLine
            End Get
        End Property
        Public Overridable Property EmailNotificationForDigitalSubscriptionFlag() As Boolean Implements IOrderDetail.EmailNotificationForDigitalSubscriptionFlag
            Get
                Return CBool(Getter("EmailNotificationForDigitalSubscriptionFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("EmailNotificationForDigitalSubscriptionFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' The ICode value is stored and read under the key "TransferPrintDigitalCode".
        ''' TransferPrintDigitalCodeString below reads and writes that same key.
        ''' </summary>
        Public Overridable Property TransferPrintDigitalCode() As ICode Implements IOrderDetail.TransferPrintDigitalCode
            Get
                Return CType(Getter("TransferPrintDigitalCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("TransferPrintDigitalCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Browsable(False) from System.ComponentModel hides this property from designers and
        ''' property grids. Unlike the other members, it is not Overridable.
        ''' </summary>
        <Browsable(False)>
        Public Property TransferPrintDigitalCodeString() As String Implements IOrderDetail.TransferPrintDigitalCodeString
            Get
                ' The string form is read from the same key as the ICode property, with an extra
                ' True argument passed to Getter.
                Return CStr(Getter("TransferPrintDigitalCode", True))
            End Get
            Set(ByVal Value As String)
                ' The setter first reads the current ICode and looks up Value through that
                ' object's List. It then converts the match with ToCodeObject and assigns it
                ' through the TransferPrintDigitalCode setter, so the change is stored under the
                ' shared key. Because the lookup list is reached through the current value, the
                ' getter must return an ICode instance before this setter runs.
                Me.TransferPrintDigitalCode = Me.TransferPrintDigitalCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable ReadOnly Property OrderNumberOrderLineNumberString() As String Implements IOrderDetail.OrderNumberOrderLineNumberString
            Get
                Return _OrderNumberOrderLineNumberString
            End Get
        End Property
        ''' <summary>
        ''' ParentOrderMaster is cast to IOrderMaster from its key. It is Nothing whenever the store
        ''' yields Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property ParentOrderMaster() As IOrderMaster Implements IOrderDetail.ParentOrderMaster
            Get
                Return CType(Getter("ParentOrderMaster"), IOrderMaster)
            End Get
        End Property
        Public Overridable ReadOnly Property IsDigitalSubscription() As Boolean Implements IOrderDetail.IsDigitalSubscription
            Get
                Return _IsDigitalSubscription
            End Get
        End Property
        ''' <summary>
        ''' RefreshDigitalEmailAddress and DigitalSubscriptionEmailAddress are separate writable
        ''' fields. Setting the address does not set the refresh flag, and IsDigitalSubscription
        ''' above is read-only and unaffected by either.
        ''' </summary>
        Public Overridable Property RefreshDigitalEmailAddress() As Boolean Implements IOrderDetail.RefreshDigitalEmailAddress
            Get
                Return _RefreshDigitalEmailAddress
            End Get
            Set(ByVal value As Boolean)
                _RefreshDigitalEmailAddress = value
            End Set
        End Property
        Public Overridable Property DigitalSubscriptionEmailAddress() As String Implements IOrderDetail.DigitalSubscriptionEmailAddress
            Get
                Return _DigitalSubscriptionEmailAddress
            End Get
            Set(ByVal value As String)
                _DigitalSubscriptionEmailAddress = value
            End Set
        End Property
        ''' <summary>
        ''' Despite being writable, CanRecalculatePrice triggers nothing when set; it only stores
        ''' the flag.
        ''' </summary>
        Public Overridable Property CanRecalculatePrice() As Boolean Implements IOrderDetail.CanRecalculatePrice
            Get
                Return _CanRecalculatePrice
            End Get
            Set(ByVal value As Boolean)
                _CanRecalculatePrice = value
            End Set
        End Property
        ''' <summary>
        ''' IsAddressChanged only records the flag. It does not compare addresses.
        ''' </summary>
        Public Overridable Property IsAddressChanged() As Boolean Implements IOrderDetail.IsAddressChanged
            Get
                Return _IsAddressChanged
            End Get
            Set(ByVal value As Boolean)
                _IsAddressChanged = value
            End Set
        End Property
        Public Overridable ReadOnly Property IsMasterProductLine() As Boolean Implements IOrderDetail.IsMasterProductLine
            Get
                Return _IsMasterProductLine
            End Get
        End Property
        ''' <summary>
        ''' RelatedLines returns the IOrderDetails collection held in the field. Callers can use
        ''' that object but cannot replace it through this property.
        ''' </summary>
        Public Overridable ReadOnly Property RelatedLines() As IOrderDetails Implements IOrderDetail.RelatedLines
            Get
                Return _RelatedLines
            End Get
        End Property
        ''' <summary>
        ''' The deferred receipts collection is read from the keyed store and cast to
        ''' IOrderDeferredReceiptes.
        ''' </summary>
        Public Overridable ReadOnly Property DeferredReceipts() As IOrderDeferredReceiptes Implements IOrderDetail.DeferredReceipts
            Get
                Return CType(Getter("DeferredReceipts"), IOrderDeferredReceiptes)
            End Get
        End Property

        ''' <summary>
        ''' The primary location, room description and facility location are read-only fields. They
        ''' are not derived from RoomReservationInfo in these getters.
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryMeetingLocation() As IMeetingProductLocation Implements IOrderDetail.PrimaryMeetingLocation
            Get
                Return _PrimaryMeetingLocation
            End Get
        End Property

        Public Overridable ReadOnly Property MeetingRoomDescription() As String Implements IOrderDetail.MeetingRoomDescription
            Get
                Return _MeetingRoomDescription
            End Get
        End Property
        Public Overridable ReadOnly Property MeetingFacilityLocation() As String Implements IOrderDetail.MeetingFacilityLocation
            Get
                Return _MeetingFacilityLocation
            End Get
        End Property
        Public Overridable ReadOnly Property OriginalOrderDetail() As IOrderDetail Implements IOrderDetail.OriginalOrderDetail
            Get
                ' OriginalOrderDetail is cast to the same IOrderDetail interface this class
                ' implements, so it can hold another line object. It is Nothing when the store
                ' yields Nothing.
                Return CType(Getter("OriginalOrderDetail"), IOrderDetail)
            End Get
        End Property
        ''' <summary>
        ''' TotalTxnAmount is a read-only Decimal field. It reads as 0 until code inside the class
        ''' assigns it.
        ''' </summary>
        Public Overridable ReadOnly Property TotalTxnAmount() As Decimal Implements IOrderDetail.TotalTxnAmount
            Get
                Return _TotalTxnAmount
            End Get
        End Property

    End Class
End Namespace
