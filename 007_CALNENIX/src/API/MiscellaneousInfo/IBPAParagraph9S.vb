' Collection contract for IBPAParagraph9 rows with a typed indexer, Add, AddNew, CreateNew, Remove
' and a Fill taking five key values.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph9S classes implement.
  ''' </summary>
  Public Interface IBPAParagraph9S
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph9
    ''' <summary>
    ''' The parameters match IBPAParagraph9's OrganizationId, OrganizationUnitId, Publication,
    ''' StatementDate and CirculationClaimYear; IssueSeq and the audit agency code are not among
    ''' them.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As Date, ByVal CirculationClaimYear As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph9) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph9
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph9
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph9)
  End Interface
End Namespace
