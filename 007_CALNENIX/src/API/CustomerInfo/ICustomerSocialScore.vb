' Declares one social score entry for a customer. It holds a type code and subcode, each in ICode
' and String form, plus a Decimal score, comments and a description. Audit and employer fields are
' read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSocialScore classes implement.
  ''' </summary>
  Public Interface ICustomerSocialScore
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Unlike most entities in this namespace, the id, SubCustomerId and ConcurrencyId are Strings
    ''' here, so comparing them with Integer or Long ids elsewhere needs a conversion.
    ''' </summary>
    Property CustomerSocialScoreId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As String
    Property SocialScoreTypeCode() As CALNENIX.API.Core.ICode
    Property SocialScoreTypeCodeString() As String
    Property SocialScoreTypeSubcode() As CALNENIX.API.Core.ICode
    Property SocialScoreTypeSubcodeString() As String
    Property SocialScore() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property Description() As String
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
  End Interface
End Namespace
