' Declares the typed collection contract for procurements and adds a batch approval operation over
' several procurement ids.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurements classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurements
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal FundRaisingProcurementId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement) As Integer
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement)
    ''' <summary>
    ''' The ids arrive in an untyped ArrayList and the option as a free string, so the compiler
    ''' checks neither.
    ''' </summary>
    Sub ProcessApproval(ByVal ProcessOption As String, ByVal ProcurementIdArray As ArrayList)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement
  End Interface
End Namespace
