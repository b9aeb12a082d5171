' A typed collection of IBPAAddDrop items. It adds a wide Fill along with typed indexing, adding,
' creating and removing.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAAddDrops classes implement.
  ''' </summary>
  Public Interface IBPAAddDrops
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAAddDrop
    ''' <summary>
    ''' Fill filters on nine values: a Long job id, organization and unit ids, a publication, a
    ''' statement date, a Long issue sequence, a master customer id, an Integer sub customer id, and
    ''' an AddDrop string.
    ''' </summary>
    Overloads Sub Fill(ReportingJobId As Long, OrganizationId As String, OrganizationUnitId As String, Publication As String, StatementDate As Date, IssueSeq As Long, MasterCustomerId As String, SubCustomerId As Integer, AddDrop As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAAddDrop) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAAddDrop
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAAddDrop
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAAddDrop)
  End Interface
End Namespace
