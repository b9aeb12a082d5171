' Declares the typed collection of IGLProductAccountDefault rows. Fill loads it from an
' organization, an organization unit and a subsystem, all passed as Strings.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLProductAccountDefaults classes implement.
  ''' </summary>
  Public Interface IGLProductAccountDefaults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base Item by name, so indexing yields IGLProductAccountDefault without
    ''' a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Subsystem As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault)
  End Interface
End Namespace
