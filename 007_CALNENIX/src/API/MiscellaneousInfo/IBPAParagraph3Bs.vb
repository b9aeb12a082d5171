' Collection contract for IBPAParagraph3B rows. Besides the typed indexer, add, create and remove
' members, it adds a Fill that takes six key values.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3Bs classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3Bs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3B
    ''' <summary>
    ''' The parameters mirror IBPAParagraph3B's OrganizationId, OrganizationUnitId, Publication,
    ''' StatementDate, IssueSeq and QualificationMethodCode, though the code arrives as a String
    ''' rather than an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As DateTime, ByVal IssueSeq As Int64, ByVal QualificationMethodCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3B) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3B
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3B
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3B)
  End Interface
End Namespace
