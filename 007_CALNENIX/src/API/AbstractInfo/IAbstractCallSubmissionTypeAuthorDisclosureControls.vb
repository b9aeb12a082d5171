' Declares a typed collection of author-disclosure controls on top of IBusinessObjectCollection.
' It adds typed indexing, loading by one key, and add, create and remove members for this element
' type.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeAuthorDisclosureControls classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeAuthorDisclosureControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write coll(i). Shadows hides the base Item, so access through this
    ''' interface returns the typed control.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl
    Overloads Sub Fill(ByVal AbstractCallSubmissionTypeAuthorDisclosureControlId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl)
  End Interface
End Namespace
