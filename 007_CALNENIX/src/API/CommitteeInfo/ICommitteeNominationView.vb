' Declares the contract for one row of a committee nomination view: who is nominated to which
' committee position, for what term, and who suggested, nominated and is represented. Each party
' is given as a master-customer string plus an integer sub-customer. Writable properties hold the
' nomination's own fields, and the read-only ones expose names, descriptions and other display
' values that callers cannot set through the interface.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeNominationView classes implement.
  ''' </summary>
  Public Interface ICommitteeNominationView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CommitteeNominationId() As Int64
    Property CommitteeMasterCustomer() As String
    Property CommitteeSubCustomer() As Integer
    Property MemberMasterCustomer() As String
    Property MemberSubCustomer() As Integer
    ''' <summary>
    ''' Position, sub-position and nomination codes each appear twice, once as an ICode and once as
    ''' a String, and the interface itself does not tie one to the other.
    ''' </summary>
    Property PositionCode() As CALNENIX.API.Core.ICode
    Property PositionCodeString() As String
    Property TermBeginDate() As Date
    Property TermEndDate() As Date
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
    Property PositionSubCode() As CALNENIX.API.Core.ICode
    Property PositionSubCodeString() As String
    Property NominationCode() As CALNENIX.API.Core.ICode
    Property NominationCodeString() As String
    ''' <summary>
    ''' Every property from here down is read-only through this interface.
    ''' </summary>
    ReadOnly Property FilterDate() As Date
    ReadOnly Property CommitteeLastFirstName() As String
    ReadOnly Property CommitteeLabelName() As String
    ReadOnly Property MemberLastFirstName() As String
    ReadOnly Property MemberLabelName() As String
    ReadOnly Property SuggestedByLastFirstName() As String
    ReadOnly Property SuggestedByLabelName() As String
    ReadOnly Property NominatedByLastFirstName() As String
    ReadOnly Property NominatedByLabelName() As String
    ReadOnly Property RepresentingLastFirstName() As String
    ReadOnly Property RepresentingLabelName() As String
    ReadOnly Property NominationCodeDescription() As String
    ReadOnly Property PositionCodeDescription() As String
    ReadOnly Property Field1() As String
    ReadOnly Property Field2() As String
    ReadOnly Property Field3() As String
    ReadOnly Property MemberSearchName() As String
  End Interface
End Namespace
