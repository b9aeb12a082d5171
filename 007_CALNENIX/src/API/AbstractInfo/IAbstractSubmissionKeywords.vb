Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionKeywords classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionKeywords
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes both a submission id and a keyword string, where most sibling collections here
    ''' take a single id.
    ''' </summary>
    Overloads Sub Fill(AbstractSubmissionId As long, Keyword As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword)
  End Interface
End Namespace
