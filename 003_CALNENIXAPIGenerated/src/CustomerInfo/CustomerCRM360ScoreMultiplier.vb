' Represents one record of CRM360 score multipliers as a business object. It holds a string id, a
' Decimal weight with matching description text for each activity kind (meeting, inventory, gift,
' pledge, committee, award, social, certification and others), and read-only audit and concurrency
' values. Every data property is a thin pass-through that reads or writes a named value through
' the inherited Getter and Setter, so storage and conversion of the raw value stay in the base
' class. The constructors forward unchanged to the matching base constructors. The shared
' PropertyDescriptors function gives data-binding consumers a fixed property order.
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace CustomerInfo
    ''' <summary>
    ''' Serializable lets the runtime serializer accept instances of this class, and the Description
    ''' attribute supplies the display label that System.ComponentModel consumers read for the type.
    ''' </summary>
    <Global.System.Serializable(), Global.System.ComponentModel.Description("Customer CRM360 Score Multiplier")>
    Public Class CustomerCRM360ScoreMultiplier
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object is attached to a container but starts with no
        ''' backing DataRow; what the base does in that case is left to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow supplied with its container, so property reads and writes go
        ''' through the base with that row already in place.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row passed to the base.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is needed for serialization
        ''' </summary>
        Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' All restoring is delegated to the base constructor, and nothing in this class reads
            ' from info, so any field stored directly in this class later would need its own
            ' restore step here.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Overrides the base member to name the plural collection class paired with this object,
        ''' so renaming either class means updating this GetType as well.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(CustomerCRM360ScoreMultipliers)
            End Get
        End Property

        ''' <summary>
        ''' String key of the record, read and written under the key
        ''' CustomerCRM360ScoreMultiplierId, which is also entry 0 of the PropertyDescriptors order.
        ''' </summary>
        Public Overridable Property CustomerCRM360ScoreMultiplierId() As String
            Get
                ' CType from Object to String keeps Nothing as Nothing rather than turning it into
                ' an empty string, converts other convertible values by Visual Basic rules, and
                ' throws InvalidCastException for a DBNull value.
                Return CType(Me.Getter("CustomerCRM360ScoreMultiplierId"), String)
            End Get
            Set
                Me.Setter("CustomerCRM360ScoreMultiplierId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Under Option Strict On, CType from the Object returned by Getter uses the runtime
        ''' Decimal conversion: Nothing becomes 0, numbers and numeric strings are converted, and
        ''' DBNull or any other unconvertible value throws InvalidCastException. Every Decimal
        ''' property below converts its value the same way.
        ''' </summary>
        Public Overridable Property MeetingTransaction() As Decimal
            Get
                Return CType(Me.Getter("MeetingTransaction"), Decimal)
            End Get
            Set
                ' Value is handed to Setter boxed as Object under the same key string the getter
                ' reads, and the same string appears in PropertyDescriptors. If either key were
                ' edited alone, the getter would no longer read back what this setter wrote.
                Me.Setter("MeetingTransaction", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same read and write pattern as MeetingTransaction, under its own key. Each weight is
        ''' independent, so setting one never changes another.
        ''' </summary>
        Public Overridable Property InventoryProductTransaction() As Decimal
            Get
                Return CType(Me.Getter("InventoryProductTransaction"), Decimal)
            End Get
            Set
                Me.Setter("InventoryProductTransaction", Value)
            End Set
        End Property

        Public Overridable Property GiftTransaction() As Decimal
            Get
                Return CType(Me.Getter("GiftTransaction"), Decimal)
            End Get
            Set
                Me.Setter("GiftTransaction", Value)
            End Set
        End Property

        Public Overridable Property PledgeTransaction() As Decimal
            Get
                Return CType(Me.Getter("PledgeTransaction"), Decimal)
            End Get
            Set
                Me.Setter("PledgeTransaction", Value)
            End Set
        End Property

        Public Overridable Property SubscriptionTransaction() As Decimal
            Get
                Return CType(Me.Getter("SubscriptionTransaction"), Decimal)
            End Get
            Set
                Me.Setter("SubscriptionTransaction", Value)
            End Set
        End Property

        Public Overridable Property ExhibitTransaction() As Decimal
            Get
                Return CType(Me.Getter("ExhibitTransaction"), Decimal)
            End Get
            Set
                Me.Setter("ExhibitTransaction", Value)
            End Set
        End Property

        Public Overridable Property AdvertisingTransaction() As Decimal
            Get
                Return CType(Me.Getter("AdvertisingTransaction"), Decimal)
            End Get
            Set
                Me.Setter("AdvertisingTransaction", Value)
            End Set
        End Property

        Public Overridable Property OtherTransaction() As Decimal
            Get
                Return CType(Me.Getter("OtherTransaction"), Decimal)
            End Get
            Set
                Me.Setter("OtherTransaction", Value)
            End Set
        End Property

        ''' <summary>
        ''' SponsorshipTransaction is the last of the nine weights whose keys end in Transaction, at
        ''' indexes 1 to 9 of the PropertyDescriptors order.
        ''' </summary>
        Public Overridable Property SponsorshipTransaction() As Decimal
            Get
                Return CType(Me.Getter("SponsorshipTransaction"), Decimal)
            End Get
            Set
                Me.Setter("SponsorshipTransaction", Value)
            End Set
        End Property

        ''' <summary>
        ''' Committee and the weights after it through Certification use bare activity names with no
        ''' Transaction suffix. Their description keys still append Description to that bare name.
        ''' </summary>
        Public Overridable Property Committee() As Decimal
            Get
                Return CType(Me.Getter("Committee"), Decimal)
            End Get
            Set
                Me.Setter("Committee", Value)
            End Set
        End Property

        Public Overridable Property Membership() As Decimal
            Get
                Return CType(Me.Getter("Membership"), Decimal)
            End Get
            Set
                Me.Setter("Membership", Value)
            End Set
        End Property

        Public Overridable Property AbstractAuthored() As Decimal
            Get
                Return CType(Me.Getter("AbstractAuthored"), Decimal)
            End Get
            Set
                Me.Setter("AbstractAuthored", Value)
            End Set
        End Property

        Public Overridable Property AbstractReviewed() As Decimal
            Get
                Return CType(Me.Getter("AbstractReviewed"), Decimal)
            End Get
            Set
                Me.Setter("AbstractReviewed", Value)
            End Set
        End Property

        Public Overridable Property VolunteerJobAssignment() As Decimal
            Get
                Return CType(Me.Getter("VolunteerJobAssignment"), Decimal)
            End Get
            Set
                Me.Setter("VolunteerJobAssignment", Value)
            End Set
        End Property

        Public Overridable Property AwardNominee() As Decimal
            Get
                Return CType(Me.Getter("AwardNominee"), Decimal)
            End Get
            Set
                Me.Setter("AwardNominee", Value)
            End Set
        End Property

        Public Overridable Property AwardNominationSubmitted() As Decimal
            Get
                Return CType(Me.Getter("AwardNominationSubmitted"), Decimal)
            End Get
            Set
                Me.Setter("AwardNominationSubmitted", Value)
            End Set
        End Property

        Public Overridable Property AwardReviewed() As Decimal
            Get
                Return CType(Me.Getter("AwardReviewed"), Decimal)
            End Get
            Set
                Me.Setter("AwardReviewed", Value)
            End Set
        End Property

        ''' <summary>
        ''' MembershipDues is stored under its own key, separate from Membership, so the two weights
        ''' are set and read independently.
        ''' </summary>
        Public Overridable Property MembershipDues() As Decimal
            Get
                Return CType(Me.Getter("MembershipDues"), Decimal)
            End Get
            Set
                Me.Setter("MembershipDues", Value)
            End Set
        End Property

        Public Overridable Property SocialCommunity() As Decimal
            Get
                Return CType(Me.Getter("SocialCommunity"), Decimal)
            End Get
            Set
                Me.Setter("SocialCommunity", Value)
            End Set
        End Property

        Public Overridable Property SocialCommunityContributor() As Decimal
            Get
                Return CType(Me.Getter("SocialCommunityContributor"), Decimal)
            End Get
            Set
                Me.Setter("SocialCommunityContributor", Value)
            End Set
        End Property

        Public Overridable Property SocialInfluencer() As Decimal
            Get
                Return CType(Me.Getter("SocialInfluencer"), Decimal)
            End Get
            Set
                Me.Setter("SocialInfluencer", Value)
            End Set
        End Property

        ''' <summary>
        ''' Certification is the last weight in the main block, at index 22 of the
        ''' PropertyDescriptors order; only MeetingAttendance is declared further down.
        ''' </summary>
        Public Overridable Property Certification() As Decimal
            Get
                Return CType(Me.Getter("Certification"), Decimal)
            End Get
            Set
                Me.Setter("Certification", Value)
            End Set
        End Property

        ''' <summary>
        ''' Each Decimal weight has a companion String property whose key is the weight's key with
        ''' Description appended. The pairing holds for all 23 weights, including MeetingAttendance.
        ''' </summary>
        Public Overridable Property MeetingTransactionDescription() As String
            Get
                ' A description left as Nothing by the base comes back as Nothing, so callers that
                ' build display text from these values must allow for Nothing as well as an empty
                ' string.
                Return CType(Me.Getter("MeetingTransactionDescription"), String)
            End Get
            Set
                Me.Setter("MeetingTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property InventoryProductTransactionDescription() As String
            Get
                Return CType(Me.Getter("InventoryProductTransactionDescription"), String)
            End Get
            Set
                Me.Setter("InventoryProductTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property GiftTransactionDescription() As String
            Get
                Return CType(Me.Getter("GiftTransactionDescription"), String)
            End Get
            Set
                Me.Setter("GiftTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property PledgeTransactionDescription() As String
            Get
                Return CType(Me.Getter("PledgeTransactionDescription"), String)
            End Get
            Set
                Me.Setter("PledgeTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property SubscriptionTransactionDescription() As String
            Get
                Return CType(Me.Getter("SubscriptionTransactionDescription"), String)
            End Get
            Set
                Me.Setter("SubscriptionTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property ExhibitTransactionDescription() As String
            Get
                Return CType(Me.Getter("ExhibitTransactionDescription"), String)
            End Get
            Set
                Me.Setter("ExhibitTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property AdvertisingTransactionDescription() As String
            Get
                Return CType(Me.Getter("AdvertisingTransactionDescription"), String)
            End Get
            Set
                Me.Setter("AdvertisingTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property OtherTransactionDescription() As String
            Get
                Return CType(Me.Getter("OtherTransactionDescription"), String)
            End Get
            Set
                Me.Setter("OtherTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property SponsorshipTransactionDescription() As String
            Get
                Return CType(Me.Getter("SponsorshipTransactionDescription"), String)
            End Get
            Set
                Me.Setter("SponsorshipTransactionDescription", Value)
            End Set
        End Property

        Public Overridable Property CommitteeDescription() As String
            Get
                Return CType(Me.Getter("CommitteeDescription"), String)
            End Get
            Set
                Me.Setter("CommitteeDescription", Value)
            End Set
        End Property

        Public Overridable Property MembershipDescription() As String
            Get
                Return CType(Me.Getter("MembershipDescription"), String)
            End Get
            Set
                Me.Setter("MembershipDescription", Value)
            End Set
        End Property

        Public Overridable Property AbstractAuthoredDescription() As String
            Get
                Return CType(Me.Getter("AbstractAuthoredDescription"), String)
            End Get
            Set
                Me.Setter("AbstractAuthoredDescription", Value)
            End Set
        End Property

        Public Overridable Property AbstractReviewedDescription() As String
            Get
                Return CType(Me.Getter("AbstractReviewedDescription"), String)
            End Get
            Set
                Me.Setter("AbstractReviewedDescription", Value)
            End Set
        End Property

        Public Overridable Property VolunteerJobAssignmentDescription() As String
            Get
                Return CType(Me.Getter("VolunteerJobAssignmentDescription"), String)
            End Get
            Set
                Me.Setter("VolunteerJobAssignmentDescription", Value)
            End Set
        End Property

        Public Overridable Property AwardNomineeDescription() As String
            Get
                Return CType(Me.Getter("AwardNomineeDescription"), String)
            End Get
            Set
                Me.Setter("AwardNomineeDescription", Value)
            End Set
        End Property

        Public Overridable Property AwardNominationSubmittedDescription() As String
            Get
                Return CType(Me.Getter("AwardNominationSubmittedDescription"), String)
            End Get
            Set
                Me.Setter("AwardNominationSubmittedDescription", Value)
            End Set
        End Property

        Public Overridable Property AwardReviewedDescription() As String
            Get
                Return CType(Me.Getter("AwardReviewedDescription"), String)
            End Get
            Set
                Me.Setter("AwardReviewedDescription", Value)
            End Set
        End Property

        Public Overridable Property MembershipDuesDescription() As String
            Get
                Return CType(Me.Getter("MembershipDuesDescription"), String)
            End Get
            Set
                Me.Setter("MembershipDuesDescription", Value)
            End Set
        End Property

        Public Overridable Property SocialCommunityDescription() As String
            Get
                Return CType(Me.Getter("SocialCommunityDescription"), String)
            End Get
            Set
                Me.Setter("SocialCommunityDescription", Value)
            End Set
        End Property

        Public Overridable Property SocialCommunityContributorDescription() As String
            Get
                Return CType(Me.Getter("SocialCommunityContributorDescription"), String)
            End Get
            Set
                Me.Setter("SocialCommunityContributorDescription", Value)
            End Set
        End Property

        Public Overridable Property SocialInfluencerDescription() As String
            Get
                Return CType(Me.Getter("SocialInfluencerDescription"), String)
            End Get
            Set
                Me.Setter("SocialInfluencerDescription", Value)
            End Set
        End Property

        Public Overridable Property CertificationDescription() As String
            Get
                Return CType(Me.Getter("CertificationDescription"), String)
            End Get
            Set
                Me.Setter("CertificationDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values have getters only, so code that uses this class cannot assign them;
        ''' they hold whatever the base returns for these keys.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                Return CType(Me.Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date
            Get
                ' CType to Date turns Nothing into Date.MinValue, the default Date value, rather
                ' than failing, so an unset AddedOn reads as that minimum value; DBNull would
                ' throw InvalidCastException.
                Return CType(Me.Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return CType(Me.Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date
            Get
                ' Like AddedOn, this returns Date.MinValue when the base supplies Nothing.
                Return CType(Me.Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields, and listed with them at indexes 45 to 49 of the
        ''' PropertyDescriptors order.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As String
            Get
                Return CType(Me.Getter("ConcurrencyId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Declared after the audit fields and listed at index 50, so in the sorted descriptor
        ''' order this weight follows ConcurrencyId instead of sitting with the other weights. It
        ''' converts its value the same way as the Decimal properties above.
        ''' </summary>
        Public Overridable Property MeetingAttendance() As Decimal
            Get
                Return CType(Me.Getter("MeetingAttendance"), Decimal)
            End Get
            Set
                Me.Setter("MeetingAttendance", Value)
            End Set
        End Property

        ''' <summary>
        ''' Listed at index 51, the last slot, directly after its weight; this breaks the plus-22
        ''' offset that the other description entries follow.
        ''' </summary>
        Public Overridable Property MeetingAttendanceDescription() As String
            Get
                Return CType(Me.Getter("MeetingAttendanceDescription"), String)
            End Get
            Set
                Me.Setter("MeetingAttendanceDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' Builds the bindable property descriptors for the API type mapped to the interface, then
        ''' returns them sorted into the fixed order of the names array. Binding consumers therefore
        ''' see the id first, the weights next, their descriptions after, and the audit fields and
        ''' MeetingAttendance last.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' A Visual Basic array bound is the highest index, so (51) gives 52 slots, one per
            ' data property of the class. Adding a property means raising this bound and appending
            ' a name, or the new assignment throws IndexOutOfRangeException.
            Dim propertyNames(51) As String
            ' A one-element array is enough because BindableAttribute(True) is the only attribute
            ' passed to GetProperties.
            Dim attributes(0) As Global.System.Attribute
            propertyNames(0) = "CustomerCRM360ScoreMultiplierId"
            ' Indexes 1 to 22 list the weights in declaration order, and indexes 23 to 44 list
            ' their descriptions in the same order. So a description sits 22 places after its
            ' weight: MeetingTransaction at 1 pairs with its description at 23, and Certification
            ' at 22 with its description at 44.
            propertyNames(1) = "MeetingTransaction"
            propertyNames(2) = "InventoryProductTransaction"
            propertyNames(3) = "GiftTransaction"
            propertyNames(4) = "PledgeTransaction"
            propertyNames(5) = "SubscriptionTransaction"
            propertyNames(6) = "ExhibitTransaction"
            propertyNames(7) = "AdvertisingTransaction"
            propertyNames(8) = "OtherTransaction"
            propertyNames(9) = "SponsorshipTransaction"
            propertyNames(10) = "Committee"
            propertyNames(11) = "Membership"
            propertyNames(12) = "AbstractAuthored"
            propertyNames(13) = "AbstractReviewed"
            propertyNames(14) = "VolunteerJobAssignment"
            propertyNames(15) = "AwardNominee"
            propertyNames(16) = "AwardNominationSubmitted"
            propertyNames(17) = "AwardReviewed"
            propertyNames(18) = "MembershipDues"
            propertyNames(19) = "SocialCommunity"
            propertyNames(20) = "SocialCommunityContributor"
            propertyNames(21) = "SocialInfluencer"
            propertyNames(22) = "Certification"
            propertyNames(23) = "MeetingTransactionDescription"
            propertyNames(24) = "InventoryProductTransactionDescription"
            propertyNames(25) = "GiftTransactionDescription"
            propertyNames(26) = "PledgeTransactionDescription"
            propertyNames(27) = "SubscriptionTransactionDescription"
            propertyNames(28) = "ExhibitTransactionDescription"
            propertyNames(29) = "AdvertisingTransactionDescription"
            propertyNames(30) = "OtherTransactionDescription"
            propertyNames(31) = "SponsorshipTransactionDescription"
            propertyNames(32) = "CommitteeDescription"
            propertyNames(33) = "MembershipDescription"
            propertyNames(34) = "AbstractAuthoredDescription"
            propertyNames(35) = "AbstractReviewedDescription"
            propertyNames(36) = "VolunteerJobAssignmentDescription"
            propertyNames(37) = "AwardNomineeDescription"
            propertyNames(38) = "AwardNominationSubmittedDescription"
            propertyNames(39) = "AwardReviewedDescription"
            propertyNames(40) = "MembershipDuesDescription"
            propertyNames(41) = "SocialCommunityDescription"
            propertyNames(42) = "SocialCommunityContributorDescription"
            propertyNames(43) = "SocialInfluencerDescription"
            propertyNames(44) = "CertificationDescription"
            ' Indexes 45 to 49 hold the read-only values, so they come after every editable weight
            ' and description in the sorted order.
            propertyNames(45) = "AddedBy"
            propertyNames(46) = "AddedOn"
            propertyNames(47) = "ChangedBy"
            propertyNames(48) = "ChangedOn"
            propertyNames(49) = "ConcurrencyId"
            propertyNames(50) = "MeetingAttendance"
            ' The MeetingAttendance pair is appended at 50 and 51 instead of next to the other
            ' weights. Inserting it earlier would shift every later index and change the display
            ' order.
            propertyNames(51) = "MeetingAttendanceDescription"
            ' Marks the single attribute as Bindable with a value of True, which is what
            ' GetProperties receives alongside the type.
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Asks App for the API type registered for the interface instead of using this class's
            ' own type. The descriptors therefore describe whatever type that mapping returns, and
            ' App.TypeCache serves the property lookup.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier)), attributes)
            ' PropertyDescriptorCollection.Sort with a string array returns a new collection with
            ' the named properties first, in array order, followed by any remaining properties in
            ' the default order. For example, CustomerCRM360ScoreMultiplierId comes first and
            ' MeetingAttendanceDescription fifty-second, and pdc itself keeps its original order.
            Return pdc.Sort(propertyNames)
        End Function
    End Class
End Namespace
