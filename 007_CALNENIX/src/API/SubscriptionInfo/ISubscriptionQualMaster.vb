' Declares one subscriber's qualification record for a product on a QualificationDate. It holds
' the responder name, industry, company size, job title, job function and Sic codes, plus method,
' source and audit agency codes, each as an ICode with a String twin. Read-only properties reach
' its Details collection, the product, the subscriber customer and the subscription product
' settings. UpdateForAllPublications and SetSubscriptionQualMasterTypeCode are its two methods.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionQualMaster classes implement.
  ''' </summary>
  Public Interface ISubscriptionQualMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    ''' <summary>
    ''' Int32, Int64 and DateTime here are the same types as Integer, Long and Date, so these
    ''' properties match the parameter types of ISubscriptionQualMasters.Fill.
    ''' </summary>
    Property SubCustomerId() As Int32
    Property ProductId() As Int64
    Property ResponderName() As String
    Property PersonalInfo() As String
    Property IndustryCode() As CALNENIX.API.Core.ICode
    Property IndustryCodeString() As String
    Property CompanySizeCode() As CALNENIX.API.Core.ICode
    Property CompanySizeCodeString() As String
    Property JobTitleCode() As CALNENIX.API.Core.ICode
    Property JobTitleCodeString() As String
    Property JobFunctionCode() As CALNENIX.API.Core.ICode
    Property JobFunctionCodeString() As String
    Property SicCode() As CALNENIX.API.Core.ICode
    Property SicCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Details() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetails
    Property QualificationDate() As DateTime
    Property QualificationBatch() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property QualificationMethodCode() As CALNENIX.API.Core.ICode
    Property QualificationMethodCodeString() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property QualificationSourceCode() As CALNENIX.API.Core.ICode
    Property QualificationSourceCodeString() As String
    Property AuditAgencyCode() As CALNENIX.API.Core.ICode
    Property AuditAgencyCodeString() As String
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property IsMostRecentPublicationInfo() As Boolean
    ReadOnly Property SubscriberCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' Returns ISubscriptionProduct, whose QualMasters property returns ISubscriptionQualMasters,
    ''' so each side can reach the other's type.
    ''' </summary>
    ReadOnly Property SubscriptionProductInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
    Sub UpdateForAllPublications()
    Sub SetSubscriptionQualMasterTypeCode()
  End Interface
End Namespace
