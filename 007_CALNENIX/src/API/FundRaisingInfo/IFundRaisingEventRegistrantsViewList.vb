' Typed collection of registrant view rows with a shadowing indexer, a Fill taking a registrant
' id, and typed add, add-new, create and remove members.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantsViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView
    ''' <summary>
    ''' Fill takes a single registrant id even though the collection holds many rows, and how many
    ''' rows it loads is left to the implementation.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingEventRegistrantId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView)
  End Interface
End Namespace
