' Turns the stored engagement scores of the generated customer score object into Decimal values
' rounded to two places for display. There is one read-only override for each lifetime or
' fiscal-year-to-date score. Each getter reads the base value, formats it with the shared pattern
' and parses the text back. Nothing is cached, so every read reflects the current stored value.
' The nominee and nomination-submitted displays both return their combined sum, and so do the gift
' and pledge displays, while the total displays round the stored totals directly. The constructors
' only forward to the generated base, which holds all the data.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace CustomerInfo
''' <summary>
''' Display properties that present each stored engagement score rounded to two decimals; a few add
''' two stored scores together before rounding.
''' </summary>
<Serializable()>
Public Class CustomerScoreInfo
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerScoreInfo
    ''' <summary>
    ''' Every display property formats with this pattern and parses the text back with CDec, giving
    ''' a Decimal with at most two decimal places: 7.456 becomes 7.46 and 12 stays 12. The pattern
    ''' has no group separator, so 12345.678 formats as "12345.68" and parses back without trouble.
    ''' </summary>
    Private Const formatString As String = "0.00"
#Region "CTOR"

    ''' <summary>
    ''' Rebuilds the object from saved serialization data by handing it to the base; the class
    ''' declares no instance fields of its own, so nothing beyond what the base restores needs
    ''' reading from info.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Creates an empty object through the base; every display value is computed when read, so
    ''' there is nothing to initialise here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the owning collection to the base unchanged; this class keeps no reference to it.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Forwards the collection and row unchanged; this class never reads the row itself and sees
    ''' stored scores only through the base properties.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Forwards the schema to the base; no display logic depends on which constructor built the
    ''' object.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Public Overrides ReadOnly Property CertificationScoreLifetimeDisplay As Decimal
        Get
            ' ToString and CDec both use the current culture, so the formatted text parses back
            ' even where the decimal separator is a comma; changing only one side to a fixed
            ' culture would break the round trip.
            Return CDec(MyBase.CertificationScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property CertificationScoreFytdDisplay As Decimal
        Get
            ' Reads the stored value on every call rather than caching it, so the display changes
            ' as soon as the base value does.
            Return CDec(MyBase.CertificationScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property AwardReviewedScoreLifetimeDisplay As Decimal
        Get
            ' MyBase calls the base implementation non-virtually, so a further subclass overriding
            ' the stored property would not change what this display shows.
            Return CDec(MyBase.AwardReviewedScoreLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property AwardReviewedScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.AwardReviewedScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property AwardNomineeScoreLifetimeDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' The nominee display is the nomination-submitted score plus the nominee score, each
            ' converted to Decimal before adding so the sum is rounded once: 1.25 plus 2.507 gives
            ' 3.757, shown as 3.76.
            total = CDec(MyBase.AwardNominationSubmittedScoreLifetime) + CDec(MyBase.AwardNomineeScoreLifetime)
            ' Formatting a Decimal with this pattern rounds a midpoint away from zero, so a sum of
            ' 3.125 shows as 3.13 rather than the 3.12 that banker's rounding would give; swapping
            ' in Math.Round with its default mode would change such results.
            Return CDec(total.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property AwardNomineeScoreFytdDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' Same sum over the fiscal-year-to-date scores.
            total = CDec(MyBase.AwardNominationSubmittedScoreFytd) + CDec(MyBase.AwardNomineeScoreFytd)
            ' Only this format step rounds; the Decimal addition before it keeps every decimal of
            ' both parts within Decimal's precision.
            Return CDec(total.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property AwardNominationSubmittedScoreLifetimeDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' Returns the same combined total as AwardNomineeScoreLifetimeDisplay, so the two
            ' always show the same value.
            total = CDec(MyBase.AwardNominationSubmittedScoreLifetime) + CDec(MyBase.AwardNomineeScoreLifetime)
            ' Both nomination displays compute the same sum, so a change to either formula has to
            ' be made in both getters for them to stay equal.
            Return CDec(total.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property AwardNominationSubmittedScoreFytdDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' Returns the same combined total as AwardNomineeScoreFytdDisplay, so the two always
            ' show the same value.
            total = CDec(MyBase.AwardNominationSubmittedScoreFytd) + CDec(MyBase.AwardNomineeScoreFytd)
            ' A stored score outside Decimal's range makes its CDec conversion throw
            ' OverflowException, so this getter can fail instead of returning a rounded figure.
            Return CDec(total.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property AbstractReviewedScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.AbstractReviewedScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property AbstractReviewedScoreFytdDisplay As Decimal
        Get
            ' Rounding goes to the nearest hundredth: 4.994 shows as 4.99 and 4.996 as 5.00, which
            ' parses back as 5.
            Return CDec(MyBase.AbstractReviewedScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property AbstractAuthoredScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.AbstractAuthoredScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property AbstractAuthoredScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.AbstractAuthoredScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property VolunteerJobAssignmentScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.VolunteerJobAssignmentScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property VolunteerJobAssignmentScoreFytdDisplay As Decimal
        Get
            ' A stored zero formats as "0.00" and parses back to zero, so the property returns a
            ' number even when the score is zero.
            Return CDec(MyBase.VolunteerJobAssignmentScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property CommitteeScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.CommitteeScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property CommitteeScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.CommitteeScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property MeetingAttendanceScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.MeetingAttendanceScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property MeetingAttendanceScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.MeetingAttendanceScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property MembershipScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.MembershipScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property MembershipScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.MembershipScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property MembershipDuesScoreFytdDisplay As Decimal
        Get
            ' The fiscal-year-to-date and lifetime dues scores are rounded independently; neither
            ' display reads the other.
            Return CDec(MyBase.MembershipDuesScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property MembershipDuesScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.MembershipDuesScoreLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property MeetingScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.MeetingScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property MeetingScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.MeetingScoreLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property InventoryProductScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.InventoryProductScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property InventoryProductScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.InventoryProductScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property GiftScoreFytdDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' The gift display combines gift and pledge scores into one figure, summed before
            ' rounding: 10.004 plus 5.004 gives 15.008, shown as 15.01.
            total = CDec(MyBase.GiftScoreFytd) + CDec(MyBase.PledgeScoreFytd)
            ' With gift 10.0025 and pledge 5.0025, the sum 15.005 shows here as 15.01; rounding
            ' each part first would give 10.00 plus 5.00, which is 15.00.
            Return CDec(total.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property GiftScoreLifetimeDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' Same gift-plus-pledge sum over the lifetime scores.
            total = CDec(MyBase.GiftScoreLifetime) + CDec(MyBase.PledgeScoreLifetime)
            ' The lifetime sum reads its own pair of stored scores and is rounded separately from
            ' the fiscal-year-to-date sum above, so neither is derived from the other.
            Return CDec(total.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property PledgeScoreFytdDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' Same gift-plus-pledge total as GiftScoreFytdDisplay, so the two always match.
            total = CDec(MyBase.GiftScoreFytd) + CDec(MyBase.PledgeScoreFytd)
            ' This returns the gift-plus-pledge sum, not the pledge score alone, so a caller that
            ' wants the bare pledge value has to read the stored pledge property instead.
            Return CDec(total.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property PledgeScoreLifetimeDisplay As Decimal
        Get
            Dim total As Decimal
            total = CDec(0)
            ' Same gift-plus-pledge total as GiftScoreLifetimeDisplay, so the two always match.
            total = CDec(MyBase.GiftScoreLifetime) + CDec(MyBase.PledgeScoreLifetime)
            ' For a lifetime gift of 100.5 and a pledge of 0.125, the sum of 100.625 shows as
            ' 100.63 both here and in the gift display.
            Return CDec(total.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property SubscriptionsScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.SubscriptionsScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property SubscriptionsScoreLifetimeDisplay As Decimal
        Get
            ' An override must keep the ReadOnly modifier and the Decimal return type of the base
            ' member it replaces, so changing the rounding means editing only this expression, not
            ' the signature.
            Return CDec(MyBase.SubscriptionsScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property ExhibitsScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.ExhibitsScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property ExhibitsScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.ExhibitsScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property AdvertisingScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.AdvertisingScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property AdvertisingScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.AdvertisingScoreLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property OthertransactionsScoreFytdDisplay As Decimal
        Get
            ' The lower-case "transactions" in the name resolves to the base member as written,
            ' and its display follows the same single-value format-and-parse as the other
            ' categories.
            Return CDec(MyBase.OthertransactionsScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property OthertransactionsScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.OthertransactionsScoreLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property SponsorshipsScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.SponsorshipsScoreFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property SponsorshipsScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.SponsorshipsScoreLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property SocialCommunityScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.SocialCommunityScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property SocialCommunityScoreLifetimeDisplay As Decimal
        Get
            ' The social community and contributor scores are separate stored values, each rounded
            ' alone, not summed the way gift and pledge are.
            Return CDec(MyBase.SocialCommunityScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property SocialCommunityContributorScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.SocialCommunityContributorScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property SocialCommunityContributorScoreLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.SocialCommunityContributorScoreLifetime.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property SocialInfluencerScoreFytdDisplay As Decimal
        Get
            Return CDec(MyBase.SocialInfluencerScoreFytd.ToString(formatString))
        End Get
    End Property

    Public Overrides ReadOnly Property SocialInfluencerScoreLifetimeDisplay As Decimal
        Get
            ' This is the last per-category display; the total displays that follow use the same
            ' pattern but round stored totals.
            Return CDec(MyBase.SocialInfluencerScoreLifetime.ToString(formatString))
        End Get
    End Property
    ''' <summary>
    ''' The totals are read from stored values and only rounded here; they are not rebuilt from the
    ''' display values above, so a total can differ from the sum of the rounded parts by a few
    ''' hundredths: parts of 1.004 and 2.004 show as 1.00 and 2.00, while their total of 3.008 shows
    ''' as 3.01.
    ''' </summary>
    Public Overrides ReadOnly Property TotalInvolvementFYTDDisplay As Decimal
        Get
            ' The FYTD casing here still resolves to the base member spelled Fytd, because Visual
            ' Basic names are case-insensitive.
            Return CDec(MyBase.TotalInvolvementFytd.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property TotalInvolvementLifetimeDisplay As Decimal
        Get
            ' As with the parts, a stored total of 0.004 formats as "0.00" and displays as 0, so a
            ' nonzero stored total can show as zero.
            Return CDec(MyBase.TotalInvolvementLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property TotalScoreFYTDDisplay As Decimal
        Get
            Return CDec(MyBase.TotalScoreFYTD.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property TotalScoreLifetimeDisplay As Decimal
        Get
            ' The stored total is rounded once here and read from the base, not recomputed from
            ' any of the category displays.
            Return CDec(MyBase.TotalScoreLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property TotalSocialFYTDDisplay As Decimal
        Get
            Return CDec(MyBase.TotalSocialFYTD.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property TotalSocialLifetimeDisplay As Decimal
        Get
            Return CDec(MyBase.TotalSocialLifetime.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property TotalTransactionFYTDDisplay As Decimal
        Get
            Return CDec(MyBase.TotalTransactionFYTD.ToString(formatString))
        End Get
    End Property
    Public Overrides ReadOnly Property TotalTransactionLifetimeDisplay As Decimal
        Get
            ' Negative stored values keep their sign through the format and parse, so -2.346 shows
            ' as -2.35.
            Return CDec(MyBase.TotalTransactionLifetime.ToString(formatString))
        End Get
    End Property
End Class
End Namespace
