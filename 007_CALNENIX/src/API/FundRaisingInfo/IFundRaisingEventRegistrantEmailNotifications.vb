' Typed collection of registrant email notifications with a shadowing indexer and typed add,
' add-new, create and remove members. Unlike several sibling collections, it has no Fill.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantEmailNotifications classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantEmailNotifications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer for callers using this interface, so it returns the typed
    ''' notification for an Integer index.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification)
  End Interface
End Namespace
