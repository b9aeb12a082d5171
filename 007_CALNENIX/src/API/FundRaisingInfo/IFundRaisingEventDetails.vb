' Declares a typed collection of writable IFundRaisingEventDetail objects;
' IFundRaisingEventMaster.Details returns this type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventDetails classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows lets this Integer-indexed Item return IFundRaisingEventDetail for references typed
    ''' as this interface. Through the base interface, the base declaration applies.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Overloads Sub Fill(ByVal FundRaisingEventDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
  End Interface
End Namespace
