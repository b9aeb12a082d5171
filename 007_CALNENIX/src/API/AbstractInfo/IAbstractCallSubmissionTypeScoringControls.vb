' Declares the typed collection of scoring controls, with Fill by a Long key and typed Add,
' AddNew, CreateNew and Remove.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeScoringControls classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeScoringControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl
    ''' <summary>
    ''' Overloads adds this Fill beside any base Fill that has other parameters; it does not hide
    ''' them.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractCallSubmissionTypeScoringControlId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl)
  End Interface
End Namespace
