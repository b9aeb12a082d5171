' Declares the typed collection of review process emails, the type returned by a process step's
' read-only emails property. No Fill is declared here.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewProcessEmails classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewProcessEmails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item, so this indexer returns the typed email only for callers
    ''' holding this interface.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail)
  End Interface
End Namespace
