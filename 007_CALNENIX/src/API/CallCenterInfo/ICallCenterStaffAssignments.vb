' Declares a typed collection of staff assignments with a shadowed indexer returning
' ICallCenterStaffAssignment and typed add, create and remove members.
Namespace API.CallCenterInfo
  ''' <summary>
  ''' The members that the CallCenterStaffAssignments classes implement.
  ''' </summary>
  Public Interface ICallCenterStaffAssignments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment
    Overloads Function Add(ByVal Item As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment) As Integer
    Overloads Function AddNew() As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment
    Function CreateNew() As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment)
  End Interface
End Namespace
