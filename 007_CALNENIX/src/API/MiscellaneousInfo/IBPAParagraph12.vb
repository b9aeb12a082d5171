' One paragraph 12 record of a statement. It is keyed by organization, unit, publication,
' statement date, issue sequence and issue date. It holds Decimal counts in three groups by prefix
' (Qnp, Qp and Nq), plus audit fields.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph12 classes implement.
  ''' </summary>
  Public Interface IBPAParagraph12
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    Property StatementDate() As Date
    Property IssueSeq() As Long
    Property IssueDate() As Date
    ''' <summary>
    ''' JobId is Decimal here, while IBPAParagraph10 and IBPAParagraph3A declare it as Long.
    ''' </summary>
    Property JobId() As Decimal
    ''' <summary>
    ''' The Qnp and Qp groups both have removals, additions, individual, member benefit, multicopy
    ''' same address and single copy. Only Qp adds SponsoredIndividually.
    ''' </summary>
    Property QnpRemovals() As Decimal
    Property QnpAdditions() As Decimal
    Property QnpIndividual() As Decimal
    Property QnpMemberBenefit() As Decimal
    Property QnpMulticopySameaddress() As Decimal
    Property QnpSinglecopy() As Decimal
    Property QpRemovals() As Decimal
    Property QpAdditions() As Decimal
    Property QpIndividual() As Decimal
    Property QpSponsoredIndividually() As Decimal
    Property QpMemberBenefit() As Decimal
    Property QpMulticopySameaddress() As Decimal
    Property QpSinglecopy() As Decimal
    ''' <summary>
    ''' The four Nq values have no removals or additions counterparts.
    ''' </summary>
    Property NqAdvertiserAgency() As Decimal
    Property NqRotatedOccasional() As Decimal
    Property NqTradeshowConvention() As Decimal
    Property NqAllOthers() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
