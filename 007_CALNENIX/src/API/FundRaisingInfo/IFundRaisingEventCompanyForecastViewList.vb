' Declares a typed list of IFundRaisingEventCompanyForecastView rows with Fill and typed Item,
' Add, AddNew, CreateNew and Remove.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventCompanyForecastViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventCompanyForecastViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows gives this Integer-indexed Item the name for references typed as this interface. A
    ''' reference typed as IBusinessObjectCollection binds to that interface's own declarations
    ''' instead.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView
    ''' <summary>
    ''' The three parameters match, by name and type, the row properties FundRaisingEventDetailId,
    ''' MasterCustomerId and SubCustomerId.
    ''' </summary>
    Overloads Sub Fill(FundRaisingEventDetailId As Long, MasterCustomerId As String, SubCustomerId As Integer)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView)
  End Interface
End Namespace
