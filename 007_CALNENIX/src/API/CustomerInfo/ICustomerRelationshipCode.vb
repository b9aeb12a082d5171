' Declares an editable lookup entry that pairs a relationship code with its reciprocal code under
' a RelationshipType string. It holds descriptions for both sides, a display order, and active,
' tree and parent flags. The audit dates are declared as DateTime, which VB treats as the same
' type as Date.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelationshipCode classes implement.
  ''' </summary>
  Public Interface ICustomerRelationshipCode
    Inherits CALNENIX.API.Core.IBusinessObject
    Property RelationshipType() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property DisplayOrder() As Integer
    Property RelationshipCode() As String
    Property ReciprocalCode() As String
    Property IncludeInHierarchicalTreeFlag() As Boolean
    Property RelationshipCodeIsParentCodeFlag() As Boolean
    Property RelationshipCodeDescription() As String
    Property ReciprocalCodeDescription() As String
  End Interface
End Namespace
