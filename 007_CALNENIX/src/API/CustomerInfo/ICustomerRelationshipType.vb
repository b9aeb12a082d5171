' Declares an editable lookup entry for a relationship type, with a display order, hierarchical,
' employment, system and active flags, a ForRecordType string and a description. Codes returns an
' ICustomerRelationshipCodes collection and cannot be set, and the audit fields are read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelationshipType classes implement.
  ''' </summary>
  Public Interface ICustomerRelationshipType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property RelationshipType() As String
    Property DisplayOrder() As Integer
    Property HierarchicalFlag() As Boolean
    Property EmploymentFlag() As Boolean
    Property ForRecordType() As String
    Property ActiveFlag() As Boolean
    Property Description() As String
    Property SystemFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Codes() As CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes
    Property FndSphereOfInfluenceFlag() As Boolean
  End Interface
End Namespace
