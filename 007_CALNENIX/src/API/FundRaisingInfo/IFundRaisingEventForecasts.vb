' Declares a typed collection of IFundRaisingEventForecast records; IFundRaisingEventDetail
' returns it for both EventForecasts and EventCompanyForecasts.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventForecasts classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventForecasts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast
    ''' <summary>
    ''' Fill takes a Long named FundRaisingEventForecastingId, matching the key property on each
    ''' forecast, rather than a detail id.
    ''' </summary>
    Overloads Sub Fill(FundRaisingEventForecastingId As Long)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast)
  End Interface
End Namespace
