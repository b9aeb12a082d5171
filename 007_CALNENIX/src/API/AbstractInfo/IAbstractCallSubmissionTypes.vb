' Declares typed add and remove members for a submission type collection. No typed indexer is
' declared, so reading an item by position uses the member inherited from
' IBusinessObjectCollection.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypes classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Overloads, unlike Shadows, leaves any same-named inherited members visible beside this typed
    ''' one.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
  End Interface
End Namespace
