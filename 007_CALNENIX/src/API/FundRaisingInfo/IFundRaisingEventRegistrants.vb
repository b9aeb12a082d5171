' Typed collection of registrants with a shadowing indexer, typed add, add-new, create and remove
' members, and MoveWalker.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrants classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrants
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)
    ''' <summary>
    ''' MoveWalker takes a registrant id and returns a Long, but the contract does not say what that
    ''' number identifies, so check the implementation before using it.
    ''' </summary>
    Function MoveWalker(ByVal RegistrantID As Long) As Long
  End Interface
End Namespace
