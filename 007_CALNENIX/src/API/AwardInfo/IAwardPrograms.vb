' Declares the typed collection of award programs. It has a typed indexer, a Fill that takes an
' award id, and typed add, create and remove members. It also has two CopyAward overloads, each
' taking a source program and a target program.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardPrograms classes implement.
  ''' </summary>
  Public Interface IAwardPrograms
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgram
    Overloads Sub Fill(ByVal AwardId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgram) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgram
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgram
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgram)
    ''' <summary>
    ''' Copy options arrive as a NameValueCollection of string keys and values. The second overload
    ''' also takes the target program id as a Long.
    ''' </summary>
    Overloads Sub CopyAward(ByVal SourceProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal TargetProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal args As System.Collections.Specialized.NameValueCollection)
    Overloads Sub CopyAward(ByVal SourceProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal TargetProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal args As System.Collections.Specialized.NameValueCollection, ByVal TargetProgramId As Long)
  End Interface
End Namespace
