' Describes a committee nomination. It holds the committee and nominee as customer id pairs,
' position and sub code, and term dates. It also records who suggested and who nominated, with
' their dates, plus the appointment date and comments. Read-only members return the linked
' customers, the committee's structure masters and members, a nominee label and a Status
' enumeration value.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeNomination classes implement.
  ''' </summary>
  Public Interface ICommitteeNomination
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CommitteeNominationId() As Long
    Property CommitteeMasterCustomer() As String
    Property CommitteeSubCustomer() As Integer
    Property MemberMasterCustomer() As String
    Property MemberSubCustomer() As Integer
    Property PositionCode() As CALNENIX.API.Core.ICode
    Property PositionCodeString() As String
    Property TermBeginDate() As Date
    Property TermEndDate() As Date
    ''' <summary>
    ''' SuggestedBy, NominatedBy and Representing each follow the String master id plus Integer sub
    ''' id pattern, and each has a read-only ICustomer counterpart below.
    ''' </summary>
    Property SuggestedByMasterCustomer() As String
    Property SuggestedBySubCustomer() As Integer
    Property SuggestedDate() As Date
    Property NominatedByMasterCustomer() As String
    Property NominatedBySubCustomer() As Integer
    Property RepresentingMasterCustomer() As String
    Property RepresentingSubCustomer() As Integer
    Property NominatedDate() As Date
    Property AppointedDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CommitteeCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property MemberCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SuggestedByCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property NominatedByCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property RepresentingCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeStructureMasters() As CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters
    ReadOnly Property CommitteeMembers() As CALNENIX.API.CommitteeInfo.ICommitteeMembers
    Property PositionSubCode() As CALNENIX.API.Core.ICode
    Property PositionSubCodeString() As String
    ReadOnly Property NomineeLabelName() As String
    ''' <summary>
    ''' Status is read-only and typed as the CommitteeNominationStatus enumeration, so it cannot be
    ''' assigned through this interface; the writable date fields are the settable state here.
    ''' </summary>
    ReadOnly Property Status() As CALNENIX.Enumerations.CommitteeInfo.CommitteeNominationStatus
    Property NominationCode() As CALNENIX.API.Core.ICode
    Property NominationCodeString() As String
  End Interface
End Namespace
