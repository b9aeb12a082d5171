' Describes a progress report template. It holds a name, a description, an availability window,
' active and national flags, and an owning chapter keyed by a String master id and an Integer sub
' id. It also carries default merge texts, a type code and read-only audit fields.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProgressReportTemplate classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProgressReportTemplate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventProgressReportTemplateId() As Long
    Property TemplateName() As String
    Property TemplateDescription() As String
    Property AvailableBeginDate() As Date
    ''' <summary>
    ''' Implementing classes must match this property name exactly as it is spelled here.
    ''' </summary>
    Property AvailalbeEndDate() As Date
    Property ActiveFlag() As Boolean
    Property NationalFlag() As Boolean
    Property ChapterMasterCustomerId() As String
    Property ChapterSubCustomerId() As Integer
    Property DefaultMergeText1() As String
    Property DefaultMergeText2() As String
    Property TemplateTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
