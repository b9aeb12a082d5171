' Typed collection of ILockBoxFileListView items. Its Fill takes the same three values each item
' exposes as its key: organization, unit and file id. Add, AddNew, CreateNew and Remove are
' narrowed to that item type.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxFileListViewList classes implement.
  ''' </summary>
  Public Interface ILockBoxFileListViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, FileId As Long)
    Overloads Function Add(Item As CALNENIX.API.LockBoxInfo.ILockBoxFileListView) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxFileListView
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxFileListView
    Overloads Sub Remove(Item As CALNENIX.API.LockBoxInfo.ILockBoxFileListView)
  End Interface
End Namespace
