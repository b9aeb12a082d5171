' Declares the subscription settings of one product: fulfillment type, renew and cutoff windows,
' grace units, qualification-field flags, audit agency, print and digital edition flags, and issue
' scheduling. Read-only properties link it to the product, its issue collection, qualification
' masters and audit data. AutoCreateIssues and AutoCreateVolumes both return ISubscriptionIssues.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionProduct classes implement.
  ''' </summary>
  Public Interface ISubscriptionProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property FulfillmentTypeCode() As CALNENIX.API.Core.ICode
    Property RenewWindowCode() As CALNENIX.API.Core.ICode
    Property RenewWindowNumber() As Integer
    Property CutoffWindowCode() As CALNENIX.API.Core.ICode
    Property CutoffWindowNumber() As Integer
    Property SpecialShippingFlag() As Boolean
    Property StartIssueCode() As CALNENIX.API.Core.ICode
    Property DefaultGraceUnits() As Integer
    Property StartDateChngFlag() As Boolean
    Property EndDateChngFlag() As Boolean
    Property IndustryFlag() As Boolean
    Property JobTitleFlag() As Boolean
    Property JobFunctionFlag() As Boolean
    Property CompanySizeFlag() As Boolean
    Property SicCodeFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Issues is read-only, so callers change the set of issues through ISubscriptionIssues members
    ''' and cannot replace the collection.
    ''' </summary>
    ReadOnly Property Issues() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues
    ReadOnly Property QualMasters() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters
    Property UpdateTranscriptServiceDateFlag() As Boolean
    Property AuditAgencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Subsystem() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property AuditReportHistory() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistories
    ReadOnly Property AuditRegionMasters() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMasters
    ReadOnly Property IssueIntervalList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' IssueInterval is a String here, while the AutoCreate methods take the IssueInterval enum.
    ''' IssueIntervalList above is exposed beside it as an ICodeList.
    ''' </summary>
    Property IssueInterval() As String
    ReadOnly Property NextSystemIssueId() As Integer
    Property NextIssueDate() As Date
    ReadOnly Property IsIssueBased() As Boolean
    ReadOnly Property IsVolumeBased() As Boolean
    ''' <summary>
    ''' Unlike Issues, this ISubscriptionIssues property is settable. SetIssueStartAndEndDateList is
    ''' declared beside it and takes an optional IsSingleIssueSale that defaults to False.
    ''' </summary>
    Property IssueStartAndEndDateList() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues
    Property ICNCode() As String
    Property DigitalEditionFlag() As Boolean
    Property PrintEditionFlag() As Boolean
    Property FieldServed() As String
    Property ShippingLocation() As CALNENIX.API.Core.ICode
    Property ShippingCountry() As CALNENIX.API.Core.ICode
    Property UseCentralQualificationDataFlag() As Boolean
    Property ProvideEmailAlertOptOut() As Boolean
    Property FrequencyCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' VB names are case-insensitive, so LastFulfilledIssueDate reaches this same read-only
    ''' property.
    ''' </summary>
    ReadOnly Property LastFulFilledIssueDate() As Date
    ''' <summary>
    ''' An omitted IssueStartDate arrives as Nothing, which for Date is DateTime.MinValue, so an
    ''' implementation detects the omission by comparing with that value. An omitted MailOffsetDays
    ''' arrives as -1 and an omitted IsBusinessDay as False.
    ''' </summary>
    Function AutoCreateIssues(ByVal NoOfIssues As Integer, ByVal IssueInterval As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.IssueInterval, ByVal StartIssue As Integer, Optional ByVal IssueStartDate As Date = Nothing, Optional ByVal MailOffsetDays As Integer = -1, Optional ByVal IsBusinessDay As Boolean = False) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues
    ''' <summary>
    ''' When omitted, StartVolumeNo and MailOffsetDays both arrive as -1, and VolumeStartDate
    ''' arrives as DateTime.MinValue.
    ''' </summary>
    Function AutoCreateVolumes(ByVal NoOfVolumes As Integer, ByVal IssuesPerVolume As Integer, ByVal IssueInterval As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.IssueInterval, Optional ByVal VolumeStartDate As Date = Nothing, Optional ByVal MailOffsetDays As Integer = -1, Optional ByVal StartVolumeNo As Integer = -1) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues
    Function CreateAuditRegionMaster(ByVal AuditRegionCode As String, ByVal Description As String, ByVal AuditRegionBreakCode As String) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster
    Function AlternateDigitalProductExists() As Boolean
    ''' <summary>
    ''' Returns a non-generic Hashtable, so callers cast both its keys and values.
    ''' </summary>
    Function GetUSAHolidays(ByVal Year As Integer) As Hashtable
    Function AlternatePrintProductExists() As Boolean
    Sub SetIssueStartAndEndDateList(Optional ByVal IsSingleIssueSale As Boolean = False)
    ''' <summary>
    ''' The square brackets only escape the identifiers. These names are not reserved words, so
    ''' callers write AuditAgencyCodeString and the others without brackets.
    ''' </summary>
    Property [AuditAgencyCodeString]() As String
    Property [FulfillmentTypeCodeString]() As String
    Property [CutoffWindowCodeString]() As String
    Property [StartIssueCodeString]() As String
  End Interface
End Namespace
