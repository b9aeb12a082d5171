' Declares the typed collection returned by ITranscriptCourse.TranscriptCourseCEs. It declares no
' Fill, only typed indexing, add, create and remove.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCourseCEs classes implement.
  ''' </summary>
  Public Interface ITranscriptCourseCEs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' nIndex has no ByVal, which VB.NET treats as by value anyway.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptCourseCE
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCourseCE) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptCourseCE
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCourseCE
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCourseCE)
  End Interface
End Namespace
