' One requirement option on a product: code and subcode each as an ICode and as a String, a flag
' for defaulting into orders, comments and read-only audit fields.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityProductOption classes implement.
  ''' </summary>
  Public Interface IFacilityProductOption
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property RequirementCode() As CALNENIX.API.Core.ICode
    Property RequirementCodeString() As String
    Property RequirementSubcode() As CALNENIX.API.Core.ICode
    Property RequirementSubcodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property DefaultIntoOrdersFlag() As Boolean
    Property Comments() As String
  End Interface
End Namespace
