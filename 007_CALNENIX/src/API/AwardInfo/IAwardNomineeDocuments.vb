' Typed document collection on IBusinessObjectCollection whose Fill takes a Long document id. The
' indexer, Add, AddNew, CreateNew and Remove all use IAwardNomineeDocument, and Add returns an
' Integer.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeDocuments classes implement.
  ''' </summary>
  Public Interface IAwardNomineeDocuments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeDocument
    Overloads Sub Fill(AwardNomineeDocumentId As Long)
    Overloads Function Add(Item As CALNENIX.API.AwardInfo.IAwardNomineeDocument) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeDocument
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeDocument
    Overloads Sub Remove(Item As CALNENIX.API.AwardInfo.IAwardNomineeDocument)
  End Interface
End Namespace
