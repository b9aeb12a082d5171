' Describes one row of a subscription audit listing. It covers the subscriber and address, the
' publication and audited issue, the order line with its issue range, length, copies and price,
' and the qualification and demographic fields. Every member is get-only, so rows can be read but
' not changed through this interface.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditView classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property Publication() As String
    ReadOnly Property AuditedIssueNumber() As String
    ''' <summary>
    ''' Issue numbers in this row are Strings, while the matching issue dates are Date values.
    ''' </summary>
    ReadOnly Property AuditedIssueDate() As Date
    ReadOnly Property CustomerType() As String
    ReadOnly Property CustomerName() As String
    ReadOnly Property JobTitle() As String
    ReadOnly Property Address1() As String
    ReadOnly Property Address2() As String
    ReadOnly Property Address3() As String
    ReadOnly Property Address4() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property Zip() As String
    ReadOnly Property Country() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderStartIssueDate() As Date
    ReadOnly Property OrderEndIssueDate() As Date
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property SubscriptionLength() As Decimal
    ReadOnly Property OrderStartIssueNumber() As String
    ReadOnly Property OrderEndIssueNumber() As String
    ''' <summary>
    ''' NoOfIssues, Copies and OrderPrice are Strings rather than numbers, so arithmetic on them
    ''' needs a conversion first; SubscriptionLength and OrderLineNumber are Decimal.
    ''' </summary>
    ReadOnly Property NoOfIssues() As String
    ReadOnly Property Copies() As String
    ReadOnly Property OrderPrice() As String
    ReadOnly Property QualificationStatus() As String
    ReadOnly Property QualificationType() As String
    ReadOnly Property QualificationDate() As Date
    ReadOnly Property Subqualmeth() As String
    ReadOnly Property Subindustry() As String
    ReadOnly Property Subjobfun() As String
    ReadOnly Property Sunjobtitle() As String
    ReadOnly Property Subsiccode() As String
    ReadOnly Property Subcompsize() As String
    ReadOnly Property PaidFlag() As Boolean
    ''' <summary>
    ''' AddressAnalysisCode is exposed both as an ICode and as a String twin.
    ''' </summary>
    ReadOnly Property AddressAnalysisCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddressAnalysisCodeString() As String
    ReadOnly Property ProcessDate() As Date
  End Interface
End Namespace
