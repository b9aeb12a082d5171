' Exposes one record of per-activity Lifetime and Fytd scores, two customer ids, two timestamps, a
' lookup id and eight totals as a business object. Each data-backed property asks the inherited
' Getter for a value by key and converts it with CType, and its setter drops any assignment. A
' second set of Display values lives in Friend Decimal fields behind ReadOnly properties, which
' change only when code in the same assembly writes those fields. The constructors forward to
' BusinessObject, and ContainerType names CustomerScoreInfoList as the holding collection. The
' Shared PropertyDescriptors function returns binding descriptors ordered by a fixed list of the
' data-backed property names.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Namespace CustomerInfo
    ''' <summary>
    ''' This is a generated <see cref="CustomerScoreInfo"/> business object.
    ''' </summary> 
    <Serializable()> _
    <System.ComponentModel.Description("Customer Score Detail Info")> _
    Public Class CustomerScoreInfo
        Inherits BusinessObject
        Implements ICustomerScoreInfo
#Region " Properties "
        ''' <summary>
        ''' These Display fields are plain members, not values read through Getter, so each starts
        ''' at 0 and keeps whatever was last assigned. Being Friend, code elsewhere in the assembly
        ''' can write them directly without going through the matching property.
        ''' </summary>
        Friend _AbstractAuthoredScoreFytdDisplay As Decimal
        ''' <summary>
        ''' Paired with the Fytd field above but fully separate from it, so assembly code that fills
        ''' one of the pair must write the other itself if both are to be shown.
        ''' </summary>
        Friend _AbstractAuthoredScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _AbstractReviewedScoreFytdDisplay As Decimal
        Friend _AbstractReviewedScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _AdvertisingScoreFytdDisplay As Decimal
        Friend _AdvertisingScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _AwardNominationSubmittedScoreFytdDisplay As Decimal
        Friend _AwardNominationSubmittedScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _AwardNomineeScoreFytdDisplay As Decimal
        Friend _AwardNomineeScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _AwardReviewedScoreFytdDisplay As Decimal
        Friend _AwardReviewedScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _CertificationScoreFytdDisplay As Decimal
        Friend _CertificationScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _CommitteeScoreFytdDisplay As Decimal
        Friend _CommitteeScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _ExhibitsScoreFytdDisplay As Decimal
        Friend _ExhibitsScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _GiftScoreFytdDisplay As Decimal
        Friend _GiftScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _InventoryProductScoreFytdDisplay As Decimal
        Friend _InventoryProductScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        ''' <summary>
        ''' This Lifetime field has no Fytd field beside it. Its partner, _MeetingScoreFytdDisplay,
        ''' is declared further down, after the volunteer fields.
        ''' </summary>
        Friend _MeetingScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _MembershipDuesScoreFytdDisplay As Decimal
        Friend _MembershipDuesScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _MembershipScoreFytdDisplay As Decimal
        Friend _MembershipScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _OthertransactionsScoreFytdDisplay As Decimal
        Friend _OthertransactionsScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _PledgeScoreFytdDisplay As Decimal
        Friend _PledgeScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _SocialCommunityContributorScoreFytdDisplay As Decimal
        Friend _SocialCommunityContributorScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _SocialCommunityScoreFytdDisplay As Decimal
        Friend _SocialCommunityScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _SocialInfluencerScoreFytdDisplay As Decimal
        Friend _SocialInfluencerScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _SponsorshipsScoreFytdDisplay As Decimal
        Friend _SponsorshipsScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _SubscriptionsScoreFytdDisplay As Decimal
        Friend _SubscriptionsScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        Friend _VolunteerJobAssignmentScoreFytdDisplay As Decimal
        Friend _VolunteerJobAssignmentScoreLifetimeDisplay As Decimal
#End Region
#Region " Properties "
        ''' <summary>
        ''' Partner of _MeetingScoreLifetimeDisplay, declared much earlier. Where it is declared
        ''' plays no part in how MeetingScoreFytdDisplay reaches it, because the property names the
        ''' field directly.
        ''' </summary>
        Friend _MeetingScoreFytdDisplay As Decimal
#End Region
#Region " Properties "

        ''' <summary>
        ''' The total display fields follow the same rule. Nothing in this class computes them from
        ''' the per-activity display values, so they stay 0 until something assigns them.
        ''' </summary>
        Friend _TotalInvolvementLifetimeDisplay As Decimal
        ''' <summary>
        ''' The eight total fields run Lifetime then FYTD for involvement, transaction, social and
        ''' overall score, in the same order as the data-backed totals and the ReadOnly total
        ''' Display properties.
        ''' </summary>
        Friend _TotalInvolvementFYTDDisplay As Decimal
        Friend _TotalTransactionLifetimeDisplay As Decimal
        Friend _TotalTransactionFYTDDisplay As Decimal
        Friend _TotalSocialLifetimeDisplay As Decimal
        Friend _TotalSocialFYTDDisplay As Decimal
        Friend _TotalScoreLifetimeDisplay As Decimal
        Friend _TotalScoreFYTDDisplay As Decimal
#End Region
#Region " Properties "
        ''' <summary>
        ''' The attendance display values work the same way. They are independent of
        ''' MeetingAttendanceScoreFytd and MeetingAttendanceScoreLifetime, which are read through
        ''' Getter.
        ''' </summary>
        Friend _MeetingAttendanceScoreFytdDisplay As Decimal
        ''' <summary>
        ''' Declared apart from the other Display fields. They back only the two attendance Display
        ''' properties in the added calculation region near the end of the class.
        ''' </summary>
        Friend _MeetingAttendanceScoreLifetimeDisplay As Decimal
#End Region
#Region " Constructors"
        '''<summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            ' Passes neither a container nor a row, so whatever Getter returns for such an object
            ' is decided entirely by BusinessObject, not by anything in this class.
            MyBase.New()
        End Sub
        '''<summary>
        ''' Sets up this BusinessObject in the specified Collection
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' The cast gives the Nothing argument a definite type, so the call binds to the base
            ' overload that takes a container and a DataRow.
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub
        '''<summary>
        ''' Sets up this BusinessObject in the specified Collection with a supplied data row
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Row is passed through as it is. This class neither checks it for Nothing nor reads
            ' from it, so every value reaches the properties below only by way of Getter.
            MyBase.New(Container, Row)
        End Sub
        '''<summary>
        ''' Creating this object without a container but with a settable ISchema for use as a "Template" object.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            ' No container is given here. This class keeps nothing from Schema itself and hands it
            ' straight to the base.
            MyBase.New(Schema)
        End Sub
        '''<summary>
        ''' Creating this object for Serialization
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' Takes no values of its own from info. The Friend Display fields are not read here,
            ' so whether they come back after deserialization depends on BusinessObject alone.
            MyBase.New(info, context)
        End Sub
#End Region

        ''' <summary>
        ''' Names the collection type that holds instances of this object. It must stay in step with
        ''' CustomerScoreInfoList if that list is renamed or replaced.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObjectCore.ContainerType
            Get
                ' Returns a Type, so no list is created here. The property is Overrides and not
                ' NotOverridable, so a subclass may name another list type in its place.
                Return GetType(CustomerScoreInfoList)
            End Get
        End Property
#Region "   Property Definitions    "


        ''' <summary>
        ''' The setter is empty, so assigning MasterCustomerId has no effect, and the next read
        ''' still returns what Getter supplies. Every data-backed property in this region follows
        ''' the same pattern.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements ICustomerScoreInfo.MasterCustomerId
            Get
                Dim oValue As String
                ' CType of Nothing to String yields Nothing, so callers must allow for a Nothing
                ' id.
                oValue = CType(Getter("MasterCustomerId"), String)
                ' CType to String converts rather than rejects a non-string, so an id that Getter
                ' hands back as the number 123 is returned as the text "123".
                Return oValue
            End Get
            Set(value As String)
            End Set
        End Property

        ''' <summary>
        ''' Assignments are discarded here as well. The value comes only through Getter.
        ''' </summary>
        Public Overridable Property SubCustomerId() As String Implements ICustomerScoreInfo.SubCustomerId
            Get
                Dim oValue As String
                ' Read under its own key, separate from MasterCustomerId. The two ids are not
                ' checked against each other, so one can be Nothing while the other has a value.
                oValue = CType(Getter("SubCustomerId"), String)
                Return oValue
            End Get
            Set(value As String)
            End Set
        End Property

        ''' <summary>
        ''' Each activity score comes as a Lifetime value and a Fytd value read under separate
        ''' names. Neither is derived from the other in this class.
        ''' </summary>
        Public Overridable Property MeetingScoreLifetime() As Decimal Implements ICustomerScoreInfo.MeetingScoreLifetime
            Get
                Dim oValue As Decimal
                ' If Getter returns Nothing, CType turns it into 0, so a missing score cannot be
                ' told apart from a real zero. A value that cannot be converted to Decimal makes
                ' the cast throw InvalidCastException.
                oValue = CType(Getter("MeetingScoreLifetime"), Decimal)
                ' Worked example: if Getter returns the Integer 12, CType widens it and the
                ' property returns 12D. A Double of 1E+30 is beyond the Decimal range and throws
                ' OverflowException.
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        ''' <summary>
        ''' Read independently of MeetingScoreLifetime. A Fytd value larger than its Lifetime value
        ''' is not prevented here.
        ''' </summary>
        Public Overridable Property MeetingScoreFytd() As Decimal Implements ICustomerScoreInfo.MeetingScoreFytd
            Get
                Dim oValue As Decimal
                ' Only Nothing maps to 0. If Getter returns DBNull.Value, the Decimal conversion
                ' throws InvalidCastException instead.
                oValue = CType(Getter("MeetingScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property InventoryProductScoreLifetime() As Decimal Implements ICustomerScoreInfo.InventoryProductScoreLifetime
            Get
                Dim oValue As Decimal
                ' A String from Getter is parsed as a number, so "15" gives 15D, while text such
                ' as "n/a" throws InvalidCastException.
                oValue = CType(Getter("InventoryProductScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property InventoryProductScoreFytd() As Decimal Implements ICustomerScoreInfo.InventoryProductScoreFytd
            Get
                Dim oValue As Decimal
                ' A Boolean from Getter converts by Visual Basic rules, True to -1D and False to
                ' 0D, so a flag stored under this key would read as a negative score.
                oValue = CType(Getter("InventoryProductScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property GiftScoreLifetime() As Decimal Implements ICustomerScoreInfo.GiftScoreLifetime
            Get
                Dim oValue As Decimal
                ' No rounding is applied. A Decimal from Getter such as 1234.56 comes back exactly
                ' as 1234.56.
                oValue = CType(Getter("GiftScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property GiftScoreFytd() As Decimal Implements ICustomerScoreInfo.GiftScoreFytd
            Get
                Dim oValue As Decimal
                ' This property keeps no copy of the value. Each read goes through Getter again,
                ' so two reads show any change in what Getter returns between them.
                oValue = CType(Getter("GiftScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property PledgeScoreLifetime() As Decimal Implements ICustomerScoreInfo.PledgeScoreLifetime
            Get
                Dim oValue As Decimal
                ' A negative value from Getter, such as -5, is returned as -5D. Nothing here
                ' clamps scores to zero or above.
                oValue = CType(Getter("PledgeScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property PledgeScoreFytd() As Decimal Implements ICustomerScoreInfo.PledgeScoreFytd
            Get
                Dim oValue As Decimal
                ' Fytd and Lifetime use distinct key strings. Both are Decimal, so swapping
                ' "PledgeScoreFytd" and "PledgeScoreLifetime" would swap the two values without
                ' any error.
                oValue = CType(Getter("PledgeScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SubscriptionsScoreLifetime() As Decimal Implements ICustomerScoreInfo.SubscriptionsScoreLifetime
            Get
                Dim oValue As Decimal
                ' Renaming this property means updating propertyNames(10) to the new name as well.
                ' The Getter key is a separate string and changes only if the data name changes.
                oValue = CType(Getter("SubscriptionsScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SubscriptionsScoreFytd() As Decimal Implements ICustomerScoreInfo.SubscriptionsScoreFytd
            Get
                Dim oValue As Decimal
                ' A value such as 2.345 from Getter stays 2.345D here. Rounding for presentation
                ' is not done anywhere in this property.
                oValue = CType(Getter("SubscriptionsScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property ExhibitsScoreLifetime() As Decimal Implements ICustomerScoreInfo.ExhibitsScoreLifetime
            Get
                Dim oValue As Decimal
                ' As a Decimal getter this never returns Nothing. Callers can add
                ' ExhibitsScoreLifetime to other scores without a null check, but a missing value
                ' adds 0.
                oValue = CType(Getter("ExhibitsScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property ExhibitsScoreFytd() As Decimal Implements ICustomerScoreInfo.ExhibitsScoreFytd
            Get
                Dim oValue As Decimal
                ' Worked example: a Long of 9000000000 from Getter fits within Decimal and is
                ' returned as 9000000000D without overflow.
                oValue = CType(Getter("ExhibitsScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AdvertisingScoreLifetime() As Decimal Implements ICustomerScoreInfo.AdvertisingScoreLifetime
            Get
                Dim oValue As Decimal
                ' Being Overridable, this getter may be replaced in a subclass. Calls made through
                ' ICustomerScoreInfo reach that override too, because the interface member is
                ' implemented by this Overridable property.
                oValue = CType(Getter("AdvertisingScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AdvertisingScoreFytd() As Decimal Implements ICustomerScoreInfo.AdvertisingScoreFytd
            Get
                Dim oValue As Decimal
                ' This value has no link to AdvertisingScoreFytdDisplay. With Getter returning 8
                ' and the field never written, this property gives 8D while the Display property
                ' gives 0D.
                oValue = CType(Getter("AdvertisingScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property OthertransactionsScoreLifetime() As Decimal Implements ICustomerScoreInfo.OthertransactionsScoreLifetime
            Get
                Dim oValue As Decimal
                ' The key keeps the lower-case t in "Othertransactions". A key written
                ' "OtherTransactions" is a different string, and whether Getter treats the two
                ' alike is up to BusinessObject.
                oValue = CType(Getter("OthertransactionsScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property OthertransactionsScoreFytd() As Decimal Implements ICustomerScoreInfo.OthertransactionsScoreFytd
            Get
                Dim oValue As Decimal
                ' propertyNames(17) repeats this same lower-case spelling, and it must match the
                ' property name exactly for the list to place the property at that position.
                oValue = CType(Getter("OthertransactionsScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SponsorshipsScoreLifetime() As Decimal Implements ICustomerScoreInfo.SponsorshipsScoreLifetime
            Get
                Dim oValue As Decimal
                ' The Lifetime value is read without reference to the Fytd key. A record that
                ' holds only "SponsorshipsScoreFytd" yields 0D here if Getter returns Nothing for
                ' the missing name.
                oValue = CType(Getter("SponsorshipsScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SponsorshipsScoreFytd() As Decimal Implements ICustomerScoreInfo.SponsorshipsScoreFytd
            Get
                Dim oValue As Decimal
                ' Reading SponsorshipsScoreFytd and SponsorshipsScoreLifetime makes two separate
                ' Getter calls with no batch read, and the order of the two reads does not matter.
                oValue = CType(Getter("SponsorshipsScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property CommitteeScoreLifetime() As Decimal Implements ICustomerScoreInfo.CommitteeScoreLifetime
            Get
                Dim oValue As Decimal
                ' A Double of 2.5 from Getter converts to 2.5D. Unlike the Integer cast used for
                ' CustomerScoreInfoId, this conversion does not round to a whole number.
                oValue = CType(Getter("CommitteeScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property CommitteeScoreFytd() As Decimal Implements ICustomerScoreInfo.CommitteeScoreFytd
            Get
                Dim oValue As Decimal
                ' Committee Fytd follows Committee Lifetime at propertyNames 20 and 21. This is
                ' the Lifetime-then-Fytd order that most activity pairs keep.
                oValue = CType(Getter("CommitteeScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property MembershipScoreLifetime() As Decimal Implements ICustomerScoreInfo.MembershipScoreLifetime
            Get
                Dim oValue As Decimal
                ' MembershipScoreLifetime and MembershipDuesScoreLifetime use separate keys and
                ' are never combined here, so a caller who wants both has to read both.
                oValue = CType(Getter("MembershipScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property MembershipScoreFytd() As Decimal Implements ICustomerScoreInfo.MembershipScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("MembershipScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AbstractAuthoredScoreLifetime() As Decimal Implements ICustomerScoreInfo.AbstractAuthoredScoreLifetime
            Get
                Dim oValue As Decimal
                ' Neither Abstract score pair is added into any total in this class.
                ' TotalInvolvementLifetime and the other totals come from their own keys.
                oValue = CType(Getter("AbstractAuthoredScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AbstractAuthoredScoreFytd() As Decimal Implements ICustomerScoreInfo.AbstractAuthoredScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("AbstractAuthoredScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AbstractReviewedScoreLifetime() As Decimal Implements ICustomerScoreInfo.AbstractReviewedScoreLifetime
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("AbstractReviewedScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AbstractReviewedScoreFytd() As Decimal Implements ICustomerScoreInfo.AbstractReviewedScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("AbstractReviewedScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property VolunteerJobAssignmentScoreLifetime() As Decimal Implements ICustomerScoreInfo.VolunteerJobAssignmentScoreLifetime
            Get
                Dim oValue As Decimal
                ' This pair takes propertyNames slots 28 and 29, so inserting a name before them
                ' in the list moves their bound column positions.
                oValue = CType(Getter("VolunteerJobAssignmentScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property VolunteerJobAssignmentScoreFytd() As Decimal Implements ICustomerScoreInfo.VolunteerJobAssignmentScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("VolunteerJobAssignmentScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AwardNomineeScoreLifetime() As Decimal Implements ICustomerScoreInfo.AwardNomineeScoreLifetime
            Get
                Dim oValue As Decimal
                ' The three award pairs follow in the order Nominee, NominationSubmitted,
                ' Reviewed, and propertyNames copies that order at slots 30 to 35.
                oValue = CType(Getter("AwardNomineeScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AwardNomineeScoreFytd() As Decimal Implements ICustomerScoreInfo.AwardNomineeScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("AwardNomineeScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AwardNominationSubmittedScoreLifetime() As Decimal Implements ICustomerScoreInfo.AwardNominationSubmittedScoreLifetime
            Get
                Dim oValue As Decimal
                ' The keys for NominationSubmitted and Nominee differ only inside the name, so a
                ' mistyped key would read the other score without any error.
                oValue = CType(Getter("AwardNominationSubmittedScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AwardNominationSubmittedScoreFytd() As Decimal Implements ICustomerScoreInfo.AwardNominationSubmittedScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("AwardNominationSubmittedScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AwardReviewedScoreLifetime() As Decimal Implements ICustomerScoreInfo.AwardReviewedScoreLifetime
            Get
                Dim oValue As Decimal
                ' The award group ends with this pair. AddedOn and ChangedOn come next in both the
                ' declarations and propertyNames.
                oValue = CType(Getter("AwardReviewedScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property AwardReviewedScoreFytd() As Decimal Implements ICustomerScoreInfo.AwardReviewedScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("AwardReviewedScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        ''' <summary>
        ''' The setter is empty, so assignments are discarded, as with the scores.
        ''' </summary>
        Public Overridable Property AddedOn() As Date Implements ICustomerScoreInfo.AddedOn
            Get
                Dim oValue As Date
                ' A Nothing from Getter converts to Date.MinValue, so an unset AddedOn reads as
                ' that value instead of failing.
                oValue = CType(Getter("AddedOn"), Date)
                ' A String from Getter is parsed as a date, and text that does not parse throws
                ' InvalidCastException. DBNull.Value also throws rather than giving Date.MinValue.
                Return oValue
            End Get
            Set(value As Date)
            End Set
        End Property

        Public Overridable Property ChangedOn() As Date Implements ICustomerScoreInfo.ChangedOn
            Get
                Dim oValue As Date
                ' The same conversion applies: a Nothing from Getter gives Date.MinValue.
                oValue = CType(Getter("ChangedOn"), Date)
                ' AddedOn and ChangedOn are read separately. Nothing here requires ChangedOn to be
                ' on or after AddedOn, so code comparing them should allow for either order.
                Return oValue
            End Get
            Set(value As Date)
            End Set
        End Property

        Public Overridable Property MembershipDuesScoreLifetime() As Decimal Implements ICustomerScoreInfo.MembershipDuesScoreLifetime
            Get
                Dim oValue As Decimal
                ' The dues scores sit apart from the membership scores in propertyNames, at 38-39
                ' rather than beside 22-23, because the list follows declaration order.
                oValue = CType(Getter("MembershipDuesScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property MembershipDuesScoreFytd() As Decimal Implements ICustomerScoreInfo.MembershipDuesScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("MembershipDuesScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        ''' <summary>
        ''' The three social Fytd scores are declared before their Lifetime forms.
        ''' PropertyDescriptors keeps this same order at indices 40 to 47, which fixes the order of
        ''' bound columns.
        ''' </summary>
        Public Overridable Property SocialCommunityScoreFytd() As Decimal Implements ICustomerScoreInfo.SocialCommunityScoreFytd
            Get
                Dim oValue As Decimal
                ' The three social Fytd scores use separate keys. None is derived from another or
                ' from TotalSocialFYTD, so their sum need not equal that total.
                oValue = CType(Getter("SocialCommunityScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SocialCommunityContributorScoreFytd() As Decimal Implements ICustomerScoreInfo.SocialCommunityContributorScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("SocialCommunityContributorScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SocialInfluencerScoreFytd() As Decimal Implements ICustomerScoreInfo.SocialInfluencerScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("SocialInfluencerScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property CertificationScoreLifetime() As Decimal Implements ICustomerScoreInfo.CertificationScoreLifetime
            Get
                Dim oValue As Decimal
                ' Certification sits between the social Fytd and social Lifetime scores, at
                ' propertyNames 43 and 44, which splits the social group in bound views.
                oValue = CType(Getter("CertificationScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property CertificationScoreFytd() As Decimal Implements ICustomerScoreInfo.CertificationScoreFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("CertificationScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SocialCommunityScoreLifetime() As Decimal Implements ICustomerScoreInfo.SocialCommunityScoreLifetime
            Get
                Dim oValue As Decimal
                ' The social Lifetime scores come after Certification, so each social Fytd value
                ' and its Lifetime partner are five slots apart in propertyNames, for example 40
                ' and 45.
                oValue = CType(Getter("SocialCommunityScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SocialCommunityContributorScoreLifetime() As Decimal Implements ICustomerScoreInfo.SocialCommunityContributorScoreLifetime
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("SocialCommunityContributorScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property SocialInfluencerScoreLifetime() As Decimal Implements ICustomerScoreInfo.SocialInfluencerScoreLifetime
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("SocialInfluencerScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property
#End Region
#Region "   Calculation Properties  "
        ''' <summary>
        ''' Display properties only return and store their backing field. They never call Getter, so
        ''' setting AbstractAuthoredScoreFytdDisplay leaves AbstractAuthoredScoreFytd unchanged, and
        ''' the reverse also holds. None of them is named in PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property AbstractAuthoredScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.AbstractAuthoredScoreFytdDisplay
            Get
                ' Worked example: if AbstractAuthoredScoreFytd reads 4D and no assembly code has
                ' written the field, this returns 0D. It changes only after a write to
                ' _AbstractAuthoredScoreFytdDisplay.
                Return _AbstractAuthoredScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AbstractAuthoredScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.AbstractAuthoredScoreLifetimeDisplay
            Get
                ' The property is ReadOnly, so code outside the assembly cannot change this value.
                ' Only a write to the Friend field changes what it returns.
                Return _AbstractAuthoredScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AbstractReviewedScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.AbstractReviewedScoreFytdDisplay
            Get
                Return _AbstractReviewedScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AbstractReviewedScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.AbstractReviewedScoreLifetimeDisplay
            Get
                Return _AbstractReviewedScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AdvertisingScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.AdvertisingScoreFytdDisplay
            Get
                Return _AdvertisingScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AdvertisingScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.AdvertisingScoreLifetimeDisplay
            Get
                Return _AdvertisingScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AwardNominationSubmittedScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.AwardNominationSubmittedScoreFytdDisplay
            Get
                Return _AwardNominationSubmittedScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AwardNominationSubmittedScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.AwardNominationSubmittedScoreLifetimeDisplay
            Get
                Return _AwardNominationSubmittedScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AwardNomineeScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.AwardNomineeScoreFytdDisplay
            Get
                Return _AwardNomineeScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AwardNomineeScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.AwardNomineeScoreLifetimeDisplay
            Get
                Return _AwardNomineeScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AwardReviewedScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.AwardReviewedScoreFytdDisplay
            Get
                Return _AwardReviewedScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property AwardReviewedScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.AwardReviewedScoreLifetimeDisplay
            Get
                Return _AwardReviewedScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property CertificationScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.CertificationScoreFytdDisplay
            Get
                ' The Implements clause maps this to
                ' ICustomerScoreInfo.CertificationScoreFytdDisplay, so callers using the interface
                ' see the same field value as callers using the class.
                Return _CertificationScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property CertificationScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.CertificationScoreLifetimeDisplay
            Get
                Return _CertificationScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property CommitteeScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.CommitteeScoreFytdDisplay
            Get
                Return _CommitteeScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property CommitteeScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.CommitteeScoreLifetimeDisplay
            Get
                Return _CommitteeScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property ExhibitsScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.ExhibitsScoreFytdDisplay
            Get
                Return _ExhibitsScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property ExhibitsScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.ExhibitsScoreLifetimeDisplay
            Get
                Return _ExhibitsScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property GiftScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.GiftScoreFytdDisplay
            Get
                Return _GiftScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property GiftScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.GiftScoreLifetimeDisplay
            Get
                Return _GiftScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property InventoryProductScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.InventoryProductScoreFytdDisplay
            Get
                Return _InventoryProductScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property InventoryProductScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.InventoryProductScoreLifetimeDisplay
            Get
                Return _InventoryProductScoreLifetimeDisplay
            End Get
        End Property
        ''' <summary>
        ''' The Fytd partner of this value, MeetingScoreFytdDisplay, is declared at the end of this
        ''' region rather than beside it.
        ''' </summary>
        Public Overridable ReadOnly Property MeetingScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.MeetingScoreLifetimeDisplay
            Get
                ' This returns the field as stored. No Getter read or Fytd value plays any part in
                ' the result.
                Return _MeetingScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property MembershipDuesScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.MembershipDuesScoreFytdDisplay
            Get
                Return _MembershipDuesScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property MembershipDuesScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.MembershipDuesScoreLifetimeDisplay
            Get
                Return _MembershipDuesScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property MembershipScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.MembershipScoreFytdDisplay
            Get
                Return _MembershipScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property MembershipScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.MembershipScoreLifetimeDisplay
            Get
                Return _MembershipScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property OthertransactionsScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.OthertransactionsScoreFytdDisplay
            Get
                Return _OthertransactionsScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property OthertransactionsScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.OthertransactionsScoreLifetimeDisplay
            Get
                Return _OthertransactionsScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property PledgeScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.PledgeScoreFytdDisplay
            Get
                Return _PledgeScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property PledgeScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.PledgeScoreLifetimeDisplay
            Get
                Return _PledgeScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SocialCommunityContributorScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.SocialCommunityContributorScoreFytdDisplay
            Get
                Return _SocialCommunityContributorScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SocialCommunityContributorScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.SocialCommunityContributorScoreLifetimeDisplay
            Get
                Return _SocialCommunityContributorScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SocialCommunityScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.SocialCommunityScoreFytdDisplay
            Get
                Return _SocialCommunityScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SocialCommunityScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.SocialCommunityScoreLifetimeDisplay
            Get
                Return _SocialCommunityScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SocialInfluencerScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.SocialInfluencerScoreFytdDisplay
            Get
                Return _SocialInfluencerScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SocialInfluencerScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.SocialInfluencerScoreLifetimeDisplay
            Get
                Return _SocialInfluencerScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SponsorshipsScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.SponsorshipsScoreFytdDisplay
            Get
                Return _SponsorshipsScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SponsorshipsScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.SponsorshipsScoreLifetimeDisplay
            Get
                Return _SponsorshipsScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SubscriptionsScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.SubscriptionsScoreFytdDisplay
            Get
                Return _SubscriptionsScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property SubscriptionsScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.SubscriptionsScoreLifetimeDisplay
            Get
                Return _SubscriptionsScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property VolunteerJobAssignmentScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.VolunteerJobAssignmentScoreFytdDisplay
            Get
                Return _VolunteerJobAssignmentScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property VolunteerJobAssignmentScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.VolunteerJobAssignmentScoreLifetimeDisplay
            Get
                Return _VolunteerJobAssignmentScoreLifetimeDisplay
            End Get
        End Property
        ''' <summary>
        ''' This pairs with MeetingScoreLifetimeDisplay above. It has its own field and is not
        ''' linked to it.
        ''' </summary>
        Public Overridable ReadOnly Property MeetingScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.MeetingScoreFytdDisplay
            Get
                Return _MeetingScoreFytdDisplay
            End Get
        End Property

        ''' <summary>
        ''' The totals are read through Getter like the other scores. They are not summed from the
        ''' per-activity values in this class, so changing a Display value leaves them as they are.
        ''' </summary>
        Public Overridable Property TotalInvolvementLifetime() As Decimal Implements ICustomerScoreInfo.TotalInvolvementLifetime
            Get
                Dim oValue As Decimal
                ' The key is spelled "Fytd" here but "FYTD" for the transaction, social and score
                ' totals. Each key is passed exactly as written, so a rename must keep the string
                ' and the property name in step.
                oValue = CType(Getter("TotalInvolvementLifetime"), Decimal)
                ' If the stored total differs from the sum of the activity scores, for example
                ' activities adding to 30 while Getter returns 25, this property still returns
                ' 25D. No check is made.
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property TotalInvolvementFytd() As Decimal Implements ICustomerScoreInfo.TotalInvolvementFytd
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("TotalInvolvementFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property TotalTransactionLifetime() As Decimal Implements ICustomerScoreInfo.TotalTransactionLifetime
            Get
                Dim oValue As Decimal
                ' Transaction totals are read by key only. Which activity scores count toward them
                ' is not decided anywhere in this class.
                oValue = CType(Getter("TotalTransactionLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        ''' <summary>
        ''' The casing here is FYTD, unlike TotalInvolvementFytd. PropertyDescriptors repeats each
        ''' spelling exactly, and both places must change together.
        ''' </summary>
        Public Overridable Property TotalTransactionFYTD() As Decimal Implements ICustomerScoreInfo.TotalTransactionFYTD
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("TotalTransactionFYTD"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property TotalSocialLifetime() As Decimal Implements ICustomerScoreInfo.TotalSocialLifetime
            Get
                Dim oValue As Decimal
                ' If Getter returns Nothing here, this reads 0D even when all three social
                ' Lifetime scores are positive.
                oValue = CType(Getter("TotalSocialLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property TotalSocialFYTD() As Decimal Implements ICustomerScoreInfo.TotalSocialFYTD
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("TotalSocialFYTD"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property TotalScoreLifetime() As Decimal Implements ICustomerScoreInfo.TotalScoreLifetime
            Get
                Dim oValue As Decimal
                ' This value is not summed from the other totals. With TotalInvolvementLifetime,
                ' TotalTransactionLifetime and TotalSocialLifetime at 10, 20 and 5, it returns
                ' whatever Getter holds, not 35.
                oValue = CType(Getter("TotalScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property TotalScoreFYTD() As Decimal Implements ICustomerScoreInfo.TotalScoreFYTD
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("TotalScoreFYTD"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        ''' <summary>
        ''' These display totals are settable, but they do not feed the data-backed totals above.
        ''' Their names use FYTD even where the source property, TotalInvolvementFytd, uses Fytd.
        ''' </summary>
        Public Overridable ReadOnly Property TotalInvolvementLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.TotalInvolvementLifetimeDisplay
            Get
                ' Returns the Friend field only. The property is ReadOnly with no setter, so code
                ' outside the assembly cannot assign a display total.
                Return _TotalInvolvementLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property TotalInvolvementFYTDDisplay() As Decimal Implements ICustomerScoreInfo.TotalInvolvementFYTDDisplay
            Get
                Return _TotalInvolvementFYTDDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property TotalTransactionLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.TotalTransactionLifetimeDisplay
            Get
                Return _TotalTransactionLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property TotalTransactionFYTDDisplay() As Decimal Implements ICustomerScoreInfo.TotalTransactionFYTDDisplay
            Get
                Return _TotalTransactionFYTDDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property TotalSocialLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.TotalSocialLifetimeDisplay
            Get
                Return _TotalSocialLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property TotalSocialFYTDDisplay() As Decimal Implements ICustomerScoreInfo.TotalSocialFYTDDisplay
            Get
                Return _TotalSocialFYTDDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property TotalScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.TotalScoreLifetimeDisplay
            Get
                Return _TotalScoreLifetimeDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property TotalScoreFYTDDisplay() As Decimal Implements ICustomerScoreInfo.TotalScoreFYTDDisplay
            Get
                ' The last of the eight display totals. It never consults TotalScoreFYTD, so with
                ' Getter returning 90 for that total, this still reads 0D until its field is
                ' written.
                Return _TotalScoreFYTDDisplay
            End Get
        End Property
#End Region
#Region "   Lookup Properties   "
        Public Overridable Property CustomerScoreInfoId() As Integer Implements ICustomerScoreInfo.CustomerScoreInfoId
            Get
                Dim oValue As Integer
                ' A Nothing from Getter converts to 0, so an object with no stored id reads 0.
                oValue = CType(Getter("CustomerScoreInfoId"), Integer)
                ' A Decimal from Getter is rounded to even on conversion, so 2.5 gives 2 and 3.5
                ' gives 4. A value beyond the Integer range, such as 3000000000, throws
                ' OverflowException.
                Return oValue
            End Get
            Set(value As Integer)
                ' No Setter for Lookup property
            End Set
        End Property
#End Region
#Region "    Added properties "
        ''' <summary>
        ''' The attendance scores follow the same pattern, with assignments discarded. They are the
        ''' last two names in PropertyDescriptors.
        ''' </summary>
        Public Overridable Property MeetingAttendanceScoreFytd() As Decimal Implements ICustomerScoreInfo.MeetingAttendanceScoreFytd
            Get
                Dim oValue As Decimal
                ' The attendance keys are distinct from MeetingScoreFytd and MeetingScoreLifetime,
                ' so meeting and attendance scores for the same period are read and returned
                ' independently.
                oValue = CType(Getter("MeetingAttendanceScoreFytd"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Overridable Property MeetingAttendanceScoreLifetime() As Decimal Implements ICustomerScoreInfo.MeetingAttendanceScoreLifetime
            Get
                Dim oValue As Decimal
                oValue = CType(Getter("MeetingAttendanceScoreLifetime"), Decimal)
                Return oValue
            End Get
            Set(value As Decimal)
            End Set
        End Property
#End Region

#Region "    Added calculation properties "
        ''' <summary>
        ''' Nothing here derives these values from MeetingAttendanceScoreFytd or
        ''' MeetingAttendanceScoreLifetime. They hold only what a caller assigns.
        ''' </summary>
        Public Overridable ReadOnly Property MeetingAttendanceScoreFytdDisplay() As Decimal Implements ICustomerScoreInfo.MeetingAttendanceScoreFytdDisplay
            Get
                ' Worked example: with MeetingAttendanceScoreFytd reading 6D and this field never
                ' written, the property returns 0D.
                Return _MeetingAttendanceScoreFytdDisplay
            End Get
        End Property
        Public Overridable ReadOnly Property MeetingAttendanceScoreLifetimeDisplay() As Decimal Implements ICustomerScoreInfo.MeetingAttendanceScoreLifetimeDisplay
            Get
                Return _MeetingAttendanceScoreLifetimeDisplay
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Returns the descriptors used for data binding, ordered by the list built below. It is
        ''' Shared, so it can be called without an instance.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' This single attribute is the filter passed to GetProperties.
            Dim attributes(0)  As Attribute
            ' A VB array is declared by its highest index, not its count, so 58 gives 59 slots,
            ' indices 0 to 58. Adding a name means raising this bound, otherwise the new
            ' assignment throws IndexOutOfRangeException.
            Dim propertyNames(58) As String
            ' Only data-backed properties are named here, in the order they are declared. This
            ' order is the order bound columns take.
            propertyNames(0) = "MasterCustomerId"
            ' MasterCustomerId and SubCustomerId lead the list at 0 and 1. They come first in
            ' bound views even though many score names would sort ahead of SubCustomerId
            ' alphabetically.
            propertyNames(1) = "SubCustomerId"
            ' Slots 2 and 3 put Meeting Lifetime before Fytd. That Lifetime-first order holds for
            ' the activity pairs until the social group at 40 to 47.
            propertyNames(2) = "MeetingScoreLifetime"
            propertyNames(3) = "MeetingScoreFytd"
            propertyNames(4) = "InventoryProductScoreLifetime"
            propertyNames(5) = "InventoryProductScoreFytd"
            propertyNames(6) = "GiftScoreLifetime"
            propertyNames(7) = "GiftScoreFytd"
            propertyNames(8) = "PledgeScoreLifetime"
            propertyNames(9) = "PledgeScoreFytd"
            propertyNames(10) = "SubscriptionsScoreLifetime"
            propertyNames(11) = "SubscriptionsScoreFytd"
            propertyNames(12) = "ExhibitsScoreLifetime"
            propertyNames(13) = "ExhibitsScoreFytd"
            propertyNames(14) = "AdvertisingScoreLifetime"
            propertyNames(15) = "AdvertisingScoreFytd"
            ' The spelling here copies the property name OthertransactionsScoreLifetime exactly,
            ' lower-case t included.
            propertyNames(16) = "OthertransactionsScoreLifetime"
            propertyNames(17) = "OthertransactionsScoreFytd"
            propertyNames(18) = "SponsorshipsScoreLifetime"
            propertyNames(19) = "SponsorshipsScoreFytd"
            propertyNames(20) = "CommitteeScoreLifetime"
            propertyNames(21) = "CommitteeScoreFytd"
            propertyNames(22) = "MembershipScoreLifetime"
            propertyNames(23) = "MembershipScoreFytd"
            propertyNames(24) = "AbstractAuthoredScoreLifetime"
            propertyNames(25) = "AbstractAuthoredScoreFytd"
            propertyNames(26) = "AbstractReviewedScoreLifetime"
            propertyNames(27) = "AbstractReviewedScoreFytd"
            propertyNames(28) = "VolunteerJobAssignmentScoreLifetime"
            propertyNames(29) = "VolunteerJobAssignmentScoreFytd"
            propertyNames(30) = "AwardNomineeScoreLifetime"
            propertyNames(31) = "AwardNomineeScoreFytd"
            propertyNames(32) = "AwardNominationSubmittedScoreLifetime"
            propertyNames(33) = "AwardNominationSubmittedScoreFytd"
            propertyNames(34) = "AwardReviewedScoreLifetime"
            propertyNames(35) = "AwardReviewedScoreFytd"
            ' AddedOn and ChangedOn sit in the middle of the list, so bound views show them
            ' between the award scores and the dues scores.
            propertyNames(36) = "AddedOn"
            propertyNames(37) = "ChangedOn"
            ' The dues scores follow the timestamps at 38 and 39. Inserting any name earlier in
            ' the list shifts this index and every one after it.
            propertyNames(38) = "MembershipDuesScoreLifetime"
            propertyNames(39) = "MembershipDuesScoreFytd"
            propertyNames(40) = "SocialCommunityScoreFytd"
            propertyNames(41) = "SocialCommunityContributorScoreFytd"
            propertyNames(42) = "SocialInfluencerScoreFytd"
            propertyNames(43) = "CertificationScoreLifetime"
            propertyNames(44) = "CertificationScoreFytd"
            propertyNames(45) = "SocialCommunityScoreLifetime"
            propertyNames(46) = "SocialCommunityContributorScoreLifetime"
            propertyNames(47) = "SocialInfluencerScoreLifetime"
            ' The eight totals occupy slots 48 to 55, with the Lifetime form of each total before
            ' its Fytd or FYTD form.
            propertyNames(48) = "TotalInvolvementLifetime"
            ' Each spelling matches its property name: Fytd here, FYTD for the three totals that
            ' follow.
            propertyNames(49) = "TotalInvolvementFytd"
            propertyNames(50) = "TotalTransactionLifetime"
            propertyNames(51) = "TotalTransactionFYTD"
            propertyNames(52) = "TotalSocialLifetime"
            propertyNames(53) = "TotalSocialFYTD"
            propertyNames(54) = "TotalScoreLifetime"
            propertyNames(55) = "TotalScoreFYTD"
            ' The lookup id comes after the totals, not first, so it does not lead the bound
            ' columns.
            propertyNames(56) = "CustomerScoreInfoId"
            ' The attendance pair comes last, Fytd before Lifetime at 57 and 58, which reverses
            ' the Lifetime-first order of most activity pairs.
            propertyNames(57) = "MeetingAttendanceScoreFytd"
            propertyNames(58) = "MeetingAttendanceScoreLifetime"
            ' Passed as the attribute filter together with the type resolved below.
            attributes(0) = New BindableAttribute(True)
            ' The descriptors come from the API type mapped to ICustomerScoreInfo, not from
            ' GetType(CustomerScoreInfo). Sort places the named properties first, in list order.
            ' Any returned property whose name is not listed, such as a Display value if it is
            ' returned, follows them alphabetically.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerScoreInfo)), attributes).Sort(propertyNames)
        End Function

    End Class
End Namespace
