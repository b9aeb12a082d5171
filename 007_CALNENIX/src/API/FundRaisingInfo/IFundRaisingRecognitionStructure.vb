' Defines a recognition structure record. Its key and descriptive fields are settable and scoped
' by organization and organization unit, its audit stamps and concurrency value are read-only, and
' its campaigns, funds and levels are read-only child collections typed by other interfaces of
' this namespace.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingRecognitionStructure classes implement.
  ''' </summary>
  Public Interface IFundRaisingRecognitionStructure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property LifetimeFlag() As Boolean
    Property AlwaysProcessFlag() As Boolean
    Property QualifyingMonths() As Integer
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so code using
    ''' this interface can read them but never assign them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Campaigns() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns
    ReadOnly Property Funds() As CALNENIX.API.FundRaisingInfo.IFundRaisingFunds
    ReadOnly Property Levels() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevels
    Property RecognitionStructure() As String
  End Interface
End Namespace
