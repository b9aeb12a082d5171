' Returns two-decimal versions of a customer's involvement scores, built on a base type that holds
' the raw lifetime and fiscal-year-to-date values. Each Display getter reads one or two base
' values, rounds them on every read and returns a Decimal. Nothing is cached and nothing is
' written back, so a result always reflects the base values at the moment it is read. Most getters
' round a single score. The nominee, nomination-submitted, gift and pledge displays first add a
' pair of scores, so each pair of related displays returns the same figure. The constructors only
' forward their arguments to the base type.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CustomerInfo
    ''' <summary>
    ''' Each Display property rounds its stored score to two decimals by formatting it with
    ''' formatString and converting the text back with CDec. Both steps use the current culture, so
    ''' the decimal separator written is the one read back.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerScoreRollupInfo
        Inherits Generated.CustomerInfo.CustomerScoreRollupInfo

        ''' <summary>
        ''' Rounding happens in ToString, and a custom numeric format rounds halves away from zero.
        ''' For example, 12.345 becomes "12.35" and then 12.35, and -0.005 becomes -0.01.
        ''' </summary>
        Private Const formatString As String = "0.00"

        ''' <summary>
        ''' This passes serialized state through to the base type when the object is deserialized.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' The parameterless constructor implicitly calls the base parameterless constructor. The
        ''' class declares no instance fields, only a constant, so nothing else needs setting up
        ''' here.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' This wraps the object for the given collection. All state handling stays in the base
        ''' type, because this subclass adds no fields to keep in sync.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' This is built from an existing collection and row. The Display getters below then work
        ''' from whatever score values the base properties return for that object.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Schema-based construction is forwarded unchanged, like every other constructor in this
        ''' class.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Worked trace: a stored 7.125 formats to "7.13", and CDec turns that text into 7.13. A
        ''' stored 0.004 formats to "0.00" and reads back as zero, because the format always writes
        ''' at least one integer digit.
        ''' </summary>
        Public Overrides ReadOnly Property CertificationScoreLifetimeDisplay() As Decimal
            Get
                ' The stored value is not changed. Rounding applies only to what this property
                ' returns.
                Return CDec(MyBase.CertificationScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property CertificationScoreFytdDisplay() As Decimal
            Get
                ' Fiscal-year-to-date values go through the same format-and-parse round trip as
                ' lifetime values, with no separate rule for partial years.
                Return CDec(MyBase.CertificationScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AwardReviewedScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.AwardReviewedScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AwardReviewedScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.AwardReviewedScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AwardNomineeScoreLifetimeDisplay() As Decimal
            Get
                ' New Decimal() starts at zero, but the next assignment replaces it, so only the
                ' sum decides the result.
                Dim Value As Decimal = New Decimal()
                ' The two scores are added before rounding, so the result is round(a + b) rather
                ' than round(a) + round(b). For example, 1.004 + 2.004 = 3.008 shows as 3.01,
                ' while rounding each part would give 3.00.
                Value = MyBase.AwardNominationSubmittedScoreLifetime + MyBase.AwardNomineeScoreLifetime
                ' If the combined total ends in a half cent, for example 2.5 + 0.125 = 2.625, it
                ' formats as "2.63".
                Return CDec(Value.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AwardNomineeScoreFytdDisplay() As Decimal
            Get
                Dim Value As Decimal = New Decimal()
                ' This is the fiscal-year-to-date counterpart of the combined lifetime nominee
                ' figure: submitted plus nominee, rounded once.
                Value = MyBase.AwardNominationSubmittedScoreFytd + MyBase.AwardNomineeScoreFytd
                ' Because both parts are added before formatting, a change to either base score
                ' moves this display.
                Return CDec(Value.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        ''' <summary>
        ''' This returns the same combined submitted-plus-nominee total as
        ''' AwardNomineeScoreLifetimeDisplay, so the two displays always show the same number.
        ''' </summary>
        Public Overrides ReadOnly Property AwardNominationSubmittedScoreLifetimeDisplay() As Decimal
            Get
                ' This sum must stay identical to the one in AwardNomineeScoreLifetimeDisplay.
                ' Editing only one of them would break the equality its summary describes.
                Dim Value As Decimal = New Decimal()
                Value = MyBase.AwardNominationSubmittedScoreLifetime + MyBase.AwardNomineeScoreLifetime
                Return CDec(Value.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        ''' <summary>
        ''' This matches AwardNomineeScoreFytdDisplay. Both return submitted plus nominee
        ''' fiscal-year-to-date.
        ''' </summary>
        Public Overrides ReadOnly Property AwardNominationSubmittedScoreFytdDisplay() As Decimal
            Get
                Dim Value As Decimal = New Decimal()
                ' This is the same expression as in AwardNomineeScoreFytdDisplay, in the same
                ' operand order. Decimal addition gives the same result either way.
                Value = MyBase.AwardNominationSubmittedScoreFytd + MyBase.AwardNomineeScoreFytd
                Return CDec(Value.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AbstractReviewedScoreLifetimeDisplay() As Decimal
            Get
                ' Abstract, volunteer, committee, meeting and membership displays each round
                ' exactly one stored score, with no pairing.
                Return CDec(MyBase.AbstractReviewedScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AbstractReviewedScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.AbstractReviewedScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AbstractAuthoredScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.AbstractAuthoredScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AbstractAuthoredScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.AbstractAuthoredScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property VolunteerJobAssignmentScoreLifetimeDisplay() As Decimal
            Get
                ' Example: a stored 12.5 formats to "12.50" and comes back as a value equal to
                ' 12.5, so whole and short decimals pass through unchanged in value.
                Return CDec(MyBase.VolunteerJobAssignmentScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property VolunteerJobAssignmentScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.VolunteerJobAssignmentScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property CommitteeScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.CommitteeScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property CommitteeScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.CommitteeScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property MeetingAttendanceScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.MeetingAttendanceScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property MeetingAttendanceScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.MeetingAttendanceScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property MembershipScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.MembershipScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property MembershipScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.MembershipScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        ''' <summary>
        ''' The dues pair lists fiscal-year-to-date before lifetime. Order has no effect, since each
        ''' getter is independent of the others.
        ''' </summary>
        Public Overrides ReadOnly Property MembershipDuesScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.MembershipDuesScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property MembershipDuesScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.MembershipDuesScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property MeetingScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.MeetingScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property MeetingScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.MeetingScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        ''' <summary>
        ''' Inventory product scores follow the single-score pattern, unlike the gift and pledge
        ''' displays that come next.
        ''' </summary>
        Public Overrides ReadOnly Property InventoryProductScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.InventoryProductScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property InventoryProductScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.InventoryProductScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property

        ''' <summary>
        ''' The gift display includes pledges. The sum is rounded once, so 0.333 + 0.333 = 0.666
        ''' shows as 0.67.
        ''' </summary>
        Public Overrides ReadOnly Property GiftScoreFytdDisplay() As Decimal
            Get
                Dim value As Decimal = New Decimal()
                value = MyBase.GiftScoreFytd + MyBase.PledgeScoreFytd
                ' The unqualified formatString here is the same private constant that the other
                ' getters reach as CustomerScoreRollupInfo.formatString, so every getter rounds
                ' the same way.
                Return CDec(value.ToString(formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property GiftScoreLifetimeDisplay() As Decimal
            Get
                Dim value As Decimal = New Decimal()
                value = MyBase.GiftScoreLifetime + MyBase.PledgeScoreLifetime
                ' Lifetime works like the fiscal-year-to-date version: for example, 10.004 + 5.003
                ' = 15.007 formats as "15.01", while the unsummed parts would round to 10.00 and
                ' 5.00.
                Return CDec(value.ToString(formatString))
            End Get
        End Property

        ''' <summary>
        ''' This returns the same gift-plus-pledge total as GiftScoreFytdDisplay, so the two
        ''' displays always agree.
        ''' </summary>
        Public Overrides ReadOnly Property PledgeScoreFytdDisplay() As Decimal
            Get
                Dim value As Decimal = New Decimal()
                value = MyBase.GiftScoreFytd + MyBase.PledgeScoreFytd
                ' The operands are the same two base values as in GiftScoreFytdDisplay, so a
                ' change to either the gift or the pledge score changes both displays.
                Return CDec(value.ToString(formatString))
            End Get
        End Property

        ''' <summary>
        ''' This is the lifetime counterpart, which equals GiftScoreLifetimeDisplay.
        ''' </summary>
        Public Overrides ReadOnly Property PledgeScoreLifetimeDisplay() As Decimal
            Get
                Dim value As Decimal = New Decimal()
                value = MyBase.GiftScoreLifetime + MyBase.PledgeScoreLifetime
                ' Keep this sum in step with GiftScoreLifetimeDisplay. A change to only one of
                ' them would make the gift and pledge displays disagree.
                Return CDec(value.ToString(formatString))
            End Get
        End Property

        ''' <summary>
        ''' From here down to the totals, each getter again rounds one stored category score on its
        ''' own.
        ''' </summary>
        Public Overrides ReadOnly Property SubscriptionsScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.SubscriptionsScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SubscriptionsScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.SubscriptionsScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property ExhibitsScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.ExhibitsScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property ExhibitsScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.ExhibitsScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AdvertisingScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.AdvertisingScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property AdvertisingScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.AdvertisingScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property OthertransactionsScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.OthertransactionsScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property OthertransactionsScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.OthertransactionsScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SponsorshipsScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.SponsorshipsScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SponsorshipsScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.SponsorshipsScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SocialCommunityScoreFytdDisplay() As Decimal
            Get
                Return CDec(MyBase.SocialCommunityScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SocialCommunityScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.SocialCommunityScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SocialCommunityContributorScoreFytdDisplay() As Decimal
            Get
                ' The contributor score has its own base property, separate from
                ' SocialCommunityScoreFytd. Neither display adds the other in.
                Return CDec(MyBase.SocialCommunityContributorScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SocialCommunityContributorScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.SocialCommunityContributorScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SocialInfluencerScoreFytdDisplay() As Decimal
            Get
                ' The influencer score is likewise rounded alone, without adding the other social
                ' scores.
                Return CDec(MyBase.SocialInfluencerScoreFytd.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property SocialInfluencerScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.SocialInfluencerScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        ''' <summary>
        ''' Totals are rounded from the stored totals, not summed from the rounded parts. They can
        ''' therefore differ by a cent from adding up the displayed category values.
        ''' </summary>
        Public Overrides ReadOnly Property TotalInvolvementFYTDDisplay() As Decimal
            Get
                Return CDec(MyBase.TotalInvolvementFYTD.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property TotalInvolvementLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.TotalInvolvementLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property TotalScoreFYTDDisplay() As Decimal
            Get
                ' Rounding can carry into the integer part: a stored total of 99.995 formats to
                ' "100.00" and returns 100.
                Return CDec(MyBase.TotalScoreFYTD.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property TotalScoreLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.TotalScoreLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property TotalSocialFYTDDisplay() As Decimal
            Get
                ' The social totals read their own base properties rather than adding the social
                ' category displays above.
                Return CDec(MyBase.TotalSocialFYTD.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property TotalSocialLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.TotalSocialLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property TotalTransactionFYTDDisplay() As Decimal
            Get
                ' The transaction totals come straight from the base total properties, rounded
                ' once, in the same way as the involvement and score totals.
                Return CDec(MyBase.TotalTransactionFYTD.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
        Public Overrides ReadOnly Property TotalTransactionLifetimeDisplay() As Decimal
            Get
                Return CDec(MyBase.TotalTransactionLifetime.ToString(CustomerScoreRollupInfo.formatString))
            End Get
        End Property
    End Class
End Namespace
