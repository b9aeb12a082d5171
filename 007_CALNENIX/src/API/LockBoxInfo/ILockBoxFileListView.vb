' Read-only view keyed by organization, unit and file id. It exposes two typed collections for
' that key: the holding masters and the holding master info view list. No member can be set
' through this contract.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxFileListView classes implement.
  ''' </summary>
  Public Interface ILockBoxFileListView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property FileId() As Long
    ReadOnly Property LckHoldingMasters() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters
    ReadOnly Property LockBoxHoldingMasterInfoViewList() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList
  End Interface
End Namespace
