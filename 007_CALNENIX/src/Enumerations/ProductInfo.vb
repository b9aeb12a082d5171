Namespace Enumerations.ProductInfo
  ''' <summary>
  ''' Product enumerations. A module, so its enums are also reached as Enumerations.ProductInfo.<name>.
  ''' </summary>
  Public Module ProductInfoEnumerations
    ''' <summary>
    ''' Date problem reported by InvalidDateIssue.
    ''' </summary>
    Public Enum InvalidDateissueType
      None
      AvailableDate
      BeginDateIsLessThenAvailableDate
      BeginDateIsRequired
      BeginDateLessThanProductAvailableDate
      BeginDateLTProductAvailableDate
      BeginDateOverlapsExistingShippingEndDate
      BeginGTEEndDate
      CannotBeEmpty
      DateRangeCannotOverlap
      EffectiveEndDateMustBeGreaterThanEffectiveBeginDate
      EffectiveEndDateMustBeLessThanEffectiveBeginDate
      EndBeforeBeginYear
      EndDateBeforeBeginDate
      EndDateIsLessThenBeginDate
      EndDateLessThanBeginDate
      iBEGIN_DATE_LESS_AVAILABLE_DATE_ISSUE
      idAvailableDateCannotBeGreaterThanPriceChangeEffectiveDate
      idBeginDateCannotBeBeforeAvailableDate
      idBeginDateCannotBeNull
      idBeginDateGreaterThanEndDate
      iEND_DATE_LESS_BEGIN_DATE_ISSUE
      IncomeEndDateGreaterThanExpiryDate
      IncomeEndDateLessThanBeginDate
      InvalidBeginDate
      InvalidBeginDateIssue
      InvalidBeginDateLessThanProductAvailableDate
      InvalidDate
      InvalidDateIssue
      InvalidEndDate
      InvalidExpirationsDate
      InvalidIncDateOverlap
      InvalidPriceBeginDate
      InvalidRelBeginDate
      InvalidStartDate
      InvalidValidThruDateIssue
      iOFFSET_NO_END_DATE_LISTED_ISSUE
      OTBAvailableDate
      OverlappedDates
      OverlappingDate
      OverlapsExistingShipping
      PreOrderAvailableDate
      RevDistMasteRecord
      StartDateGTExpirationDate
      StartDatePRAvailableDate
      StartEndDatesCrossed
    End Enum

    ''' <summary>
    ''' Interval between subscription issues: days for Daily, Weekly and Semimonth.
    ''' </summary>
    Public Enum IssueInterval
      Daily = 1
      Weekly = 7
      Semimonth = 15
    End Enum

    ''' <summary>
    ''' Media of a subscription product created with a copy.
    ''' </summary>
    Public Enum SubscriptionMedia
      None = 0
      Digital = 1
      Print = 2
      Both = 3
      Order = None
      PAYSUP = None
    End Enum

    ''' <summary>
    ''' Group of orders shown in shipping maintenance.
    ''' </summary>
    Public Enum ShippingMaintenanceOrderType
      Awaiting_Invoice
      Awaiting_Pack_Slip
      Exception_Orders
      NoPackingSlip
      PackingSlipButNotInvoiced
      ReadyForShipping
      Reprint_Invoices
      Shipped
    End Enum

    ''' <summary>
    ''' Shipment status of an item in shipping maintenance.
    ''' </summary>
    Public Enum ShippingMaintenanceItemShipmentStatus
      Awaiting_Back_Order
      Awaiting_Ship_Confirmation
      Shipped
    End Enum
  End Module
End Namespace
