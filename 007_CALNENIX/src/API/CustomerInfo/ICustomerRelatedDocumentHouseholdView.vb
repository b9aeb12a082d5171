' Declares a read-only view that pairs a household member, given by CustomerHouseholdMemberId,
' with a customer's related document and that document's codes, path, date, year and comments.
' CustomerHouseholdId is a String, while CustomerHouseholdMemberId is a Long.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelatedDocumentHouseholdView classes implement.
  ''' </summary>
  Public Interface ICustomerRelatedDocumentHouseholdView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property CustomerRelatedDocumentId() As Long
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property RelatedDocumentCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RelatedDocumentSubcode() As CALNENIX.API.Core.ICode
    ReadOnly Property RelatedDocumentDescription() As String
    ReadOnly Property RelatedDocumentPath() As String
    ReadOnly Property RelatedDocumentDate() As Date
    ReadOnly Property Comments() As String
    ReadOnly Property RelatedDocumentYear() As Integer
  End Interface
End Namespace
