Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelationship classes implement.
  ''' </summary>
  Public Interface ICustomerRelationship
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerRelationshipId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RelatedMasterCustomerId() As String
    Property RelatedSubCustomerId() As Integer
    Property RelatedName() As String
    Property ReciprocalId() As Long
    Property BeginDate() As Date
    Property EndDate() As Date
    Property PrimaryEmployerFlag() As Boolean
    Property FullTimeFlag() As Boolean
    Property JobFunctionCode() As CALNENIX.API.Core.ICode
    Property SupervisorName() As String
    Property PrimaryContactFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property RelatedCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerRecordType() As String
    ReadOnly Property AllRelationshipTypes() As CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes
    ReadOnly Property RelationshipCodes() As CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes
    Property IsEntryAutoCreated() As Boolean
    Property RelationshipCode() As CALNENIX.API.Core.ICode
    Property RelationshipType() As CALNENIX.API.Core.ICode
    Property ReciprocalCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RelationshipTypeFilteredList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property EndDateString() As String
    Property Comments() As String
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property PrimaryFamilyContact() As String
    ReadOnly Property RelationshipTypeDescription() As String
    ReadOnly Property ReciprocalCodeDescription() As String
    Property AdditionalRequests() As CALNENIX.Interfaces.IRequestSet
    Property UpdateReciprocalRelationshipRequest() As CALNENIX.Interfaces.IRequest
    Property IsRelationshipCreatedByAffiliateManager() As Boolean
    Property RelationshipCodeString() As String
    Property RelationshipTypeString() As String
  End Interface
End Namespace
