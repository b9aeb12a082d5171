' Declares the typed collection contract for submission files, the type of
' IAbstractSubmission.AbstractSubmissionFiles. It has a typed indexer, a Fill by Long, and typed
' add and remove members.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionFiles classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionFiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows gives a typed indexer through this interface, while code holding the base collection
    ''' type gets the inherited one.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionFile
    Overloads Sub Fill(ByVal AbstractSubmissionFileId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionFile) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionFile
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionFile
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionFile)
  End Interface
End Namespace
