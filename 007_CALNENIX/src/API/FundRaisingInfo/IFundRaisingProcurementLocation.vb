Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementLocation classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementLocation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProcurementLocationId As Long
    Property LocationName As String
  End Interface
End Namespace
