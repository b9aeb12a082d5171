' Declares the typed collection of file type controls, with Fill by a Long key and typed Add,
' AddNew, CreateNew and Remove.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeFileTypeControls classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeFileTypeControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base Item only for callers holding this interface. A caller typed as
    ''' IBusinessObjectCollection still gets the base member.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl
    Overloads Sub Fill(ByVal AbstractCallSubmissionTypeFileTypeControlId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl)
  End Interface
End Namespace
