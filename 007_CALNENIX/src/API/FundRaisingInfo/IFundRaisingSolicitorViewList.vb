' Defines the collection of solicitor view rows with Add, AddNew, CreateNew and Remove typed to
' IFundRaisingSolicitorView. Unlike IFundRaisingSolicitors, it declares no typed indexer and no
' Fill.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitorViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitorViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' A parameter with no modifier is passed ByVal in Visual Basic, the same as the explicit ByVal
    ''' used elsewhere.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorView
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorView)
  End Interface
End Namespace
