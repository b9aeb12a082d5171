' Links a moves plan type, by organization, unit and MovesPlanType string, to a product type code
' held both as an ICode and as a String.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTypeGiftType classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTypeGiftType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MovesPlanType() As String
    ''' <summary>
    ''' The Fill method of IFundRaisingMovesPlanTypeGiftTypes takes this code as a String.
    ''' </summary>
    Property ProductTypeCode() As CALNENIX.API.Core.ICode
    Property ProductTypeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
