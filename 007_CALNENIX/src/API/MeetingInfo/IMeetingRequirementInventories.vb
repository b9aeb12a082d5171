' Declares typed Add, AddNew, CreateNew and Remove for IMeetingRequirementInventory items. No
' typed Item is declared, so index access comes only from IBusinessObjectCollection.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRequirementInventories classes implement.
  ''' </summary>
  Public Interface IMeetingRequirementInventories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory)
  End Interface
End Namespace
