' Typed collection of submission text blocks; these parameters omit ByVal, which is the Visual
' Basic default, so they behave the same as the ByVal parameters in the sibling collection
' interfaces.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionTextBlocks classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionTextBlocks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlock
    Overloads Sub Fill(AbstractSubmissionTextBlockId As Long)
    Overloads Function Add(Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlock) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlock
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlock
    Overloads Sub Remove(Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlock)
  End Interface
End Namespace
