' Declares the typed collection of submission type instructions. Unlike most sibling collections
' it declares no Fill and no CreateNew, so only these members and those of the base interface are
' available.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeInstructions classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeInstructions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The element interface adds no members beyond IBusinessObject, so typed indexing offers only
    ''' the base element's members.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeInstruction
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeInstruction) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeInstruction
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeInstruction)
  End Interface
End Namespace
