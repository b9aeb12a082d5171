' Read-only row relating a registrant to a related registrant or customer for a named event, with
' the relative's name parts and relationship codes. Every member is a getter, so callers read
' these values but cannot set them through this interface.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRelationshipView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRelationshipView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property RegistrantId() As String
    ReadOnly Property RelatedRegistrantId() As String
    ReadOnly Property RelatedCustomerId() As String
    ReadOnly Property RelatedSubId() As Integer
    ReadOnly Property FamilyMemberName() As String
    ReadOnly Property NamePrefix() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property MiddleName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property RelationshipType() As String
    ''' <summary>
    ''' RelationshipCode and ReciprocalCode are plain Strings here, not ICode values.
    ''' </summary>
    ReadOnly Property RelationshipCode() As String
    ReadOnly Property ReciprocalCode() As String
    ReadOnly Property EventName() As String
  End Interface
End Namespace
