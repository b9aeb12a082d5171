' Exposes a view joining a household member to one of its relationships. It carries the member
' keys and name, the relationship identifiers, and the type, code and reciprocal-code
' descriptions. It also has the related party's name, a date range and an active flag. Every
' member declared here is read-only, so callers of this interface can only read it.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdMemberRelationshipView classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdMemberRelationshipView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property CustomerHouseholdMemberId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property CustomerRelationshipId() As String
    ReadOnly Property RelationshipTypeDescription() As String
    ReadOnly Property RelationshipCodeDescription() As String
    ReadOnly Property ReciprocalCodeDescription() As String
    ReadOnly Property RelatedName() As String
    ReadOnly Property BeginDate() As Date
    ReadOnly Property EndDate() As Date
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property RelationshipCode() As String
    ReadOnly Property ReciprocalCode() As String
    ReadOnly Property RelationshipType() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
