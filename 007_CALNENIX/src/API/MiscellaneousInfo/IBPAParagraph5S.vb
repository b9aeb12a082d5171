' Collection contract for IBPAParagraph5 rows with a typed indexer, Add, AddNew, CreateNew, Remove
' and a five-key Fill.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph5S classes implement.
  ''' </summary>
  Public Interface IBPAParagraph5S
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5
    ''' <summary>
    ''' The five parameters match the IBPAParagraph5 properties OrganizationId, OrganizationUnitId,
    ''' Publication, StatementDate and RowNumber, including RowNumber's Decimal type.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As Date, ByVal RowNumber As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5)
  End Interface
End Namespace
