' Declares the typed collection of transcript courses, each of which exposes its course CE
' records.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCourses classes implement.
  ''' </summary>
  Public Interface ITranscriptCourses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    ''' <summary>
    ''' Fill takes three Strings in the order OrganizationId, OrganizationUnitId, CourseCode,
    ''' matching the String type of ITranscriptCourse.CourseCode. The compiler does not check their
    ''' order.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, CourseCode As String)
    Overloads Function Add(Item As CALNENIX.API.TranscriptInfo.ITranscriptCourse) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    Overloads Sub Remove(Item As CALNENIX.API.TranscriptInfo.ITranscriptCourse)
  End Interface
End Namespace
