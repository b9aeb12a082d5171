' Holds one customer's score rollup as a bindable business object. Each score comes as a lifetime
' and Fytd pair, read and written by name through the base class Getter and Setter, so the values
' live in the base class's keyed store and not in fields declared here. A parallel set of Display
' properties returns Friend Decimal fields instead; code in the same assembly fills these, and
' they read 0 until it does. The totals, the id, the audit dates and the MeetingAttendance pair
' are read-only. The shared PropertyDescriptors method gives binding code the bindable properties
' in a fixed column order, and ContainerType names the list type that holds these objects.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
  ''' <summary>
  ''' Serializable marks the type for runtime serialization, and component-model tools show the
  ''' Description text for the class. Both are metadata only and change nothing in how the members
  ''' below read or store values.
  ''' </summary>
  <Serializable(), Description("Customer Score Detail Rollup Info")> _
  Public Class CustomerScoreRollupInfo
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo

#Region "Members"

    ''' <summary>
    ''' The Display fields sit outside the keyed store that Getter and Setter use. They are Friend
    ''' so code elsewhere in the assembly can assign them directly, and as Decimal fields they hold
    ''' 0 until something does. Each field backs one read-only Display property further down and
    ''' nothing else in this class reads or writes it.
    ''' </summary>
    Friend _AbstractAuthoredScoreFytdDisplay As Decimal
    Friend _AbstractAuthoredScoreLifetimeDisplay As Decimal
    Friend _AbstractReviewedScoreFytdDisplay As Decimal
    Friend _AbstractReviewedScoreLifetimeDisplay As Decimal
    Friend _AdvertisingScoreFytdDisplay As Decimal
    Friend _AdvertisingScoreLifetimeDisplay As Decimal
    Friend _AwardNominationSubmittedScoreFytdDisplay As Decimal
    Friend _AwardNominationSubmittedScoreLifetimeDisplay As Decimal
    Friend _AwardNomineeScoreFytdDisplay As Decimal
    Friend _AwardNomineeScoreLifetimeDisplay As Decimal
    Friend _AwardReviewedScoreFytdDisplay As Decimal
    Friend _AwardReviewedScoreLifetimeDisplay As Decimal
    Friend _CertificationScoreFytdDisplay As Decimal
    Friend _CertificationScoreLifetimeDisplay As Decimal
    Friend _CommitteeScoreFytdDisplay As Decimal
    Friend _CommitteeScoreLifetimeDisplay As Decimal
    Friend _ExhibitsScoreFytdDisplay As Decimal
    Friend _ExhibitsScoreLifetimeDisplay As Decimal
    Friend _GiftScoreFytdDisplay As Decimal
    Friend _GiftScoreLifetimeDisplay As Decimal
    Friend _InventoryProductScoreFytdDisplay As Decimal
    Friend _InventoryProductScoreLifetimeDisplay As Decimal
    Friend _MeetingScoreFytdDisplay As Decimal
    Friend _MeetingScoreLifetimeDisplay As Decimal
    Friend _MembershipDuesScoreFytdDisplay As Decimal
    Friend _MembershipDuesScoreLifetimeDisplay As Decimal
    Friend _MembershipScoreFytdDisplay As Decimal
    Friend _MembershipScoreLifetimeDisplay As Decimal
    Friend _OthertransactionsScoreFytdDisplay As Decimal
    Friend _OthertransactionsScoreLifetimeDisplay As Decimal
    Friend _PledgeScoreFytdDisplay As Decimal
    Friend _PledgeScoreLifetimeDisplay As Decimal
    Friend _SocialCommunityContributorScoreFytdDisplay As Decimal
    Friend _SocialCommunityContributorScoreLifetimeDisplay As Decimal
    Friend _SocialCommunityScoreFytdDisplay As Decimal
    Friend _SocialCommunityScoreLifetimeDisplay As Decimal
    Friend _SocialInfluencerScoreFytdDisplay As Decimal
    Friend _SocialInfluencerScoreLifetimeDisplay As Decimal
    Friend _SponsorshipsScoreFytdDisplay As Decimal
    Friend _SponsorshipsScoreLifetimeDisplay As Decimal
    Friend _SubscriptionsScoreFytdDisplay As Decimal
    Friend _SubscriptionsScoreLifetimeDisplay As Decimal
    Friend _VolunteerJobAssignmentScoreFytdDisplay As Decimal
    Friend _VolunteerJobAssignmentScoreLifetimeDisplay As Decimal
    ''' <summary>
    ''' The eight total Display fields shadow the totals read by key further down, but no line here
    ''' copies a stored total into its field. A total and its Display value can therefore differ
    ''' until assembly code sets the field.
    ''' </summary>
    Friend _TotalInvolvementLifetimeDisplay As Decimal
    Friend _TotalInvolvementFYTDDisplay As Decimal
    Friend _TotalTransactionLifetimeDisplay As Decimal
    Friend _TotalTransactionFYTDDisplay As Decimal
    Friend _TotalSocialLifetimeDisplay As Decimal
    Friend _TotalSocialFYTDDisplay As Decimal
    Friend _TotalScoreLifetimeDisplay As Decimal
    Friend _TotalScoreFYTDDisplay As Decimal
    ''' <summary>
    ''' The MeetingAttendance Display fields come last, as their properties do. Their position here
    ''' has no effect on binding order, which PropertyDescriptors sets by name.
    ''' </summary>
    Friend _MeetingAttendanceScoreFytdDisplay As Decimal
    Friend _MeetingAttendanceScoreLifetimeDisplay As Decimal

#End Region 'Members

#Region "Constructors"

    ''' <summary>
    ''' Builds an object with no container, row or schema supplied here. Getter and Setter then work
    ''' against whatever the base constructor sets up by default.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection with no data row by passing Nothing as the row. It
    ''' therefore goes through the same base constructor as the container-and-row overload, with an
    ''' empty row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands the collection and the DataRow to the base class unchanged. This class makes no check
    ''' on either, so a null container or row is left to the base class to handle.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row attached.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The formatter calls this constructor when it restores a serialized object. The stored state
    ''' goes straight to the matching base constructor, so any restoring of the keyed data is done
    ''' there.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region 'Constructors

#Region "Properties"

    ''' <summary>
    ''' Overrides the base member so that anything asking an instance for its container type gets
    ''' CustomerScoreRollupInfoList. If the list type is renamed or replaced, this line must change
    ''' with it.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(CustomerScoreRollupInfoList)
      End Get
    End Property

    ''' <summary>
    ''' CStr turns a Nothing from Getter into Nothing, and a DBNull value would fail the conversion
    ''' with InvalidCastException. The Setter takes the string as given, with no trimming or length
    ''' check here.
    ''' </summary>
    Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MasterCustomerId
      Get
        Return CStr(Getter("MasterCustomerId"))
      End Get
      Set(value As String)
        Setter("MasterCustomerId", value)
      End Set
    End Property

    ''' <summary>
    ''' CInt turns a Nothing from Getter into 0 and rounds a fractional value to the nearest even
    ''' integer. For example, 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SubCustomerId
      Get
        Return CInt(Getter("SubCustomerId"))
      End Get
      Set(value As Integer)
        Setter("SubCustomerId", value)
      End Set
    End Property

    ''' <summary>
    ''' The score properties all follow one pattern. The getter asks Getter for the value stored
    ''' under the property's own name and converts it with CDec, and the setter passes the new value
    ''' to Setter under that same name. A Nothing from Getter reads as 0, and DBNull would throw
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable Property MeetingScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingScoreLifetime
      Get
        Return CDec(Getter("MeetingScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("MeetingScoreLifetime", value)
      End Set
    End Property

    ''' <summary>
    ''' Lifetime and Fytd are separate keys, so setting one leaves the other unchanged. Code that
    ''' adds to a lifetime score must update the Fytd score itself if both are meant to move.
    ''' </summary>
    Public Overridable Property MeetingScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingScoreFytd
      Get
        Return CDec(Getter("MeetingScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("MeetingScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' The key text matches the property name throughout the class. This keeps the keyed store, the
    ''' interface member and the sort list in PropertyDescriptors all addressed by one name, so a
    ''' rename has to touch all three.
    ''' </summary>
    Public Overridable Property InventoryProductScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.InventoryProductScoreLifetime
      Get
        Return CDec(Getter("InventoryProductScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("InventoryProductScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property InventoryProductScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.InventoryProductScoreFytd
      Get
        Return CDec(Getter("InventoryProductScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("InventoryProductScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' Setter receives the Decimal exactly as passed. Nothing here keeps a score non-negative or
    ''' keeps a Fytd value at or below its lifetime value.
    ''' </summary>
    Public Overridable Property GiftScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.GiftScoreLifetime
      Get
        Return CDec(Getter("GiftScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("GiftScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property GiftScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.GiftScoreFytd
      Get
        Return CDec(Getter("GiftScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("GiftScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' For example, setting PledgeScoreFytd to 40 while PledgeScoreLifetime holds 25 is accepted
    ''' here as is. Any rule relating the two values must live in the calling code.
    ''' </summary>
    Public Overridable Property PledgeScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.PledgeScoreLifetime
      Get
        Return CDec(Getter("PledgeScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("PledgeScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property PledgeScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.PledgeScoreFytd
      Get
        Return CDec(Getter("PledgeScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("PledgeScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' Each score property is Overridable, so a derived type may change how it is read or stored.
    ''' Calls made through the interface reach that override, because the Implements clause binds
    ''' the interface member to this virtual property.
    ''' </summary>
    Public Overridable Property SubscriptionsScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SubscriptionsScoreLifetime
      Get
        Return CDec(Getter("SubscriptionsScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("SubscriptionsScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property SubscriptionsScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SubscriptionsScoreFytd
      Get
        Return CDec(Getter("SubscriptionsScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("SubscriptionsScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' CDec keeps the value's scale from the stored value. For example, a stored 7.50 comes back as
    ''' 7.50, not 7.5, and formatting for display is left to callers.
    ''' </summary>
    Public Overridable Property ExhibitsScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.ExhibitsScoreLifetime
      Get
        Return CDec(Getter("ExhibitsScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("ExhibitsScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property ExhibitsScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.ExhibitsScoreFytd
      Get
        Return CDec(Getter("ExhibitsScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("ExhibitsScoreFytd", value)
      End Set
    End Property

    Public Overridable Property AdvertisingScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AdvertisingScoreLifetime
      Get
        Return CDec(Getter("AdvertisingScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("AdvertisingScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property AdvertisingScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AdvertisingScoreFytd
      Get
        Return CDec(Getter("AdvertisingScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("AdvertisingScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' The lower-case t in Othertransactions is part of the property name, the interface member,
    ''' the key and the sort list entry alike. Renaming it means changing all four together.
    ''' </summary>
    Public Overridable Property OthertransactionsScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.OthertransactionsScoreLifetime
      Get
        Return CDec(Getter("OthertransactionsScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("OthertransactionsScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property OthertransactionsScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.OthertransactionsScoreFytd
      Get
        Return CDec(Getter("OthertransactionsScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("OthertransactionsScoreFytd", value)
      End Set
    End Property

    Public Overridable Property SponsorshipsScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SponsorshipsScoreLifetime
      Get
        Return CDec(Getter("SponsorshipsScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("SponsorshipsScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property SponsorshipsScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SponsorshipsScoreFytd
      Get
        Return CDec(Getter("SponsorshipsScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("SponsorshipsScoreFytd", value)
      End Set
    End Property

    Public Overridable Property CommitteeScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CommitteeScoreLifetime
      Get
        Return CDec(Getter("CommitteeScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("CommitteeScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property CommitteeScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CommitteeScoreFytd
      Get
        Return CDec(Getter("CommitteeScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("CommitteeScoreFytd", value)
      End Set
    End Property

    Public Overridable Property MembershipScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipScoreLifetime
      Get
        Return CDec(Getter("MembershipScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("MembershipScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property MembershipScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipScoreFytd
      Get
        Return CDec(Getter("MembershipScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("MembershipScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' The word Abstract here is part of the score's name, not the VB modifier; this is an ordinary
    ''' Overridable property with a getter and a setter.
    ''' </summary>
    Public Overridable Property AbstractAuthoredScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractAuthoredScoreLifetime
      Get
        Return CDec(Getter("AbstractAuthoredScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("AbstractAuthoredScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property AbstractAuthoredScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractAuthoredScoreFytd
      Get
        Return CDec(Getter("AbstractAuthoredScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("AbstractAuthoredScoreFytd", value)
      End Set
    End Property

    Public Overridable Property AbstractReviewedScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractReviewedScoreLifetime
      Get
        Return CDec(Getter("AbstractReviewedScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("AbstractReviewedScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property AbstractReviewedScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractReviewedScoreFytd
      Get
        Return CDec(Getter("AbstractReviewedScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("AbstractReviewedScoreFytd", value)
      End Set
    End Property

    Public Overridable Property VolunteerJobAssignmentScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.VolunteerJobAssignmentScoreLifetime
      Get
        Return CDec(Getter("VolunteerJobAssignmentScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("VolunteerJobAssignmentScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property VolunteerJobAssignmentScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.VolunteerJobAssignmentScoreFytd
      Get
        Return CDec(Getter("VolunteerJobAssignmentScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("VolunteerJobAssignmentScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' The three award scores that follow are independent keys, and none of them is derived from
    ''' another in this class.
    ''' </summary>
    Public Overridable Property AwardNomineeScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNomineeScoreLifetime
      Get
        Return CDec(Getter("AwardNomineeScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("AwardNomineeScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property AwardNomineeScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNomineeScoreFytd
      Get
        Return CDec(Getter("AwardNomineeScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("AwardNomineeScoreFytd", value)
      End Set
    End Property

    Public Overridable Property AwardNominationSubmittedScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNominationSubmittedScoreLifetime
      Get
        Return CDec(Getter("AwardNominationSubmittedScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("AwardNominationSubmittedScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property AwardNominationSubmittedScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNominationSubmittedScoreFytd
      Get
        Return CDec(Getter("AwardNominationSubmittedScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("AwardNominationSubmittedScoreFytd", value)
      End Set
    End Property

    Public Overridable Property AwardReviewedScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardReviewedScoreLifetime
      Get
        Return CDec(Getter("AwardReviewedScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("AwardReviewedScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property AwardReviewedScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardReviewedScoreFytd
      Get
        Return CDec(Getter("AwardReviewedScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("AwardReviewedScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' Read-only here, with no Setter call, so this class offers no way to change the value. CDate
    ''' turns a Nothing from Getter into Date.MinValue, which callers should not treat as a real
    ''' timestamp.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    ''' <summary>
    ''' Follows the same read-only pattern as AddedOn. Any change to this value has to come through
    ''' the base class or the code that loads the object.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    ''' <summary>
    ''' The MembershipDues scores are stored apart from the Membership scores above. Neither pair
    ''' feeds the other here, and both appear separately in the sort list.
    ''' </summary>
    Public Overridable Property MembershipDuesScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipDuesScoreLifetime
      Get
        Return CDec(Getter("MembershipDuesScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("MembershipDuesScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property MembershipDuesScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipDuesScoreFytd
      Get
        Return CDec(Getter("MembershipDuesScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("MembershipDuesScoreFytd", value)
      End Set
    End Property

    Public Overridable Property CertificationScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CertificationScoreLifetime
      Get
        Return CDec(Getter("CertificationScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("CertificationScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property CertificationScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CertificationScoreFytd
      Get
        Return CDec(Getter("CertificationScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("CertificationScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' The three social scores are separate keys, and their Display values and totals are not
    ''' computed from them in this class.
    ''' </summary>
    Public Overridable Property SocialCommunityScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityScoreLifetime
      Get
        Return CDec(Getter("SocialCommunityScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("SocialCommunityScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property SocialCommunityScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityScoreFytd
      Get
        Return CDec(Getter("SocialCommunityScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("SocialCommunityScoreFytd", value)
      End Set
    End Property

    Public Overridable Property SocialCommunityContributorScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityContributorScoreLifetime
      Get
        Return CDec(Getter("SocialCommunityContributorScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("SocialCommunityContributorScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property SocialCommunityContributorScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityContributorScoreFytd
      Get
        Return CDec(Getter("SocialCommunityContributorScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("SocialCommunityContributorScoreFytd", value)
      End Set
    End Property

    Public Overridable Property SocialInfluencerScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialInfluencerScoreLifetime
      Get
        Return CDec(Getter("SocialInfluencerScoreLifetime"))
      End Get
      Set(value As Decimal)
        Setter("SocialInfluencerScoreLifetime", value)
      End Set
    End Property

    Public Overridable Property SocialInfluencerScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialInfluencerScoreFytd
      Get
        Return CDec(Getter("SocialInfluencerScoreFytd"))
      End Get
      Set(value As Decimal)
        Setter("SocialInfluencerScoreFytd", value)
      End Set
    End Property

    ''' <summary>
    ''' Display properties return the Friend field directly and never go through Getter. They are
    ''' therefore not part of the keyed data, appear nowhere in the PropertyDescriptors sort list,
    ''' and read 0 until assembly code assigns the field.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractAuthoredScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractAuthoredScoreFytdDisplay
      Get
        Return _AbstractAuthoredScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AbstractAuthoredScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractAuthoredScoreLifetimeDisplay
      Get
        Return _AbstractAuthoredScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AbstractReviewedScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractReviewedScoreFytdDisplay
      Get
        Return _AbstractReviewedScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AbstractReviewedScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AbstractReviewedScoreLifetimeDisplay
      Get
        Return _AbstractReviewedScoreLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' Nothing here links this value to AdvertisingScoreFytd. If the two should agree, the code
    ''' that sets the field must keep them in step.
    ''' </summary>
    Public Overridable ReadOnly Property AdvertisingScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AdvertisingScoreFytdDisplay
      Get
        Return _AdvertisingScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AdvertisingScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AdvertisingScoreLifetimeDisplay
      Get
        Return _AdvertisingScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AwardNominationSubmittedScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNominationSubmittedScoreFytdDisplay
      Get
        Return _AwardNominationSubmittedScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AwardNominationSubmittedScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNominationSubmittedScoreLifetimeDisplay
      Get
        Return _AwardNominationSubmittedScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AwardNomineeScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNomineeScoreFytdDisplay
      Get
        Return _AwardNomineeScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AwardNomineeScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardNomineeScoreLifetimeDisplay
      Get
        Return _AwardNomineeScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AwardReviewedScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardReviewedScoreFytdDisplay
      Get
        Return _AwardReviewedScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property AwardReviewedScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.AwardReviewedScoreLifetimeDisplay
      Get
        Return _AwardReviewedScoreLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' The value is returned as stored in the field, with no rounding or scaling. Any display
    ''' formatting happens in the code that assigns the field or the code that shows it.
    ''' </summary>
    Public Overridable ReadOnly Property CertificationScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CertificationScoreFytdDisplay
      Get
        Return _CertificationScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property CertificationScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CertificationScoreLifetimeDisplay
      Get
        Return _CertificationScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CommitteeScoreFytdDisplay
      Get
        Return _CommitteeScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CommitteeScoreLifetimeDisplay
      Get
        Return _CommitteeScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property ExhibitsScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.ExhibitsScoreFytdDisplay
      Get
        Return _ExhibitsScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property ExhibitsScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.ExhibitsScoreLifetimeDisplay
      Get
        Return _ExhibitsScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property GiftScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.GiftScoreFytdDisplay
      Get
        Return _GiftScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property GiftScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.GiftScoreLifetimeDisplay
      Get
        Return _GiftScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property InventoryProductScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.InventoryProductScoreFytdDisplay
      Get
        Return _InventoryProductScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property InventoryProductScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.InventoryProductScoreLifetimeDisplay
      Get
        Return _InventoryProductScoreLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' This is a getter with no side effects, so reading it repeatedly during binding is cheap and
    ''' always returns the same field value until that field is reassigned.
    ''' </summary>
    Public Overridable ReadOnly Property MeetingScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingScoreFytdDisplay
      Get
        Return _MeetingScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property MeetingScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingScoreLifetimeDisplay
      Get
        Return _MeetingScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property MembershipDuesScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipDuesScoreFytdDisplay
      Get
        Return _MembershipDuesScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property MembershipDuesScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipDuesScoreLifetimeDisplay
      Get
        Return _MembershipDuesScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property MembershipScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipScoreFytdDisplay
      Get
        Return _MembershipScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property MembershipScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MembershipScoreLifetimeDisplay
      Get
        Return _MembershipScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property OthertransactionsScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.OthertransactionsScoreFytdDisplay
      Get
        Return _OthertransactionsScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property OthertransactionsScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.OthertransactionsScoreLifetimeDisplay
      Get
        Return _OthertransactionsScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property PledgeScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.PledgeScoreFytdDisplay
      Get
        Return _PledgeScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property PledgeScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.PledgeScoreLifetimeDisplay
      Get
        Return _PledgeScoreLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' As with every Display property, this one has no setter, so the interface offers read access
    ''' only. Writing the value requires access to the Friend field from inside the assembly.
    ''' </summary>
    Public Overridable ReadOnly Property SocialCommunityContributorScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityContributorScoreFytdDisplay
      Get
        Return _SocialCommunityContributorScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SocialCommunityContributorScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityContributorScoreLifetimeDisplay
      Get
        Return _SocialCommunityContributorScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SocialCommunityScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityScoreFytdDisplay
      Get
        Return _SocialCommunityScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SocialCommunityScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialCommunityScoreLifetimeDisplay
      Get
        Return _SocialCommunityScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SocialInfluencerScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialInfluencerScoreFytdDisplay
      Get
        Return _SocialInfluencerScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SocialInfluencerScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SocialInfluencerScoreLifetimeDisplay
      Get
        Return _SocialInfluencerScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SponsorshipsScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SponsorshipsScoreFytdDisplay
      Get
        Return _SponsorshipsScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SponsorshipsScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SponsorshipsScoreLifetimeDisplay
      Get
        Return _SponsorshipsScoreLifetimeDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SubscriptionsScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SubscriptionsScoreFytdDisplay
      Get
        Return _SubscriptionsScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property SubscriptionsScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.SubscriptionsScoreLifetimeDisplay
      Get
        Return _SubscriptionsScoreLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' The pair of VolunteerJobAssignment Display values mirrors the pair of keyed scores above in
    ''' name only; neither pair is computed from the other.
    ''' </summary>
    Public Overridable ReadOnly Property VolunteerJobAssignmentScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.VolunteerJobAssignmentScoreFytdDisplay
      Get
        Return _VolunteerJobAssignmentScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property VolunteerJobAssignmentScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.VolunteerJobAssignmentScoreLifetimeDisplay
      Get
        Return _VolunteerJobAssignmentScoreLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Involvement Lifetime Score
    ''' </summary>
    Public Overridable ReadOnly Property TotalInvolvementLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalInvolvementLifetime
      Get
        ' The total is read from its own key rather than summed from the component scores, so it
        ' equals whatever was stored. For example, if Getter returns 12.5 here, the property gives
        ' 12.5 even when the involvement scores add up to 10.
        Return CDec(Getter("TotalInvolvementLifetime"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Involvement FYTD Score
    ''' </summary>
    Public Overridable ReadOnly Property TotalInvolvementFYTD As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalInvolvementFYTD
      Get
        ' The total keys spell FYTD in capitals, while the component keys use Fytd. Code that
        ' fills this value under a key must use the same spelling as here.
        Return CDec(Getter("TotalInvolvementFYTD"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Transaction Lifetime Score
    ''' </summary>
    Public Overridable ReadOnly Property TotalTransactionLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalTransactionLifetime
      Get
        ' The transaction total has no setter, so it can change only through the base class's
        ' stored data, never through this property or the interface.
        Return CDec(Getter("TotalTransactionLifetime"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Transaction FYTD Score
    ''' </summary>
    Public Overridable ReadOnly Property TotalTransactionFYTD As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalTransactionFYTD
      Get
        Return CDec(Getter("TotalTransactionFYTD"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Social Lifetime Score
    ''' </summary>
    Public Overridable ReadOnly Property TotalSocialLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalSocialLifetime
      Get
        ' Like the other totals, this one passes through the stored number unchanged, and a
        ' Nothing from Getter reads as 0.
        Return CDec(Getter("TotalSocialLifetime"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Social Fytd Score
    ''' </summary>
    Public Overridable ReadOnly Property TotalSocialFYTD As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalSocialFYTD
      Get
        Return CDec(Getter("TotalSocialFYTD"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Score Lifetime
    ''' </summary>
    Public Overridable ReadOnly Property TotalScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalScoreLifetime
      Get
        ' The overall total is likewise stored rather than computed. The class does not add
        ' TotalInvolvement, TotalTransaction and TotalSocial to produce it, so the four can
        ' disagree if the stored data does.
        Return CDec(Getter("TotalScoreLifetime"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Score FYTD
    ''' </summary>
    Public Overridable ReadOnly Property TotalScoreFYTD As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalScoreFYTD
      Get
        Return CDec(Getter("TotalScoreFYTD"))
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Involvement Lifetime Score Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalInvolvementLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalInvolvementLifetimeDisplay
      Get
        ' Returns the Friend field, not TotalInvolvementLifetime. The two agree only if assembly
        ' code copies one into the other.
        Return _TotalInvolvementLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Involvement FYTD Score Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalInvolvementFYTDDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalInvolvementFYTDDisplay
      Get
        Return _TotalInvolvementFYTDDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Transaction Lifetime Score Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalTransactionLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalTransactionLifetimeDisplay
      Get
        Return _TotalTransactionLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Transaction FYTD Score Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalTransactionFYTDDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalTransactionFYTDDisplay
      Get
        ' The Display totals are outside the sort list, like the other Display values, so binding
        ' code sees them, if at all, after every named column.
        Return _TotalTransactionFYTDDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Social Lifetime Score Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalSocialLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalSocialLifetimeDisplay
      Get
        Return _TotalSocialLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Social Fytd Score Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalSocialFYTDDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalSocialFYTDDisplay
      Get
        Return _TotalSocialFYTDDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Score Lifetime Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalScoreLifetimeDisplay
      Get
        Return _TotalScoreLifetimeDisplay
      End Get
    End Property

    ''' <summary>
    ''' Gets the Total Score FYTD Display
    ''' </summary>
    Public Overridable ReadOnly Property TotalScoreFYTDDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.TotalScoreFYTDDisplay
      Get
        Return _TotalScoreFYTDDisplay
      End Get
    End Property

    ''' <summary>
    ''' The id is read-only with no setter, so it can only arrive through whatever the base class
    ''' loads. CInt turns a Nothing from Getter into 0.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerScoreRollupInfoId As Integer Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.CustomerScoreRollupInfoId
      Get
        Return CInt(Getter("CustomerScoreRollupInfoId"))
      End Get
    End Property

    ''' <summary>
    ''' Unlike the earlier component scores, the MeetingAttendance pair has no setter, so it cannot
    ''' be changed through this class. A ReadOnly property can implement only a read-only interface
    ''' member, so the interface offers no setter either.
    ''' </summary>
    Public Overridable ReadOnly Property MeetingAttendanceScoreFytd As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingAttendanceScoreFytd
      Get
        Return CDec(Getter("MeetingAttendanceScoreFytd"))
      End Get
    End Property

    Public Overridable ReadOnly Property MeetingAttendanceScoreLifetime As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingAttendanceScoreLifetime
      Get
        Return CDec(Getter("MeetingAttendanceScoreLifetime"))
      End Get
    End Property

    ''' <summary>
    ''' The Friend field returned here is the last pair declared in the Members region, and it
    ''' starts at 0 like the others.
    ''' </summary>
    Public Overridable ReadOnly Property MeetingAttendanceScoreFytdDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingAttendanceScoreFytdDisplay
      Get
        Return _MeetingAttendanceScoreFytdDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property MeetingAttendanceScoreLifetimeDisplay As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo.MeetingAttendanceScoreLifetimeDisplay
      Get
        Return _MeetingAttendanceScoreLifetimeDisplay
      End Get
    End Property

#End Region

#Region "functions"
    ''' <summary>
    ''' Builds the binding view of this type. It asks App.TypeCache for the properties of the type
    ''' that App maps to the ICustomerScoreRollupInfo interface, filtered by a Bindable(True)
    ''' attribute, then orders them by the name list. Because the method is Shared Shadows, it hides
    ''' any base member of the same name, so a call made through the BusinessObject type does not
    ''' reach this version.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' An upper bound of 58 gives 59 slots, indices 0 through 58. Adding a name means raising
      ' this bound as well; otherwise the new assignment throws IndexOutOfRangeException.
      Dim cols(58) As String
      ' This one-element array is the attribute filter. It carries only the Bindable attribute
      ' assigned below into the property lookup.
      Dim atts(0) As Attribute

      ' Names go in lifetime-then-Fytd pairs, following the property declaration order. This
      ' array's order is the column order that binding code receives, and the Display properties
      ' are deliberately absent from it.
      cols(0) = "MasterCustomerId"
      cols(1) = "SubCustomerId"
      cols(2) = "MeetingScoreLifetime"
      cols(3) = "MeetingScoreFytd"
      cols(4) = "InventoryProductScoreLifetime"
      cols(5) = "InventoryProductScoreFytd"
      cols(6) = "GiftScoreLifetime"
      cols(7) = "GiftScoreFytd"
      cols(8) = "PledgeScoreLifetime"
      cols(9) = "PledgeScoreFytd"
      cols(10) = "SubscriptionsScoreLifetime"
      cols(11) = "SubscriptionsScoreFytd"
      cols(12) = "ExhibitsScoreLifetime"
      cols(13) = "ExhibitsScoreFytd"
      cols(14) = "AdvertisingScoreLifetime"
      cols(15) = "AdvertisingScoreFytd"
      cols(16) = "OthertransactionsScoreLifetime"
      cols(17) = "OthertransactionsScoreFytd"
      cols(18) = "SponsorshipsScoreLifetime"
      cols(19) = "SponsorshipsScoreFytd"
      cols(20) = "CommitteeScoreLifetime"
      cols(21) = "CommitteeScoreFytd"
      cols(22) = "MembershipScoreLifetime"
      cols(23) = "MembershipScoreFytd"
      cols(24) = "AbstractAuthoredScoreLifetime"
      cols(25) = "AbstractAuthoredScoreFytd"
      cols(26) = "AbstractReviewedScoreLifetime"
      cols(27) = "AbstractReviewedScoreFytd"
      cols(28) = "VolunteerJobAssignmentScoreLifetime"
      cols(29) = "VolunteerJobAssignmentScoreFytd"
      cols(30) = "AwardNomineeScoreLifetime"
      cols(31) = "AwardNomineeScoreFytd"
      cols(32) = "AwardNominationSubmittedScoreLifetime"
      cols(33) = "AwardNominationSubmittedScoreFytd"
      cols(34) = "AwardReviewedScoreLifetime"
      cols(35) = "AwardReviewedScoreFytd"
      ' The audit dates sit between the award scores and the dues scores because that is where
      ' their properties are declared. Moving a line here moves that column for every consumer of
      ' this collection.
      cols(36) = "AddedOn"
      cols(37) = "ChangedOn"
      cols(38) = "MembershipDuesScoreLifetime"
      cols(39) = "MembershipDuesScoreFytd"
      cols(40) = "CertificationScoreLifetime"
      cols(41) = "CertificationScoreFytd"
      cols(42) = "SocialCommunityScoreLifetime"
      cols(43) = "SocialCommunityScoreFytd"
      cols(44) = "SocialCommunityContributorScoreLifetime"
      cols(45) = "SocialCommunityContributorScoreFytd"
      cols(46) = "SocialInfluencerScoreLifetime"
      cols(47) = "SocialInfluencerScoreFytd"
      ' The totals follow the social scores, each lifetime value before its FYTD value. The
      ' spelling here matches the property names exactly, which is what the sort compares against.
      cols(48) = "TotalInvolvementLifetime"
      cols(49) = "TotalInvolvementFYTD"
      cols(50) = "TotalTransactionLifetime"
      cols(51) = "TotalTransactionFYTD"
      cols(52) = "TotalSocialLifetime"
      cols(53) = "TotalSocialFYTD"
      cols(54) = "TotalScoreLifetime"
      cols(55) = "TotalScoreFYTD"
      ' The id and the MeetingAttendance pair close the list at index 58, which is why the array
      ' bound is 58.
      cols(56) = "CustomerScoreRollupInfoId"
      cols(57) = "MeetingAttendanceScoreFytd"
      cols(58) = "MeetingAttendanceScoreLifetime"

      ' Bindable(True) is the filter value, so descriptors whose Bindable setting is false are
      ' left out of the returned collection.
      atts(0) = New BindableAttribute(True)

      ' The descriptors come from whatever type App returns for the interface, not necessarily
      ' from this class. The cached lookup is what gets sorted below.
      Dim oProps As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo)), atts)

      ' Sort with a name array returns a new collection rather than reordering oProps. The listed
      ' names come first, in the array's order, and any remaining descriptors follow in the
      ' collection's default order. For example, a Display property that passes the filter would
      ' land after MeetingAttendanceScoreLifetime.
      Return oProps.Sort(cols)

    End Function
#End Region 'functions

  End Class
End Namespace
