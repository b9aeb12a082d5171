' Describes a reviewer identified by a MasterCustomerId string and a SubCustomerId number, with
' committee link fields and audit fields. Read-only properties lead to terms, expertise,
' submission type assignments, and committee member and customer records. The interface declares
' no numeric id of its own.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewer classes implement.
  ''' </summary>
  Public Interface IAbstractReviewer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    ''' <summary>
    ''' Int32, Int64 and DateTime here are the same types as the Integer, Long and Date used by the
    ''' other AbstractInfo interfaces.
    ''' </summary>
    Property SubCustomerId() As Int32
    Property Comments() As String
    Property CommitteeMemberId() As Int64
    Property SourceCommitteeMasterCustomer() As String
    Property SourceCommitteeSubCustomer() As Int32
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property AbstractReviewerTerms() As CALNENIX.API.AbstractInfo.IAbstractReviewerTerms
    ''' <summary>
    ''' CommitteeInfo and CustomerInfo both return ICustomer but are separate read-only properties.
    ''' </summary>
    ReadOnly Property CommitteeMemberInfo() As CALNENIX.API.CommitteeInfo.ICommitteeMember
    ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AbstractReviewerExpertiseList() As CALNENIX.API.AbstractInfo.IAbstractReviewerExpertiseList
    ReadOnly Property AbstractCallSubmissionTypeReviewers() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers
    ReadOnly Property MasterSubId() As String
  End Interface
End Namespace
