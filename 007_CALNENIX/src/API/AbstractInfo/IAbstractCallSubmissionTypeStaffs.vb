' Declares the typed collection of staff entries for a submission type.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeStaffs classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeStaffs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaff
    ''' <summary>
    ''' Fill takes one Long key by value. The typed Add, AddNew, CreateNew and Remove below take or
    ''' return IAbstractCallSubmissionTypeStaff through this interface.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractCallSubmissionTypeStaffId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaff) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaff
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaff
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaff)
  End Interface
End Namespace
