' Declares a business object that holds one customer's engagement scores as Decimal pairs, a
' Lifetime value and an Fytd value, for each activity such as meetings, gifts, memberships,
' committees, awards and social items. It also holds involvement, transaction, social and overall
' totals. Each score has a settable raw property and a read-only Display counterpart, and how the
' Display values are derived is left to the implementing class. Besides IBusinessObject, it
' inherits CustomerInfo.IBusinessObjectCore, a separate base contract in this namespace.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerScoreInfo classes implement.
  ''' </summary>
  Public Interface ICustomerScoreInfo
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.CustomerInfo.IBusinessObjectCore
    Property MasterCustomerId() As String
    ''' <summary>
    ''' SubCustomerId is a String here, whereas the other contracts in this namespace declare it as
    ''' Integer, so callers must convert when matching records.
    ''' </summary>
    Property SubCustomerId() As String
    ''' <summary>
    ''' Scores are declared as Lifetime and Fytd pairs per category, each a Decimal with no declared
    ''' range. A category added here would follow the same pair pattern, alongside its two Display
    ''' members.
    ''' </summary>
    Property MeetingScoreLifetime() As Decimal
    Property MeetingScoreFytd() As Decimal
    Property InventoryProductScoreLifetime() As Decimal
    Property InventoryProductScoreFytd() As Decimal
    Property GiftScoreLifetime() As Decimal
    Property GiftScoreFytd() As Decimal
    Property PledgeScoreLifetime() As Decimal
    Property PledgeScoreFytd() As Decimal
    Property SubscriptionsScoreLifetime() As Decimal
    Property SubscriptionsScoreFytd() As Decimal
    Property ExhibitsScoreLifetime() As Decimal
    Property ExhibitsScoreFytd() As Decimal
    Property AdvertisingScoreLifetime() As Decimal
    Property AdvertisingScoreFytd() As Decimal
    Property OthertransactionsScoreLifetime() As Decimal
    Property OthertransactionsScoreFytd() As Decimal
    Property SponsorshipsScoreLifetime() As Decimal
    Property SponsorshipsScoreFytd() As Decimal
    Property CommitteeScoreLifetime() As Decimal
    Property CommitteeScoreFytd() As Decimal
    Property MembershipScoreLifetime() As Decimal
    Property MembershipScoreFytd() As Decimal
    Property AbstractAuthoredScoreLifetime() As Decimal
    Property AbstractAuthoredScoreFytd() As Decimal
    Property AbstractReviewedScoreLifetime() As Decimal
    Property AbstractReviewedScoreFytd() As Decimal
    Property VolunteerJobAssignmentScoreLifetime() As Decimal
    Property VolunteerJobAssignmentScoreFytd() As Decimal
    Property AwardNomineeScoreLifetime() As Decimal
    Property AwardNomineeScoreFytd() As Decimal
    Property AwardNominationSubmittedScoreLifetime() As Decimal
    Property AwardNominationSubmittedScoreFytd() As Decimal
    Property AwardReviewedScoreLifetime() As Decimal
    Property AwardReviewedScoreFytd() As Decimal
    ''' <summary>
    ''' AddedOn and ChangedOn are settable here, unlike the read-only audit members of the other
    ''' business objects, and no AddedBy, ChangedBy or ConcurrencyId is declared.
    ''' </summary>
    Property AddedOn() As Date
    Property ChangedOn() As Date
    ''' <summary>
    ''' The membership dues, social and certification pairs sit after the audit dates and are not
    ''' always ordered Lifetime then Fytd. Member order in an interface has no effect on behaviour.
    ''' </summary>
    Property MembershipDuesScoreLifetime() As Decimal
    Property MembershipDuesScoreFytd() As Decimal
    Property SocialCommunityScoreFytd() As Decimal
    Property SocialCommunityContributorScoreFytd() As Decimal
    Property SocialInfluencerScoreFytd() As Decimal
    Property CertificationScoreLifetime() As Decimal
    Property CertificationScoreFytd() As Decimal
    Property SocialCommunityScoreLifetime() As Decimal
    Property SocialCommunityContributorScoreLifetime() As Decimal
    Property SocialInfluencerScoreLifetime() As Decimal
    ''' <summary>
    ''' Display members are ReadOnly Decimals, one for each raw score. Only the implementing class
    ''' can produce them, and nothing declared here fixes how each relates to its raw value.
    ''' </summary>
    ReadOnly Property AbstractAuthoredScoreFytdDisplay() As Decimal
    ReadOnly Property AbstractAuthoredScoreLifetimeDisplay() As Decimal
    ReadOnly Property AbstractReviewedScoreFytdDisplay() As Decimal
    ReadOnly Property AbstractReviewedScoreLifetimeDisplay() As Decimal
    ReadOnly Property AdvertisingScoreFytdDisplay() As Decimal
    ReadOnly Property AdvertisingScoreLifetimeDisplay() As Decimal
    ReadOnly Property AwardNominationSubmittedScoreFytdDisplay() As Decimal
    ReadOnly Property AwardNominationSubmittedScoreLifetimeDisplay() As Decimal
    ReadOnly Property AwardNomineeScoreFytdDisplay() As Decimal
    ReadOnly Property AwardNomineeScoreLifetimeDisplay() As Decimal
    ReadOnly Property AwardReviewedScoreFytdDisplay() As Decimal
    ReadOnly Property AwardReviewedScoreLifetimeDisplay() As Decimal
    ReadOnly Property CertificationScoreFytdDisplay() As Decimal
    ReadOnly Property CertificationScoreLifetimeDisplay() As Decimal
    ReadOnly Property CommitteeScoreFytdDisplay() As Decimal
    ReadOnly Property CommitteeScoreLifetimeDisplay() As Decimal
    ReadOnly Property ExhibitsScoreFytdDisplay() As Decimal
    ReadOnly Property ExhibitsScoreLifetimeDisplay() As Decimal
    ReadOnly Property GiftScoreFytdDisplay() As Decimal
    ReadOnly Property GiftScoreLifetimeDisplay() As Decimal
    ReadOnly Property InventoryProductScoreFytdDisplay() As Decimal
    ReadOnly Property InventoryProductScoreLifetimeDisplay() As Decimal
    ReadOnly Property MeetingScoreLifetimeDisplay() As Decimal
    ReadOnly Property MembershipDuesScoreFytdDisplay() As Decimal
    ReadOnly Property MembershipDuesScoreLifetimeDisplay() As Decimal
    ReadOnly Property MembershipScoreFytdDisplay() As Decimal
    ReadOnly Property MembershipScoreLifetimeDisplay() As Decimal
    ReadOnly Property OthertransactionsScoreFytdDisplay() As Decimal
    ReadOnly Property OthertransactionsScoreLifetimeDisplay() As Decimal
    ReadOnly Property PledgeScoreFytdDisplay() As Decimal
    ReadOnly Property PledgeScoreLifetimeDisplay() As Decimal
    ReadOnly Property SocialCommunityContributorScoreFytdDisplay() As Decimal
    ReadOnly Property SocialCommunityContributorScoreLifetimeDisplay() As Decimal
    ReadOnly Property SocialCommunityScoreFytdDisplay() As Decimal
    ReadOnly Property SocialCommunityScoreLifetimeDisplay() As Decimal
    ReadOnly Property SocialInfluencerScoreFytdDisplay() As Decimal
    ReadOnly Property SocialInfluencerScoreLifetimeDisplay() As Decimal
    ReadOnly Property SponsorshipsScoreFytdDisplay() As Decimal
    ReadOnly Property SponsorshipsScoreLifetimeDisplay() As Decimal
    ReadOnly Property SubscriptionsScoreFytdDisplay() As Decimal
    ReadOnly Property SubscriptionsScoreLifetimeDisplay() As Decimal
    ReadOnly Property VolunteerJobAssignmentScoreFytdDisplay() As Decimal
    ReadOnly Property VolunteerJobAssignmentScoreLifetimeDisplay() As Decimal
    ''' <summary>
    ''' MeetingScoreFytdDisplay is declared after the other Display members rather than next to
    ''' MeetingScoreLifetimeDisplay.
    ''' </summary>
    ReadOnly Property MeetingScoreFytdDisplay() As Decimal
    ''' <summary>
    ''' Four total pairs follow, for involvement, transaction, social and overall score. They are
    ''' settable Decimals, so nothing in this contract forces a total to equal the sum of its
    ''' categories.
    ''' </summary>
    Property TotalInvolvementLifetime() As Decimal
    Property TotalInvolvementFytd() As Decimal
    Property TotalTransactionLifetime() As Decimal
    Property TotalTransactionFYTD() As Decimal
    Property TotalSocialLifetime() As Decimal
    Property TotalSocialFYTD() As Decimal
    Property TotalScoreLifetime() As Decimal
    Property TotalScoreFYTD() As Decimal
    ''' <summary>
    ''' Each total has a read-only Display counterpart, matching the per-category pattern above.
    ''' </summary>
    ReadOnly Property TotalInvolvementLifetimeDisplay() As Decimal
    ReadOnly Property TotalInvolvementFYTDDisplay() As Decimal
    ReadOnly Property TotalTransactionLifetimeDisplay() As Decimal
    ReadOnly Property TotalTransactionFYTDDisplay() As Decimal
    ReadOnly Property TotalSocialLifetimeDisplay() As Decimal
    ReadOnly Property TotalSocialFYTDDisplay() As Decimal
    ReadOnly Property TotalScoreLifetimeDisplay() As Decimal
    ReadOnly Property TotalScoreFYTDDisplay() As Decimal
    ''' <summary>
    ''' CustomerScoreInfoId is an Integer, unlike Long record ids such as CustomerRelationshipId
    ''' elsewhere in this namespace.
    ''' </summary>
    Property CustomerScoreInfoId() As Integer
    ''' <summary>
    ''' The meeting attendance pair and its two Display members come last and are separate from the
    ''' MeetingScore members.
    ''' </summary>
    Property MeetingAttendanceScoreFytd() As Decimal
    Property MeetingAttendanceScoreLifetime() As Decimal
    ReadOnly Property MeetingAttendanceScoreFytdDisplay() As Decimal
    ReadOnly Property MeetingAttendanceScoreLifetimeDisplay() As Decimal
  End Interface
End Namespace
