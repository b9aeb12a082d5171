' Declares the typed collection of product links over IBusinessObjectCollection.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeProductLinks classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeProductLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink
    ''' <summary>
    ''' Fill takes one Long key ByVal, so it can't change the caller's variable. Add, AddNew,
    ''' CreateNew and Remove all work with the typed link.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractCallSubmissionTypeProductLinkId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink)
  End Interface
End Namespace
