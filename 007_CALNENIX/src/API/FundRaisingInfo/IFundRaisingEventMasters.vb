' Declares the typed collection contract for event master objects. It adds a Fill by identifier
' and typed add, add-new, create and remove members to the base business-object collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventMasters classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes a single Long identifier; what it loads for that id, and whether it clears
    ''' existing items first, is up to the implementing class.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingEventMasterId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster)
  End Interface
End Namespace
