' Declares an event master record whose FundRaisingEventMasterId is carried by details, forecasts
' and invitations elsewhere. Organization, location, chapter, dates, fiscal year, flags and web
' fields can be set. Read-only navigations reach the detail collection, customers, task views and
' auction items. Copy-prefixed writable properties sit beside the CopyEvent and
' ValidateEventBeforeCopy operations.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventMaster classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Lower-case long is the same keyword as Long because the language ignores case, so this id
    ''' and ConcurrencyId are 64-bit like the ids elsewhere.
    ''' </summary>
    Property FundRaisingEventMasterId() As long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property EventTypeCode() As CALNENIX.API.Core.ICode
    Property FunctionName() As String
    Property LongDescription() As String
    Property ShortDescription() As String
    Property LocationMasterCustomerId() As String
    Property LocationSubCustomerId() As Integer
    Property LocationName() As String
    Property ChapterMasterCustomerId() As String
    Property ChapterSubCustomerId() As Integer
    Property StartDate() As DateTime
    Property EndDate() As DateTime
    Property FiscalYearCode() As CALNENIX.API.Core.ICode
    Property ActiveFlag() As Boolean
    Property ApprovedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As long
    ''' <summary>
    ''' Details returns the IFundRaisingEventDetails collection. FundRaisingWalkDetail returns a
    ''' single IFundRaisingEventDetail, and WalkDetailInfo returns the
    ''' IFundRaisingEventDetailViewList form; AddNewWalk also returns IFundRaisingEventDetail.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails
    ReadOnly Property LocationCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ChapterCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FundRaisingWalkDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property ApprovalTitle() As String
    Property CopyEventName() As String
    Property CopyEventDate() As Date
    Property CopyFiscalyearList() As CALNENIX.API.Core.ICodeList
    Property CopyFiscalyear() As String
    Property CopyEventEndDate() As Date
    Property CopyTBDFlag() As Boolean
    ''' <summary>
    ''' The Formatted date and time properties are read-only Strings alongside the writable DateTime
    ''' StartDate and EndDate.
    ''' </summary>
    ReadOnly Property FormattedStartDate() As String
    ReadOnly Property FormattedStartTime() As String
    ReadOnly Property FormattedEndDate() As String
    ReadOnly Property FormattedEndTime() As String
    ReadOnly Property PrimarySearchGroupLabelName() As String
    ReadOnly Property WalkDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailViewList
    Property CopyDemographics() As Boolean
    ''' <summary>
    ''' CompletedTasks, IncompleteTasks and UnAssignedTasks all share the
    ''' IFundRaisingEventTasksViewList type.
    ''' </summary>
    ReadOnly Property CompletedTasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList
    ReadOnly Property IncompleteTasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList
    ReadOnly Property UnAssignedTasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList
    Property PrimarySearchGroup() As String
    Property LocationCity() As String
    Property LocationState() As String
    Property FunctionTheme() As String
    Property ImageUrl() As String
    ReadOnly Property HasAuctionEvents() As Boolean
    ReadOnly Property HasAuctionItems() As Boolean
    Property WebEnabledFlag() As Boolean
    ReadOnly Property AuctionItems() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems
    Property PreviousFundRaisingEventMasterId() As long
    ReadOnly Property LocationCountryCode() As String
    ''' <summary>
    ''' ValidateEventBeforeCopy returns a String, CopyEvent a Long and IsSetupComplete a Boolean.
    ''' MakeCaptain takes a Long registrant id and returns a Boolean.
    ''' </summary>
    Function ValidateEventBeforeCopy() As String
    Function IsSetupComplete() As Boolean
    Function CopyEvent() As Long
    Function AddNewWalk() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Function MakeCaptain(RegistrantID As Long) As Boolean
    ''' <summary>
    ''' This String sits apart from the ICode EventTypeCode near the top, and both can be set.
    ''' </summary>
    Property EventTypeCodeString() As String
  End Interface
End Namespace
