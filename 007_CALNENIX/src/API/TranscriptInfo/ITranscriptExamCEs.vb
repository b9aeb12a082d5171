' Typed collection contract for exam credit entries. The indexer and the add, create and remove
' members are all typed to ITranscriptExamCE, and Fill is keyed by four strings.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptExamCEs classes implement.
  ''' </summary>
  Public Interface ITranscriptExamCEs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited default Item by name, so indexing through this interface returns
    ''' ITranscriptExamCE with no cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptExamCE
    ''' <summary>
    ''' Fill takes the credit type as a String, while the entry itself exposes it as an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ExamCode As String, ByVal CECreditTypeCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExamCE) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptExamCE
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptExamCE
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExamCE)
  End Interface
End Namespace
