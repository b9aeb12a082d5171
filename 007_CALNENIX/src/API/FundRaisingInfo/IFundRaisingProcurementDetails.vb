' Declares the typed collection contract for procurement details, so indexing, adding, creating
' and removing use IFundRaisingProcurementDetail rather than the base element type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementDetails classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail
    ''' <summary>
    ''' This Fill overload takes a single Long, the procurement detail id, as its only argument.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingProcurementDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail)
  End Interface
End Namespace
