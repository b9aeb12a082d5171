' Describes one progress report for an event detail, built from a template id. It carries a report
' name, two merge text fields and a registration URL, plus read-only audit fields, a template
' collection and the event detail.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProgressReport classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProgressReport
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventProgressReportId() As Long
    Property FundRaisingEventProgressReportTemplateId() As Long
    Property FundRaisingEventDetailId() As Long
    Property ReportName() As String
    Property MergeText1() As String
    Property MergeText2() As String
    Property RegistrationUrl() As String
    ''' <summary>
    ''' Returns a template collection typed as IFundRaisingEventProgressReportTemplates rather than
    ''' a single template.
    ''' </summary>
    ReadOnly Property ProgressReportTemplates() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplates
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FundRaisingEventInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
  End Interface
End Namespace
