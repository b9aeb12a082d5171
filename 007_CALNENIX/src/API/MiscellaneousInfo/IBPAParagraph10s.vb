' A typed collection of IBPAParagraph10 items; it is the type that IBPAExportView.BPAParagraph10s
' returns. It has a Fill and typed indexing, adding, creating and removing.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph10s classes implement.
  ''' </summary>
  Public Interface IBPAParagraph10s
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10
    ''' <summary>
    ''' The five Fill arguments match the identifying properties of IBPAParagraph10. Unlike
    ''' paragraph 12 and 3A records, there is no issue sequence.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As Date, ByVal IssueDate As Date)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10)
  End Interface
End Namespace
