' Typed collection of nominee recognitions layered on IBusinessObjectCollection, so items are
' read, added, created and removed as IAwardNomineeRecognition.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeRecognitions classes implement.
  ''' </summary>
  Public Interface IAwardNomineeRecognitions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so indexing through this interface returns
    ''' IAwardNomineeRecognition; a reference typed as the base interface still reaches the base
    ''' member.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeRecognition
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeRecognition) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeRecognition
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeRecognition
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeRecognition)
  End Interface
End Namespace
