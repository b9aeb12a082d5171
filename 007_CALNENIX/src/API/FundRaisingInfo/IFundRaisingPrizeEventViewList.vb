' Declares a typed collection of prize event rows, with no Fill method of its own.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingPrizeEventViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingPrizeEventViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides every base Item, so list(i) returns the typed row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingPrizeEventView
    ''' <summary>
    ''' Overloads hides only by signature, so base members of the same name with other parameters
    ''' stay reachable.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingPrizeEventView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingPrizeEventView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingPrizeEventView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingPrizeEventView)
  End Interface
End Namespace
