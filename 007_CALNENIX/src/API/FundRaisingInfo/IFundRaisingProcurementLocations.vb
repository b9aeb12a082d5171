' Declares the typed collection contract for procurement locations, so every typed member works
' with IFundRaisingProcurementLocation instead of the base element type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementLocations classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementLocations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes a single Long location id as its only argument.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingProcurementLocationId As Long)
    ''' <summary>
    ''' Shadows hides any inherited Item, so an index returns a location directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation)
  End Interface
End Namespace
