' Exposes one order line's data as typed properties on a partial class that derives from
' BusinessObject and implements IOrderDetail. Most values pass a field-name string to the
' inherited Getter and convert the Object it returns, and are written by passing the same name and
' the new value to Setter, so the name strings in each pair must match. Related child lists and
' linked objects are read-only properties fetched through Getter and cast with DirectCast. Three
' code properties also have a String twin that reads through Getter with an extra True argument
' and writes by resolving the text into a code object. A second group keeps values in private
' fields instead of going through Getter and Setter, and many of these are read-only flags and
' results that callers can inspect but not assign.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FacilityInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ExhibitionInfo

Namespace OrderInfo
  Partial Public Class OrderDetail
    Inherits BusinessObject
    Implements IOrderDetail

    ''' <summary>
    ''' Getter returns an Object, so DirectCast accepts only an ICode or Nothing here. Any other
    ''' runtime type raises InvalidCastException instead of being converted.
    ''' </summary>
    Public Overridable Property LineTypeCode() As ICode Implements IOrderDetail.LineTypeCode
      Get
        Return DirectCast(Getter("LineTypeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        ' Both accessors use the key "LineTypeCode". Renaming the key in one accessor but not the
        ' other would make the getter and setter refer to different fields.
        Setter("LineTypeCode", Value)
      End Set

    End Property

    ''' <summary>
    ''' String view of the same field as LineTypeCode. The getter passes True as a second argument
    ''' to Getter, which the typed property does not, and converts the result with CStr.
    ''' </summary>
    Public Property LineTypeCodeString() As String Implements IOrderDetail.LineTypeCodeString
      Get
        Return CStr(Getter("LineTypeCode", True))
      End Get
      Set(ByVal Value As String)
        ' The text is resolved through List, reached from the current LineTypeCode, and
        ' ToCodeObject turns the match into an ICode. Assigning that to the typed property means
        ' the write still ends in Setter("LineTypeCode", ...), so both views stay on one key.
        LineTypeCode = LineTypeCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property RenewalDateNextOrder() As DateTime Implements IOrderDetail.RenewalDateNextOrder
      Get
        ' CDate maps a Nothing from Getter to the default DateTime (1 January of year 1,
        ' midnight), so an unset date reads as that value rather than raising an error.
        Return CDate(Getter("RenewalDateNextOrder"))
      End Get
      Set(ByVal Value As DateTime)
        Setter("RenewalDateNextOrder", Value)
      End Set
    End Property

    Public Overridable Property RenewalDateThisOrder() As DateTime Implements IOrderDetail.RenewalDateThisOrder
      Get
        ' Same conversion as RenewalDateNextOrder. The two renewal dates are stored under separate
        ' keys, and nothing here checks their order relative to each other.
        Return CDate(Getter("RenewalDateThisOrder"))
      End Get
      Set(ByVal Value As DateTime)
        Setter("RenewalDateThisOrder", Value)
      End Set
    End Property

    Public Overridable Property OriginalOrderNumber() As String Implements IOrderDetail.OriginalOrderNumber
      Get
        ' CStr passes Nothing through as Nothing, so callers should expect a null string, not an
        ' empty one, when no value is set.
        Return CStr(Getter("OriginalOrderNumber"))
      End Get
      Set(ByVal Value As String)
        Setter("OriginalOrderNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' Read-only: the object comes from Getter and there is no setter. Callers can only work with
    ''' the instance returned and cannot replace it through this property.
    ''' </summary>
    Public Overridable ReadOnly Property OrderFundRaisingDetail() As IOrderFundRaisingDetail Implements IOrderDetail.OrderFundRaisingDetail
      Get
        Return DirectCast(Getter("OrderFundRaisingDetail"), IOrderFundRaisingDetail)
      End Get
    End Property

    Public Overridable ReadOnly Property OrderTransactions() As IARTransactions Implements IOrderDetail.OrderTransactions
      Get
        ' DirectCast to IARTransactions passes Nothing through unchanged and fails on any object
        ' that does not implement that interface.
        Return DirectCast(Getter("OrderTransactions"), IARTransactions)
      End Get
    End Property

    ''' <summary>
    ''' The three facility lists follow one pattern. Each is keyed by a string equal to the property
    ''' name and cast to its own collection interface.
    ''' </summary>
    Public Overridable ReadOnly Property FacilityOrderDetails() As IFacilityOrderDetails Implements IOrderDetail.FacilityOrderDetails
      Get
        Return DirectCast(Getter("FacilityOrderDetails"), IFacilityOrderDetails)
      End Get
    End Property

    Public Overridable ReadOnly Property FacilityOrderDetailFoods() As IFacilityOrderDetailFoods Implements IOrderDetail.FacilityOrderDetailFoods
      Get
        Return DirectCast(Getter("FacilityOrderDetailFoods"), IFacilityOrderDetailFoods)
      End Get
    End Property

    Public Overridable ReadOnly Property FacilityOrderDetailOptions() As IFacilityOrderDetailOptions Implements IOrderDetail.FacilityOrderDetailOptions
      Get
        Return DirectCast(Getter("FacilityOrderDetailOptions"), IFacilityOrderDetailOptions)
      End Get
    End Property

    Public Overridable ReadOnly Property AddressHistories() As IOrderAddressHistories Implements IOrderDetail.AddressHistories
      Get
        ' Same read-only child pattern. The key "AddressHistories" differs from the interface name
        ' IOrderAddressHistories, so the key must be kept as written if the property is renamed.
        Return DirectCast(Getter("AddressHistories"), IOrderAddressHistories)
      End Get
    End Property

    Public Overridable ReadOnly Property Badges() As IOrderDetailBadges Implements IOrderDetail.Badges
      Get
        Return DirectCast(Getter("Badges"), IOrderDetailBadges)
      End Get
    End Property

    ''' <summary>
    ''' Returns a single IOrderDetailCCInfo object rather than a collection, still read through
    ''' Getter under the key "CCInfo".
    ''' </summary>
    Public Overridable ReadOnly Property CCInfo() As IOrderDetailCCInfo Implements IOrderDetail.CCInfo
      Get
        Return DirectCast(Getter("CCInfo"), IOrderDetailCCInfo)
      End Get
    End Property

    Public Overridable ReadOnly Property MembershipAssociates() As IOrderMembershipAssociates Implements IOrderDetail.MembershipAssociates
      Get
        Return DirectCast(Getter("MembershipAssociates"), IOrderMembershipAssociates)
      End Get
    End Property

    ''' <summary>
    ''' Membership associates and membership subscriptions are separate keys and separate
    ''' collections. Nothing here links their contents.
    ''' </summary>
    Public Overridable ReadOnly Property MembershipSubscriptions() As IOrderMembershipSubscriptions Implements IOrderDetail.MembershipSubscriptions
      Get
        Return DirectCast(Getter("MembershipSubscriptions"), IOrderMembershipSubscriptions)
      End Get
    End Property

    ''' <summary>
    ''' Payment schedules are exposed read-only like the other child lists, so entries are changed
    ''' through the returned collection.
    ''' </summary>
    Public Overridable ReadOnly Property PaymentSchedules() As IOrderPaymentSchedules Implements IOrderDetail.PaymentSchedules
      Get
        Return DirectCast(Getter("PaymentSchedules"), IOrderPaymentSchedules)
      End Get
    End Property

    ''' <summary>
    ''' The three exhibition booth lists (contacts, histories, products) each have their own key and
    ''' interface.
    ''' </summary>
    Public Overridable ReadOnly Property ExhibitionBoothContacts() As IOrderExhibitionBoothContacts Implements IOrderDetail.ExhibitionBoothContacts
      Get
        Return DirectCast(Getter("ExhibitionBoothContacts"), IOrderExhibitionBoothContacts)
      End Get
    End Property

    Public Overridable ReadOnly Property ExhibitionBoothHistories() As IOrderExhibitionBoothHistories Implements IOrderDetail.ExhibitionBoothHistories
      Get
        Return DirectCast(Getter("ExhibitionBoothHistories"), IOrderExhibitionBoothHistories)
      End Get
    End Property

    Public Overridable ReadOnly Property ExhibitionBoothProducts() As IOrderExhibitionBoothProducts Implements IOrderDetail.ExhibitionBoothProducts
      Get
        Return DirectCast(Getter("ExhibitionBoothProducts"), IOrderExhibitionBoothProducts)
      End Get
    End Property

    ''' <summary>
    ''' Cast to ISubscriptionIssueFulfillments, so the object under this key must implement that
    ''' interface or the read fails.
    ''' </summary>
    Public Overridable ReadOnly Property SubscriptionIssueFulfillments() As ISubscriptionIssueFulfillments Implements IOrderDetail.SubscriptionIssueFulfillments
      Get
        Return DirectCast(Getter("SubscriptionIssueFulfillments"), ISubscriptionIssueFulfillments)
      End Get
    End Property

    Public Overridable ReadOnly Property ExhibitionSpaceCredits() As IExhibitionSpaceCredits Implements IOrderDetail.ExhibitionSpaceCredits
      Get
        Return DirectCast(Getter("ExhibitionSpaceCredits"), IExhibitionSpaceCredits)
      End Get
    End Property

    Public Overridable Property DeferredReceiptNumber() As Long Implements IOrderDetail.DeferredReceiptNumber
      Get
        ' CLng turns a Nothing from Getter into 0, so an unset receipt number reads as 0.
        Return CLng(Getter("DeferredReceiptNumber"))
      End Get
      Set(ByVal Value As Long)
        Setter("DeferredReceiptNumber", Value)
      End Set
    End Property

    Public Overridable Property DeferredCCAuthorization() As String Implements IOrderDetail.DeferredCCAuthorization
      Get
        ' The deferred authorization string and its expiry date below are stored under independent
        ' keys. Setting one does not clear or validate the other.
        Return CStr(Getter("DeferredCCAuthorization"))
      End Get
      Set(ByVal Value As String)
        Setter("DeferredCCAuthorization", Value)
      End Set
    End Property

    Public Overridable Property DeferredCCAuthExpDate() As DateTime Implements IOrderDetail.DeferredCCAuthExpDate
      Get
        ' An unset expiry reads as the default DateTime, earlier than any real date, through the
        ' same CDate conversion as the other date fields.
        Return CDate(Getter("DeferredCCAuthExpDate"))
      End Get
      Set(ByVal Value As DateTime)
        Setter("DeferredCCAuthExpDate", Value)
      End Set
    End Property

    Public Overridable Property ConfirmationDate() As DateTime Implements IOrderDetail.ConfirmationDate
      Get
        Return CDate(Getter("ConfirmationDate"))
      End Get
      Set(ByVal Value As DateTime)
        ' Written as given. No check ties it to the renewal or expiry dates.
        Setter("ConfirmationDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' Second code field with a String twin, built the same way as LineTypeCode and its string
    ''' property.
    ''' </summary>
    Public Overridable Property RecurringCode() As ICode Implements IOrderDetail.RecurringCode
      Get
        Return DirectCast(Getter("RecurringCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("RecurringCode", Value)
      End Set

    End Property

    Public Property RecurringCodeString() As String Implements IOrderDetail.RecurringCodeString
      Get
        ' Passes True as Getter's second argument, matching LineTypeCodeString and
        ' GradeCodeString.
        Return CStr(Getter("RecurringCode", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the text through the List reached from the current RecurringCode, then stores
        ' the converted ICode through the typed setter under "RecurringCode".
        RecurringCode = RecurringCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property AttendanceFlag() As Boolean Implements IOrderDetail.AttendanceFlag
      Get
        ' CBool turns a Nothing from Getter into False, so an unset attendance flag reads as not
        ' attended.
        Return CBool(Getter("AttendanceFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("AttendanceFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Third code field with a String twin. Reads and writes use the key "GradeCode".
    ''' </summary>
    Public Overridable Property GradeCode() As ICode Implements IOrderDetail.GradeCode
      Get
        Return DirectCast(Getter("GradeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("GradeCode", Value)
      End Set

    End Property

    Public Property GradeCodeString() As String Implements IOrderDetail.GradeCodeString
      Get
        Return CStr(Getter("GradeCode", True))
      End Get
      Set(ByVal Value As String)
        ' The string setter goes through GradeCode.List and ToCodeObject, then through the typed
        ' GradeCode setter, so it ends in Setter("GradeCode", ...).
        GradeCode = GradeCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ExamId() As Long Implements IOrderDetail.ExamId
      Get
        ' Converted with CLng. An unset exam id reads as 0.
        Return CLng(Getter("ExamId"))
      End Get
      Set(ByVal Value As Long)
        Setter("ExamId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Handled like the other string fields: CStr on read and no conversion on write.
    ''' </summary>
    Public Overridable Property [Password]() As String Implements IOrderDetail.Password
      Get
        Return CStr(Getter("Password"))
      End Get
      Set(ByVal Value As String)
        Setter("Password", Value)
      End Set
    End Property

    Public Overridable Property RevenueDistributionBeginDate() As DateTime Implements IOrderDetail.RevenueDistributionBeginDate
      Get
        ' An unset begin date reads as the default DateTime, through the same CDate handling as
        ' the other dates.
        Return CDate(Getter("RevenueDistributionBeginDate"))
      End Get
      Set(ByVal Value As DateTime)
        Setter("RevenueDistributionBeginDate", Value)
      End Set
    End Property

    Public Overridable Property AgencyUnitDiscount() As Decimal Implements IOrderDetail.AgencyUnitDiscount
      Get
        ' CDec turns a Nothing into 0, so an unset agency discount reads as no discount.
        Return CDec(Getter("AgencyUnitDiscount"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("AgencyUnitDiscount", Value)
      End Set
    End Property

    Public Overridable Property BlockSalesTaxFlag() As Boolean Implements IOrderDetail.BlockSalesTaxFlag
      Get
        ' Reads False when unset, through CBool on the value from Getter.
        Return CBool(Getter("BlockSalesTaxFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("BlockSalesTaxFlag", Value)
      End Set
    End Property

    Public Overridable Property LineCompleteFlag() As Boolean Implements IOrderDetail.LineCompleteFlag
      Get
        ' Stored and read as a Boolean under "LineCompleteFlag", with no side effects in either
        ' accessor.
        Return CBool(Getter("LineCompleteFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("LineCompleteFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Despite its name, this is a plain String, not an ICode, so it has no List lookup or String
    ''' twin.
    ''' </summary>
    Public Overridable Property AdvertisingMediaCode() As String Implements IOrderDetail.AdvertisingMediaCode
      Get
        Return CStr(Getter("AdvertisingMediaCode"))
      End Get
      Set(ByVal Value As String)
        Setter("AdvertisingMediaCode", Value)
      End Set
    End Property

    Public Overridable Property AdvertisingScheduleId() As String Implements IOrderDetail.AdvertisingScheduleId
      Get
        Return CStr(Getter("AdvertisingScheduleId"))
      End Get
      Set(ByVal Value As String)
        Setter("AdvertisingScheduleId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Stored as a Decimal with no range check, so values outside 0 to 100 reach Setter unchanged.
    ''' For example, 150 is stored as 150.
    ''' </summary>
    Public Overridable Property SalesCommissionPercent() As Decimal Implements IOrderDetail.SalesCommissionPercent
      Get
        Return CDec(Getter("SalesCommissionPercent"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("SalesCommissionPercent", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property HotelReservationMasters() As IHotelReservationMasters Implements IOrderDetail.HotelReservationMasters
      Get
        Return DirectCast(Getter("HotelReservationMasters"), IHotelReservationMasters)
      End Get
    End Property

    ''' <summary>
    ''' Read-only child list keyed "DetAdvertisingProductServices", cast to
    ''' IOrderDetAdvertisingProductServices.
    ''' </summary>
    Public Overridable ReadOnly Property DetAdvertisingProductServices() As IOrderDetAdvertisingProductServices Implements IOrderDetail.DetAdvertisingProductServices
      Get
        Return DirectCast(Getter("DetAdvertisingProductServices"), IOrderDetAdvertisingProductServices)
      End Get
    End Property

    Public Overridable ReadOnly Property EftInfo() As IOrderDetailEftInfo Implements IOrderDetail.EftInfo
      Get
        Return DirectCast(Getter("EftInfo"), IOrderDetailEftInfo)
      End Get
    End Property

    Public Overridable ReadOnly Property SalesReps() As IOrderDetailSalesReps Implements IOrderDetail.SalesReps
      Get
        Return DirectCast(Getter("SalesReps"), IOrderDetailSalesReps)
      End Get
    End Property

    ''' <summary>
    ''' There is no setter, so the product of a line cannot be swapped through this property.
    ''' </summary>
    Public Overridable ReadOnly Property Product() As IProduct Implements IOrderDetail.Product
      Get
        Return DirectCast(Getter("Product"), IProduct)
      End Get
    End Property

    ''' <summary>
    ''' The ship customer and ship address are read from separate keys. Nothing here checks that the
    ''' address belongs to that customer.
    ''' </summary>
    Public Overridable ReadOnly Property ShipCustomer() As ICustomer Implements IOrderDetail.ShipCustomer
      Get
        Return DirectCast(Getter("ShipCustomer"), ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property ShipAddress() As ICustomerAddress Implements IOrderDetail.ShipAddress
      Get
        Return DirectCast(Getter("ShipAddress"), ICustomerAddress)
      End Get
    End Property

    ''' <summary>
    ''' From here, most properties keep their value in a private field and never call Getter or
    ''' Setter. The ArrayList reference is stored and returned as given, so the caller and this
    ''' object share one list instance.
    ''' </summary>
    Public Overridable Property DetailQualifiedRateStructures() As ArrayList Implements IOrderDetail.DetailQualifiedRateStructures
      Get
        Return _DetailQualifiedRateStructures
      End Get
      Set(ByVal value As ArrayList)
        _DetailQualifiedRateStructures = value
      End Set
    End Property

    ''' <summary>
    ''' Field-backed Boolean. Setting it only updates the field and triggers nothing else in this
    ''' accessor.
    ''' </summary>
    Public Overridable Property IgnoreDefaultShipVia() As Boolean Implements IOrderDetail.IgnoreDefaultShipVia
      Get
        Return _IgnoreDefaultShipVia
      End Get
      Set(ByVal value As Boolean)
        _IgnoreDefaultShipVia = value
      End Set
    End Property

    ''' <summary>
    ''' Plain field-backed flag. The setter runs no proration; it only records the value.
    ''' </summary>
    Public Overridable Property IsProrationRequired() As Boolean Implements IOrderDetail.IsProrationRequired
      Get
        Return _IsProrationRequired
      End Get
      Set(ByVal value As Boolean)
        _IsProrationRequired = value
      End Set
    End Property

    ''' <summary>
    ''' Assigning BoothLength or BoothWidth does not set this flag, so it changes only when assigned
    ''' directly.
    ''' </summary>
    Public Overridable Property IsBoothSizeChanged() As Boolean Implements IOrderDetail.IsBoothSizeChanged
      Get
        Return _IsBoothSizeChanged
      End Get
      Set(ByVal value As Boolean)
        _IsBoothSizeChanged = value
      End Set
    End Property

    ''' <summary>
    ''' Field-backed flag with no side effects in either accessor.
    ''' </summary>
    Public Overridable Property IsDirectPriceUpdate() As Boolean Implements IOrderDetail.IsDirectPriceUpdate
      Get
        Return _IsDirectPriceUpdate
      End Get
      Set(ByVal value As Boolean)
        _IsDirectPriceUpdate = value
      End Set
    End Property

    ''' <summary>
    ''' The setter stores the value as given, and nothing here checks it against
    ''' IsDiscountManuallyChanged.
    ''' </summary>
    Public Overridable Property IsDiscountOverridable() As Boolean Implements IOrderDetail.IsDiscountOverridable
      Get
        Return _IsDiscountOverridable
      End Get
      Set(ByVal value As Boolean)
        _IsDiscountOverridable = value
      End Set
    End Property

    ''' <summary>
    ''' Field-backed Decimal, not read from Getter. It defaults to 0 until assigned and is not
    ''' checked against any price or total.
    ''' </summary>
    Public Overridable Property PaidAmount() As Decimal Implements IOrderDetail.PaidAmount
      Get
        Return _PaidAmount
      End Get
      Set(ByVal value As Decimal)
        _PaidAmount = value
      End Set
    End Property

    ''' <summary>
    ''' Independent of IsDiscountOverridable. Both flags can be set in any combination.
    ''' </summary>
    Public Overridable Property IsDiscountManuallyChanged() As Boolean Implements IOrderDetail.IsDiscountManuallyChanged
      Get
        Return _IsDiscountManuallyChanged
      End Get
      Set(ByVal value As Boolean)
        _IsDiscountManuallyChanged = value
      End Set
    End Property

    ''' <summary>
    ''' Kept in a private field, unlike the Getter-based dates above, so it defaults to the default
    ''' Date until assigned.
    ''' </summary>
    Public Overridable Property ActualMembershipEndDate() As Date Implements IOrderDetail.ActualMembershipEndDate
      Get
        Return _ActualMembershipEndDate
      End Get
      Set(ByVal value As Date)
        _ActualMembershipEndDate = value
      End Set
    End Property

    ''' <summary>
    ''' No setter is exposed, so callers can only read this flag.
    ''' </summary>
    Public Overridable ReadOnly Property IsRecordTypeDonation() As Boolean Implements IOrderDetail.IsRecordTypeDonation
      Get
        Return _IsRecordTypeDonation
      End Get
    End Property

    ''' <summary>
    ''' Integer with no range check. Zero or negative values are stored unchanged.
    ''' </summary>
    Public Overridable Property NoOfAssociatesAllowed() As Integer Implements IOrderDetail.NoOfAssociatesAllowed
      Get
        Return _NoOfAssociatesAllowed
      End Get
      Set(ByVal value As Integer)
        _NoOfAssociatesAllowed = value
      End Set
    End Property

    Public Overridable ReadOnly Property TranscriptCustomerControls() As ITranscriptCustomerControls Implements IOrderDetail.TranscriptCustomerControls
      Get
        ' Read through Getter like the earlier child lists, even though it sits among field-backed
        ' properties.
        Return DirectCast(Getter("TranscriptCustomerControls"), ITranscriptCustomerControls)
      End Get
    End Property

    ''' <summary>
    ''' Field-backed Decimal, separate from AgencyUnitDiscount and DisplayUnitDiscount. Setting it
    ''' does not change either of them.
    ''' </summary>
    Public Overridable Property PackageDiscount() As Decimal Implements IOrderDetail.PackageDiscount
      Get
        Return _PackageDiscount
      End Get
      Set(ByVal value As Decimal)
        _PackageDiscount = value
      End Set
    End Property

    ''' <summary>
    ''' The accessors only store and return the flag and act on it nowhere in this code.
    ''' </summary>
    Public Overridable Property PreventRecursion() As Boolean Implements IOrderDetail.PreventRecursion
      Get
        Return _PreventRecursion
      End Get
      Set(ByVal value As Boolean)
        _PreventRecursion = value
      End Set
    End Property

    Public Overridable Property CurrencyCode() As String Implements IOrderDetail.CurrencyCode
      Get
        ' Plain String read through Getter, not an ICode, so it has no List-based string setter.
        Return CStr(Getter("CurrencyCode"))
      End Get
      Set(ByVal Value As String)
        Setter("CurrencyCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Read and written under the key "BinLocation" with CStr on read.
    ''' </summary>
    Public Overridable Property BinLocation() As String Implements IOrderDetail.BinLocation
      Get
        Return CStr(Getter("BinLocation"))
      End Get
      Set(ByVal Value As String)
        Setter("BinLocation", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property CertificationDetails() As ICertificationCustomerCertifications Implements IOrderDetail.CertificationDetails
      Get
        ' Read-only, keyed "CertificationDetails" but cast to
        ' ICertificationCustomerCertifications. The key and interface names differ.
        Return DirectCast(Getter("CertificationDetails"), ICertificationCustomerCertifications)
      End Get
    End Property

    ''' <summary>
    ''' Starts a run of read-only results backed by private fields. Callers can read them but have
    ''' no setter to change them.
    ''' </summary>
    Public Overridable ReadOnly Property IsMeetingAlreadyRegistered() As Boolean Implements IOrderDetail.IsMeetingAlreadyRegistered
      Get
        Return _IsMeetingAlreadyRegistered
      End Get
    End Property

    Public Overridable ReadOnly Property IsCertificationExists() As Boolean Implements IOrderDetail.IsCertificationExists
      Get
        Return _IsCertificationExists
      End Get
    End Property

    Public Overridable ReadOnly Property IsWaitListingRequired() As Boolean Implements IOrderDetail.IsWaitListingRequired
      Get
        Return _IsWaitListingRequired
      End Get
    End Property

    ''' <summary>
    ''' ReadOnly only prevents replacing the reference. The returned ArrayList can still be modified
    ''' by callers, and the change is seen through this property.
    ''' </summary>
    Public Overridable ReadOnly Property SubstitutePoductList() As ArrayList Implements IOrderDetail.SubstitutePoductList
      Get
        Return _SubstitutePoductList
      End Get
    End Property

    Public Overridable ReadOnly Property IsBadgeCreationReqd() As Boolean Implements IOrderDetail.IsBadgeCreationReqd
      Get
        Return _IsBadgeCreationReqd
      End Get
    End Property

    Public Overridable ReadOnly Property ComponentQuantity() As Integer Implements IOrderDetail.ComponentQuantity
      Get
        ' Integer result with no setter. It defaults to 0 until set within the class.
        Return _ComponentQuantity
      End Get
    End Property

    Public Overridable ReadOnly Property IsPricingRequired() As Boolean Implements IOrderDetail.IsPricingRequired
      Get
        Return _IsPricingRequired
      End Get
    End Property

    Public Overridable ReadOnly Property IsShortPayReject() As Boolean Implements IOrderDetail.IsShortPayReject
      Get
        Return _IsShortPayReject
      End Get
    End Property

    Public Overridable ReadOnly Property IsRepeatedProductExists() As Boolean Implements IOrderDetail.IsRepeatedProductExists
      Get
        Return _IsRepeatedProductExists
      End Get
    End Property

    ''' <summary>
    ''' String result paired by name with IsRepeatedProductExists. Nothing here enforces that one is
    ''' set when the other is.
    ''' </summary>
    Public Overridable ReadOnly Property RepeatedEventName() As String Implements IOrderDetail.RepeatedEventName
      Get
        Return _RepeatedEventName
      End Get
    End Property

    Public Overridable ReadOnly Property IsSessionConflictExists() As Boolean Implements IOrderDetail.IsSessionConflictExists
      Get
        Return _IsSessionConflictExists
      End Get
    End Property

    Public Overridable ReadOnly Property IsSalesRepExists() As Boolean Implements IOrderDetail.IsSalesRepExists
      Get
        Return _IsSalesRepExists
      End Get
    End Property

    ''' <summary>
    ''' Read-only result flag, False until set within the class.
    ''' </summary>
    Public Overridable ReadOnly Property IsMeetingQuantityValid() As Boolean Implements IOrderDetail.IsMeetingQuantityValid
      Get
        Return _IsMeetingQuantityValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsFulfillStatusCodeChangeValid() As Boolean Implements IOrderDetail.IsFulfillStatusCodeChangeValid
      Get
        Return _IsFulfillStatusCodeChangeValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsIssueDefinitionValid() As Boolean Implements IOrderDetail.IsIssueDefinitionValid
      Get
        Return _IsIssueDefinitionValid
      End Get
    End Property

    ''' <summary>
    ''' Read-only, like the other validity flags in this run. Each flag is held in its own field.
    ''' </summary>
    Public Overridable ReadOnly Property IsQuantityChangeValid() As Boolean Implements IOrderDetail.IsQuantityChangeValid
      Get
        Return _IsQuantityChangeValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsProductValid() As Boolean Implements IOrderDetail.IsProductValid
      Get
        Return _IsProductValid
      End Get
    End Property

    ''' <summary>
    ''' The line number and the ParentDetail reference are stored separately. Setting one does not
    ''' update or check the other, so they can disagree.
    ''' </summary>
    Public Overridable Property ParentLineNo() As Integer Implements IOrderDetail.ParentLineNo
      Get
        Return _ParentLineNo
      End Get
      Set(ByVal value As Integer)
        _ParentLineNo = value
      End Set
    End Property

    ''' <summary>
    ''' Holds a reference to another IOrderDetail. The setter does not touch the parent's own
    ''' fields.
    ''' </summary>
    Public Overridable Property ParentDetail() As IOrderDetail Implements IOrderDetail.ParentDetail
      Get
        Return _ParentDetail
      End Get
      Set(ByVal value As IOrderDetail)
        _ParentDetail = value
      End Set
    End Property

    ''' <summary>
    ''' Read-only IProductRateCode result. Callers see whatever object is in the private field, or
    ''' Nothing if none has been set.
    ''' </summary>
    Public Overridable ReadOnly Property RateCodeItem() As IProductRateCode Implements IOrderDetail.RateCodeItem
      Get
        Return _RateCodeItem
      End Get
    End Property

    ''' <summary>
    ''' Settable field-backed flag. It does not re-evaluate PaymentSchedules when assigned.
    ''' </summary>
    Public Overridable Property IsPayFrequencyChanged() As Boolean Implements IOrderDetail.IsPayFrequencyChanged
      Get
        Return _IsPayFrequencyChanged
      End Get
      Set(ByVal value As Boolean)
        _IsPayFrequencyChanged = value
      End Set
    End Property

    ''' <summary>
    ''' Integer with no setter. It reads 0 until set within the class.
    ''' </summary>
    Public Overridable ReadOnly Property SubSystemPriority() As Integer Implements IOrderDetail.SubSystemPriority
      Get
        Return _SubSystemPriority
      End Get
    End Property

    ''' <summary>
    ''' Stores the IOrderMaster reference as given. The setter does not register this line with that
    ''' master.
    ''' </summary>
    Public Overridable Property OrderMaster() As IOrderMaster Implements IOrderDetail.OrderMaster
      Get
        Return _OrderMaster
      End Get
      Set(ByVal value As IOrderMaster)
        _OrderMaster = value
      End Set
    End Property

    Public Overridable ReadOnly Property IsBetterRateStructureAvailable() As Boolean Implements IOrderDetail.IsBetterRateStructureAvailable
      Get
        Return _IsBetterRateStructureAvailable
      End Get
    End Property

    ''' <summary>
    ''' Settable Integer with no lower bound. A negative value is stored as is.
    ''' </summary>
    Public Overridable Property AvailableQuantity() As Integer Implements IOrderDetail.AvailableQuantity
      Get
        Return _AvailableQuantity
      End Get
      Set(ByVal value As Integer)
        _AvailableQuantity = value
      End Set
    End Property

    Public Overridable ReadOnly Property IsCustomerActive() As Boolean Implements IOrderDetail.IsCustomerActive
      Get
        Return _IsCustomerActive
      End Get
    End Property

    Public Overridable ReadOnly Property IsBackOrderRequired() As Boolean Implements IOrderDetail.IsBackOrderRequired
      Get
        Return _IsBackOrderRequired
      End Get
    End Property

    ''' <summary>
    ''' Field-backed IProductPricing, separate from the read-only RateCodeItem. Assigning one leaves
    ''' the other unchanged.
    ''' </summary>
    Public Overridable Property PriceItem() As IProductPricing Implements IOrderDetail.PriceItem
      Get
        Return _PriceItem
      End Get
      Set(ByVal value As IProductPricing)
        _PriceItem = value
      End Set
    End Property

    Public Overridable ReadOnly Property IsMemberShipAlreadyPurchased() As Boolean Implements IOrderDetail.IsMemberShipAlreadyPurchased
      Get
        Return _IsMemberShipAlreadyPurchased
      End Get
    End Property

    Public Overridable ReadOnly Property IsSalesRepValid() As Boolean Implements IOrderDetail.IsSalesRepValid
      Get
        Return _IsSalesRepValid
      End Get
    End Property

    ''' <summary>
    ''' Read through Getter under "FundRaisingAppeal", separate from the OrderFundRaisingDetail key.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingAppeal() As IFundRaisingAppeal Implements IOrderDetail.FundRaisingAppeal
      Get
        Return DirectCast(Getter("FundRaisingAppeal"), IFundRaisingAppeal)
      End Get
    End Property

    Public Overridable ReadOnly Property IsExhibitionAlreadyRegistered() As Boolean Implements IOrderDetail.IsExhibitionAlreadyRegistered
      Get
        Return _IsExhibitionAlreadyRegistered
      End Get
    End Property

    Public Overridable ReadOnly Property IsBoothAvailable() As Boolean Implements IOrderDetail.IsBoothAvailable
      Get
        Return _IsBoothAvailable
      End Get
    End Property

    ''' <summary>
    ''' Field-backed String. Setting it does not change the read-only Productbooth object.
    ''' </summary>
    Public Overridable Property BoothNumber() As String Implements IOrderDetail.BoothNumber
      Get
        Return _BoothNumber
      End Get
      Set(ByVal value As String)
        _BoothNumber = value
      End Set
    End Property

    Public Overridable ReadOnly Property Productbooth() As IExhibitionProductBooth Implements IOrderDetail.Productbooth
      Get
        Return _Productbooth
      End Get
    End Property

    ''' <summary>
    ''' Length and width are separate Decimals with no check. For example, setting 10 and 8 stores
    ''' those values but does not compute an area of 80 or set IsBoothSizeChanged.
    ''' </summary>
    Public Overridable Property BoothLength() As Decimal Implements IOrderDetail.BoothLength
      Get
        Return _BoothLength
      End Get
      Set(ByVal value As Decimal)
        _BoothLength = value
      End Set
    End Property

    Public Overridable Property BoothWidth() As Decimal Implements IOrderDetail.BoothWidth
      Get
        Return _BoothWidth
      End Get
      Set(ByVal value As Decimal)
        _BoothWidth = value
      End Set
    End Property

    Public Overridable Property BoothLocation() As String Implements IOrderDetail.BoothLocation
      Get
        Return _BoothLocation
      End Get
      Set(ByVal value As String)
        _BoothLocation = value
      End Set
    End Property

    ''' <summary>
    ''' Field-backed Decimal stored as given and not combined here with BoothLength or BoothWidth.
    ''' </summary>
    Public Overridable Property BoothAdjustmentSqUnits() As Decimal Implements IOrderDetail.BoothAdjustmentSqUnits
      Get
        Return _BoothAdjustmentSqUnits
      End Get
      Set(ByVal value As Decimal)
        _BoothAdjustmentSqUnits = value
      End Set
    End Property

    Public Overridable ReadOnly Property ShowProduct() As IProduct Implements IOrderDetail.ShowProduct
      Get
        Return _ShowProduct
      End Get
    End Property

    ''' <summary>
    ''' Read-only IARReceipts held in a private field, separate from OrderTransactions, which comes
    ''' from Getter.
    ''' </summary>
    Public Overridable ReadOnly Property Receipts() As IARReceipts Implements IOrderDetail.Receipts
      Get
        Return _Receipts
      End Get
    End Property

    ''' <summary>
    ''' The Display amounts are independent fields. Nothing here derives them from each other.
    ''' </summary>
    Public Overridable Property DisplayTotalAmount() As Decimal Implements IOrderDetail.DisplayTotalAmount
      Get
        Return _DisplayTotalAmount
      End Get
      Set(ByVal value As Decimal)
        _DisplayTotalAmount = value
      End Set
    End Property

    ''' <summary>
    ''' For example, setting DisplayUnitPrice to 10 and DisplayUnitDiscount to 2 leaves
    ''' DisplayExtendedAmount and DisplayTotalAmount unchanged until they are assigned themselves.
    ''' </summary>
    Public Overridable Property DisplayUnitPrice() As Decimal Implements IOrderDetail.DisplayUnitPrice
      Get
        Return _DisplayUnitPrice
      End Get
      Set(ByVal value As Decimal)
        _DisplayUnitPrice = value
      End Set
    End Property

    Public Overridable Property DisplayUnitPriceTaxable() As Decimal Implements IOrderDetail.DisplayUnitPriceTaxable
      Get
        Return _DisplayUnitPriceTaxable
      End Get
      Set(ByVal value As Decimal)
        _DisplayUnitPriceTaxable = value
      End Set
    End Property

    Public Overridable Property DisplayUnitDiscount() As Decimal Implements IOrderDetail.DisplayUnitDiscount
      Get
        Return _DisplayUnitDiscount
      End Get
      Set(ByVal value As Decimal)
        _DisplayUnitDiscount = value
      End Set
    End Property

    ''' <summary>
    ''' Stored as given, like the other Display fields, with no recalculation from quantity, unit
    ''' price or discount in this accessor.
    ''' </summary>
    Public Overridable Property DisplayExtendedAmount() As Decimal Implements IOrderDetail.DisplayExtendedAmount
      Get
        Return _DisplayExtendedAmount
      End Get
      Set(ByVal value As Decimal)
        _DisplayExtendedAmount = value
      End Set
    End Property

  End Class

End Namespace
