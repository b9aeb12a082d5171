' Declares a typed collection of author submission rows. It is filled from one author link id, and
' its items are typed as IAbstractAuthorSubmissionsView.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractAuthorSubmissionsViewList classes implement.
  ''' </summary>
  Public Interface IAbstractAuthorSubmissionsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows the base collection's indexer so that callers get the typed view rather than a
    ''' general business object.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView
    Overloads Sub Fill(ByVal AbstractSubmissionAuthorId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView
  End Interface
End Namespace
