' Declares the typed collection of disclosure question controls, layered on
' IBusinessObjectCollection.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeDisclosureQuestionControls classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeDisclosureQuestionControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl
    ''' <summary>
    ''' Overloads keeps any base Fill with other parameters callable beside this one, which takes a
    ''' Long key by value.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractCallSubmissionTypeDisclosureQuestionControlId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl) As Integer
    ''' <summary>
    ''' AddNew and CreateNew both return a typed control. The interface does not say how they
    ''' differ, so check the implementation before choosing one.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
  End Interface
End Namespace
