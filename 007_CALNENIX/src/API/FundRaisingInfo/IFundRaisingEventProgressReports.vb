' Typed collection of progress reports with a shadowing indexer, a Fill by report id, and typed
' add, add-new, create and remove members.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProgressReports classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProgressReports
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport
    ''' <summary>
    ''' Unlike the other Fill declarations, this parameter has no ByVal keyword, but VB still passes
    ''' it by value by default.
    ''' </summary>
    Overloads Sub Fill(FundRaisingEventProgressReportId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport)
  End Interface
End Namespace
