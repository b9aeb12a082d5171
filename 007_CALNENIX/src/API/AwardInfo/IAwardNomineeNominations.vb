' Collection contract for IAwardNomineeNomination items on IBusinessObjectCollection, whose Fill
' takes a Long nomination id. The indexer, Add, AddNew, CreateNew and Remove are redeclared with
' the nomination type.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeNominations classes implement.
  ''' </summary>
  Public Interface IAwardNomineeNominations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeNomination
    Overloads Sub Fill(ByVal AwardNomineeNominationId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeNomination) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeNomination
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeNomination
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeNomination)
    ''' <summary>
    ''' SetDeletableFiles takes a file name and an upload subfolder, the same pair of values that
    ''' IAwardNomineeDocument exposes as ActualFileName and UploadSubFolder.
    ''' </summary>
    Sub SetDeletableFiles(ByVal ActualFileName As String, ByVal UploadSubFolder As String)
  End Interface
End Namespace
