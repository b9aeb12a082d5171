' Declares the typed collection contract for text block control items on top of
' IBusinessObjectCollection, so callers get and pass IAbstractCallSubmissionTypeTextBlockControl
' values without casting.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeTextBlockControls classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeTextBlockControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer for calls made through this interface. Code that holds
    ''' only the base collection type sees the inherited indexer instead.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl)
  End Interface
End Namespace
