' Declares a typed collection of IFundRaisingEventDetailView items on IBusinessObjectCollection,
' with Fill and typed Item, Add, AddNew, CreateNew and Remove.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventDetailViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventDetailViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView
    ''' <summary>
    ''' Fill takes one Long named FundRaisingEventDetailId, the same key type each view exposes
    ''' under that name.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingEventDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView)
  End Interface
End Namespace
