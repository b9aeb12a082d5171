' Defines a flat view row of an account pair: subsystem and purpose, and for each side the
' account, description, company number and account class with its description.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLARPplAccountView classes implement.
  ''' </summary>
  Public Interface IGLARPplAccountView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ARAccount() As String
    ReadOnly Property ARAccountDescription() As String
    ReadOnly Property ARCompanyNumber() As String
    ''' <summary>
    ''' Only the AR side's class is an ICode; the Ppl side's class is a String.
    ''' </summary>
    ReadOnly Property AccountClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ARAccountClassDescription() As String
    ReadOnly Property PplAccount() As String
    ReadOnly Property PplAccountDescription() As String
    ReadOnly Property PplCompanyNumber() As String
    ReadOnly Property PplAccountClass() As String
    ReadOnly Property PplAccountClassDescription() As String
    ReadOnly Property Purpose() As String
    ''' <summary>
    ''' ActiveFlag is the only member with a setter; all the others are read-only.
    ''' </summary>
    Property ActiveFlag() As Boolean
  End Interface
End Namespace
