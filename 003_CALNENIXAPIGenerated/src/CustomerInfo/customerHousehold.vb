Option Strict On
Imports CALNENIX.API.Core

Namespace CustomerInfo
''' <summary>
''' This is a household business object. Scalar and collection values are read and written through
''' Getter and Setter by name. Derived values such as heads, counts, flags, totals and membership
''' lists sit in Friend fields that other code in the assembly fills. Every household action throws
''' unless a subclass overrides it.
''' </summary>
<Serializable>
<ComponentModel.Description("Household")>
Public Class CustomerHousehold
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.CustomerInfo.ICustomerHousehold

	''' <summary>
	''' Until assigned, the Boolean fields read False, Integer and Decimal fields read 0, and object
	''' fields read Nothing. The read-only properties return those defaults as they are.
	''' </summary>
	Friend _AddressLinkingRequired as Boolean
	Friend _ConstantPrimaryFlag as Boolean
	''' <summary>
	''' These Friend fields back read-only properties, and this class never assigns them. Code in
	''' the same assembly must fill them. Each string starts as String.Empty so its getter returns
	''' "" rather than Nothing before that.
	''' </summary>
	Friend _ConstantCommTypePhone as String = String.Empty
	Friend _ConstantCommTypeEmail as String = String.Empty
	Friend _ConstantCommTypeFax as String = String.Empty
	Friend _HeaderResourcesPath as String = String.Empty
	Friend _RelationshipCount as Integer
	''' <summary>
	''' The ICustomerHouseholdMember field and the ICustomer field for the head of household are
	''' separate. Setting one does not set the other.
	''' </summary>
	Friend _HeadOfHousehold as CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
	Friend _AddressLabelWithHTMLLineBrakes as String = String.Empty
	Friend _HomePhoneRecord as CALNENIX.API.CustomerInfo.ICustomerCommunication
	Friend _EmailAddressRecord as CALNENIX.API.CustomerInfo.ICustomerCommunication
	Friend _QualifiesForMemberBenefit as Boolean
	Friend _DonorGivingClass as String = String.Empty
	Friend _ActiveMembers as CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers
	Friend _TransferringMember as Boolean
	Friend _ActiveMembersCount as Integer
	Friend _HasAnActiveVolunteer as Boolean
	Friend _HasAnActiveCommitteeMember as Boolean
	Friend _IsAddressValid as Boolean
	Friend _IsValidHomeAddress as Boolean
	Friend _AddressDetail as CALNENIX.API.CustomerInfo.ICustomerAddressDetail
	''' <summary>
	''' The address owner is held both as a customer and as a household member. The two fields are
	''' independent and must be assigned together to agree.
	''' </summary>
	Friend _AddressOwnerCustomer as CALNENIX.API.CustomerInfo.ICustomer
	Friend _AddressOwnerMember as CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
	Friend _HeadOfHouseholdCustomer as CALNENIX.API.CustomerInfo.ICustomer
	Friend _HasAnActiveMember as Boolean
	Friend _TotalAmountForOrderHistoryRecords as Decimal
	Friend _TotalBalanceForOrderHistoryRecords as Decimal
	Friend _TotalBalancePlusTotalDeferredForOrderHistoryRecords as Decimal
	Friend _TotalDeferredPledgeAmountForOrderHistoryRecords as Decimal
	Friend _TotalNonPledgeAmountForOrderHistoryRecords as Decimal
	Friend _TotalPledgeAmountForOrderHistoryRecords as Decimal
	''' <summary>
	''' The three "Memberships" lists cover current household members, and the three
	''' "AllMemberships" lists cover all members. All six are separate fields that stay Nothing
	''' until assigned.
	''' </summary>
	Friend _MembershipsCurrent as CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
	Friend _MembershipsWithRenewalRequests as CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
	Friend _MembershipsRecentlyExpired as CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
	Friend _AllMembershipsCurrent as CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
	Friend _AllMembershipsWithRenewalRequests as CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
	Friend _AllMembershipsRecentlyExpired as CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList

	''' <summary>
	''' Create a new CustomerHousehold object
	''' </summary>
	Public Sub New
		MyBase.new()
	End Sub

	''' <summary>
	''' Create a new CustomerHousehold object, adding it to the Container collection
	''' </summary>
	Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.new(Container)
	End Sub

	''' <summary>
	''' Create a new CustomerHousehold object, adding it to the Container collection and populating it with values from Row.
	''' </summary>
	''' <remarks>
	''' <para>Must create the object from a container collection, since the container collection identifies the object's schema</para>
	''' <para>Normally, the Row parameter will be the default, which will cause the object to be populated from the first row of data found in its schema,
	''' since a single object stores fields from all rows within its schema.  To create additional objects to represent other rows from the schema, pass
	''' a valid external DataRow object.</para>
	''' </remarks>
	Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection, Row as System.Data.DataRow)
		MyBase.new(Container,Row)
	End Sub

	''' <summary>
	'''  Create a new object for the given schema (creates a temporary non-persisting collection)
	''' </summary>
	''' <remarks>
	''' This is not normally used to create objects, and should be reserved for unique conditions
	''' </remarks>
	Public Sub New (Schema as CALNENIX.API.Core.ISchema)
		MyBase.new(Schema)
	End Sub

	''' <summary>
	''' This overload is required to support serialization
	''' </summary>
	''' <remarks>Do not use this overload</remarks>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		' All serialized data is handed to the base class, and this class reads nothing from info
		' itself. The Friend fields start at their declared defaults here unless the base class
		' sets them.
		MyBase.New(info,context)
	End Sub

	''' <summary>
	'''  The container type that holds instances of this CustomerHousehold class or interface
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As System.Type
		Get
			' ContainerType must name the collection class that holds these objects. Here that is
			' CustomerHouseholds.
			Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerHouseholds)
		End Get
	End Property

#Region " Custom Properties "
	''' <summary>
	'''  Household Identifier
	''' </summary>
	Public Overridable Property CustomerHouseholdId As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.CustomerHouseholdId
		Get
			Return CType(Getter("CustomerHouseholdId"),String)
		End Get
		Set(Value as String)
			Setter("CustomerHouseholdId",Value)
		End Set
	End Property

	''' <summary>
	'''  Household Name
	''' </summary>
	Public Overridable Property HouseholdName As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HouseholdName
		Get
			Return CType(Getter("HouseholdName"),String)
		End Get
		Set(Value as String)
			Setter("HouseholdName",Value)
		End Set
	End Property

	''' <summary>
	'''  Household Class code object
	''' </summary>
	Public Overridable Property HouseholdClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HouseholdClassCode
		Get
			Return CType(Getter("HouseholdClassCode"),CALNENIX.API.Core.ICode)
		End Get
		Set(Value as CALNENIX.API.Core.ICode)
			Setter("HouseholdClassCode",Value)
		End Set
	End Property
	''' <summary>
	'''  Maps to the work object List for HouseholdClassCode.  When the work property value of HouseholdClassCode 
	'''  is set using this Work String property, it looks up the object in the list and fills in the HouseholdClassCode property with
	'''  the matching code.
	''' </summary>
	Public Property HouseholdClassCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HouseholdClassCodeString
		Get
			' This reads the same "HouseholdClassCode" value as the object property, with the
			' second Getter argument True, and casts it to String. The string and object
			' properties are two views of one stored value.
			Return CType(Getter("HouseholdClassCode",true),String)
		End Get
		Set (Value As String)
			' The lookup goes through the List of the current HouseholdClassCode, so that code
			' object must already exist. If HouseholdClassCode is Nothing, this setter throws
			' NullReferenceException before anything is assigned.
			Me.HouseholdClassCode = Me.HouseholdClassCode.List(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	'''  Household Status code object
	''' </summary>
	Public Overridable Property HouseholdStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HouseholdStatusCode
		Get
			Return CType(Getter("HouseholdStatusCode"),CALNENIX.API.Core.ICode)
		End Get
		Set(Value as CALNENIX.API.Core.ICode)
			Setter("HouseholdStatusCode",Value)
		End Set
	End Property
	''' <summary>
	'''  Maps to the work object List for HouseholdStatusCode.  When the work property value of HouseholdStatusCode 
	'''  is set using this Work String property, it looks up the object in the list and fills in the HouseholdStatusCode property with
	'''  the matching code.
	''' </summary>
	Public Property HouseholdStatusCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HouseholdStatusCodeString
		Get
			' This reads the same "HouseholdStatusCode" value as HouseholdStatusCode, so setting
			' either property changes what both return.
			Return CType(Getter("HouseholdStatusCode",true),String)
		End Get
		Set (Value As String)
			' As with the class code, the lookup uses the current HouseholdStatusCode's List. A
			' Nothing status code makes this setter throw before any value is stored.
			Me.HouseholdStatusCode = Me.HouseholdStatusCode.List(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	'''  The date that best indicates the status of a household.
	''' </summary>
	Public Overridable Property HouseholdStatusDate As Date Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HouseholdStatusDate
		Get
			' Under Option Strict the value is cast with CType. If Getter yields Nothing, the
			' result is the default Date value, not an exception.
			Return CType(Getter("HouseholdStatusDate"),Date)
		End Get
		Set(Value as Date)
			Setter("HouseholdStatusDate",Value)
		End Set
	End Property

	''' <summary>
	'''  Owning master customer identifier of child table
	''' </summary>
	Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.MasterCustomerId
		Get
			' MasterCustomerId and SubCustomerId are set independently. Nothing in this class
			' keeps the pair consistent.
			Return CType(Getter("MasterCustomerId"),String)
		End Get
		Set(Value as String)
			Setter("MasterCustomerId",Value)
		End Set
	End Property

	''' <summary>
	'''  Owning sub customer identifier of child table
	''' </summary>
	Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.SubCustomerId
		Get
			' If Getter yields Nothing, CType gives 0 here. A SubCustomerId of 0 cannot be told
			' apart from an unset one.
			Return CType(Getter("SubCustomerId"),Integer)
		End Get
		Set(Value as Integer)
			Setter("SubCustomerId",Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so their values come only from
	''' the stored data.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddedBy
		Get
			Return CType(Getter("AddedBy"),String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddedOn
		Get
			Return CType(Getter("AddedOn"),Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ChangedBy
		Get
			Return CType(Getter("ChangedBy"),String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ChangedOn
		Get
			Return CType(Getter("ChangedOn"),Date)
		End Get
	End Property

	''' <summary>
	''' ConcurrencyId is read-only, so only the stored data can change it. A caller cannot reset it.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"),Long)
		End Get
	End Property

	''' <summary>
	''' Members is read through Getter, while ActiveMembers and ActiveMembersCount come from
	''' separately assigned fields.
	''' </summary>
	Public Overridable ReadOnly Property Members As CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.Members
		Get
			Return CType(Getter("Members"),CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers)
		End Get
	End Property

	Public Overridable ReadOnly Property HouseholdConstituent As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HouseholdConstituent
		Get
			Return CType(Getter("HouseholdConstituent"),CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

	''' <summary>
	'''  Gets or sets whether address linking is required
	''' </summary>
	Public Overridable Property AddressLinkingRequired As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddressLinkingRequired
		Get
			' This is a plain field that starts as False and is not passed through Setter.
			' Changing it does not go through the schema value store.
			Return _AddressLinkingRequired
		End Get
		Set (Value As Boolean)
			_AddressLinkingRequired = Value
		End Set
	End Property

	''' <summary>
	'''  Gets primary flag value from constant for use in Xaml bindings
	''' </summary>
	Public Overridable ReadOnly Property ConstantPrimaryFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ConstantPrimaryFlag
		Get
			' ConstantPrimaryFlag reads False unless it is assigned within the assembly.
			Return _ConstantPrimaryFlag
		End Get
	End Property

	''' <summary>
	'''  Gets phone communication Comm type code value from constant for use in Xaml bindings
	''' </summary>
	Public Overridable ReadOnly Property ConstantCommTypePhone As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ConstantCommTypePhone
		Get
			Return _ConstantCommTypePhone
		End Get
	End Property

	''' <summary>
	'''  Gets email communication Comm type code value from constant for use in Xaml bindings
	''' </summary>
	Public Overridable ReadOnly Property ConstantCommTypeEmail As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ConstantCommTypeEmail
		Get
			Return _ConstantCommTypeEmail
		End Get
	End Property

	''' <summary>
	'''  Gets fax communication Comm type code value from constant for use in Xaml bindings
	''' </summary>
	Public Overridable ReadOnly Property ConstantCommTypeFax As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ConstantCommTypeFax
		Get
			Return _ConstantCommTypeFax
		End Get
	End Property

	''' <summary>
	'''  The relative location of the resources file that contains all the screen titles
	''' </summary>
	Public Overridable ReadOnly Property HeaderResourcesPath As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HeaderResourcesPath
		Get
			Return _HeaderResourcesPath
		End Get
	End Property

	''' <summary>
	'''  Counts of related households (CustomerRelationship objects) 
	''' </summary>
	Public Overridable ReadOnly Property RelationshipCount As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.RelationshipCount
		Get
			Return _RelationshipCount
		End Get
	End Property

	''' <summary>
	'''  Household's Head of Household
	''' </summary>
	Public Overridable ReadOnly Property HeadOfHousehold As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HeadOfHousehold
		Get
			Return _HeadOfHousehold
		End Get
	End Property

	''' <summary>
	'''  Address label for Household
	''' </summary>
	Public Overridable ReadOnly Property AddressLabelWithHTMLLineBrakes As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddressLabelWithHTMLLineBrakes
		Get
			Return _AddressLabelWithHTMLLineBrakes
		End Get
	End Property

	''' <summary>
	'''  Home Phone communication
	''' </summary>
	Public Overridable ReadOnly Property HomePhoneRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HomePhoneRecord
		Get
			' HomePhoneRecord and EmailAddressRecord are Nothing until assigned, so bindings must
			' allow for a missing record.
			Return _HomePhoneRecord
		End Get
	End Property

	''' <summary>
	'''  Home email communication
	''' </summary>
	Public Overridable ReadOnly Property EmailAddressRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.EmailAddressRecord
		Get
			Return _EmailAddressRecord
		End Get
	End Property

	''' <summary>
	'''  Member of household qualifies for a member benefit of not
	''' </summary>
	Public Overridable ReadOnly Property QualifiesForMemberBenefit As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.QualifiesForMemberBenefit
		Get
			Return _QualifiesForMemberBenefit
		End Get
	End Property

	''' <summary>
	'''  The givnig class that applies to a donor
	''' </summary>
	Public Overridable ReadOnly Property DonorGivingClass As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.DonorGivingClass
		Get
			Return _DonorGivingClass
		End Get
	End Property

	''' <summary>
	'''  Primary key for address within household (long key)
	''' </summary>
	Public Overridable Property AddressId As Long Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddressId
		Get
			' An unset AddressId reads as 0 after the CType cast, the same as an explicit 0.
			Return CType(Getter("AddressId"),Long)
		End Get
		Set(Value as Long)
			Setter("AddressId",Value)
		End Set
	End Property

	''' <summary>
	'''  Household address object - owned by IsHouseholdConstituent relationship
	''' </summary>
	Public Overridable ReadOnly Property Address As CALNENIX.API.CustomerInfo.ICustomerAddress Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.Address
		Get
			' Address has no setter. In this class, AddressId is the only address link a caller
			' can change.
			Return CType(Getter("Address"),CALNENIX.API.CustomerInfo.ICustomerAddress)
		End Get
	End Property

	''' <summary>
	'''  System Activities for households
	''' </summary>
	Public Overridable ReadOnly Property SystemActivities As CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.SystemActivities
		Get
			Return CType(Getter("SystemActivities"),CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityViewList)
		End Get
	End Property

	''' <summary>
	'''  Active members of a household.  Includes primary and sub members
	''' </summary>
	Public Overridable ReadOnly Property ActiveMembers As CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ActiveMembers
		Get
			' ActiveMembers returns whatever was last stored in _ActiveMembers. It is not derived
			' from Members, which is read through Getter. The two can disagree until the field is
			' refreshed, and it is Nothing until then.
			Return _ActiveMembers
		End Get
	End Property

	''' <summary>
	'''  Consitutent roles for all household members
	''' </summary>
	Public Overridable ReadOnly Property ConstituentRoles As CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ConstituentRoles
		Get
			Return CType(Getter("ConstituentRoles"),CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  Related documents at the household level
	''' </summary>
	Public Overridable ReadOnly Property RelatedDocuments As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.RelatedDocuments
		Get
			Return CType(Getter("RelatedDocuments"),CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList)
		End Get
	End Property

	''' <summary>
	'''  This composed list shows CustomerComment objects for an entire household
	''' </summary>
	Public Overridable ReadOnly Property Comments As CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.Comments
		Get
			Return CType(Getter("Comments"),CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  Retreives all customer optins for all active members of a household
	''' </summary>
	Public Overridable ReadOnly Property CustomerOptIns As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.CustomerOptIns
		Get
			Return CType(Getter("CustomerOptIns"),CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  Demographics for members of household
	''' </summary>
	Public Overridable ReadOnly Property Demographics As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.Demographics
		Get
			Return CType(Getter("Demographics"),CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  Flag to autocreate membership on inactive master/subs
	''' </summary>
	Public Overridable Property TransferringMember As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.TransferringMember
		Get
			' Like AddressLinkingRequired, this is a plain field that starts as False.
			Return _TransferringMember
		End Get
		Set (Value As Boolean)
			_TransferringMember = Value
		End Set
	End Property

	''' <summary>
	'''  Returns the number of active members in the household
	''' </summary>
	Public Overridable ReadOnly Property ActiveMembersCount As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.ActiveMembersCount
		Get
			' The count is its own field, not ActiveMembers.Count. Updating one leaves the other
			' unchanged, so both must be set together to stay in step.
			Return _ActiveMembersCount
		End Get
	End Property

	Public Overridable ReadOnly Property HasAnActiveVolunteer As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HasAnActiveVolunteer
		Get
			Return _HasAnActiveVolunteer
		End Get
	End Property

	Public Overridable ReadOnly Property HasAnActiveCommitteeMember As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HasAnActiveCommitteeMember
		Get
			Return _HasAnActiveCommitteeMember
		End Get
	End Property

	''' <summary>
	'''  Gets whether household address is valid
	''' </summary>
	Public Overridable ReadOnly Property IsAddressValid As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.IsAddressValid
		Get
			Return _IsAddressValid
		End Get
	End Property

	''' <summary>
	'''  Gets whether the household address is valid home address
	''' </summary>
	Public Overridable ReadOnly Property IsValidHomeAddress As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.IsValidHomeAddress
		Get
			Return _IsValidHomeAddress
		End Get
	End Property

	''' <summary>
	'''  Gets Household address detail information
	''' </summary>
	Public Overridable ReadOnly Property AddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddressDetail
		Get
			Return _AddressDetail
		End Get
	End Property

	''' <summary>
	'''  Gets the customer object for the household address
	''' </summary>
	Public Overridable ReadOnly Property AddressOwnerCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddressOwnerCustomer
		Get
			Return _AddressOwnerCustomer
		End Get
	End Property

	''' <summary>
	'''  Gets the customerhouseholdmember object for the household address
	''' </summary>
	Public Overridable ReadOnly Property AddressOwnerMember As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddressOwnerMember
		Get
			Return _AddressOwnerMember
		End Get
	End Property

	''' <summary>
	'''  Committee memberships for household members
	''' </summary>
	Public Overridable ReadOnly Property CommitteeParticipation As CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.CommitteeParticipation
		Get
			Return CType(Getter("CommitteeParticipation"),CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  Volunteer service histories for household members
	''' </summary>
	Public Overridable ReadOnly Property VolunteerServiceHistories As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.VolunteerServiceHistories
		Get
			Return CType(Getter("VolunteerServiceHistories"),CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingProposals As CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundRaisingProposals
		Get
			Return CType(Getter("FundRaisingProposals"),CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingPlannedGivings As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundRaisingPlannedGivings
		Get
			Return CType(Getter("FundRaisingPlannedGivings"),CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property MovePlans As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.MovePlans
		Get
			Return CType(Getter("MovePlans"),CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property AppealActivityDetailInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AppealActivityDetailInfo
		Get
			Return CType(Getter("AppealActivityDetailInfo"),CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property HeadOfHouseholdCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HeadOfHouseholdCustomer
		Get
			Return _HeadOfHouseholdCustomer
		End Get
	End Property

	Public Overridable ReadOnly Property FundingInterests As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundingInterests
		Get
			Return CType(Getter("FundingInterests"),CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property FundingDisinterests As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingDisinterestHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundingDisinterests
		Get
			Return CType(Getter("FundingDisinterests"),CALNENIX.API.FundRaisingInfo.IFundRaisingFundingDisinterestHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property Solicitors As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorTeamHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.Solicitors
		Get
			Return CType(Getter("Solicitors"),CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorTeamHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property Goals As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.Goals
		Get
			Return CType(Getter("Goals"),CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  Returns true if the there exists at least one HouseholdMember with a Member Status Code of Active and the MasterCode in _members is set to true
	''' </summary>
	Public Overridable ReadOnly Property HasAnActiveMember As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.HasAnActiveMember
		Get
			' This flag is returned as last stored. Nothing here recomputes it when Members or
			' ActiveMembers change.
			Return _HasAnActiveMember
		End Get
	End Property

	Public Overridable ReadOnly Property CapabilityScores As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.CapabilityScores
		Get
			Return CType(Getter("CapabilityScores"),CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  the total amount of all the OrderHistory records
	''' </summary>
	Public Overridable Property TotalAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.TotalAmountForOrderHistoryRecords
		Get
			' All six order-history totals are plain Decimal fields that start at 0 and are kept
			' apart from Getter and Setter. Setting one never updates another.
			Return _TotalAmountForOrderHistoryRecords
		End Get
		Set (Value As Decimal)
			_TotalAmountForOrderHistoryRecords = Value
		End Set
	End Property

	''' <summary>
	'''  the total balance of all the OrderHistory records
	''' </summary>
	Public Overridable Property TotalBalanceForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.TotalBalanceForOrderHistoryRecords
		Get
			Return _TotalBalanceForOrderHistoryRecords
		End Get
		Set (Value As Decimal)
			_TotalBalanceForOrderHistoryRecords = Value
		End Set
	End Property

	''' <summary>
	'''  the total balace plus the total deferred for all the OrderHistory records
	''' </summary>
	Public Overridable Property TotalBalancePlusTotalDeferredForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.TotalBalancePlusTotalDeferredForOrderHistoryRecords
		Get
			' The combined figure is stored, not computed. If TotalBalanceForOrderHistoryRecords
			' is set to 100.00 and this property is never set, it still reads 0.
			Return _TotalBalancePlusTotalDeferredForOrderHistoryRecords
		End Get
		Set (Value As Decimal)
			_TotalBalancePlusTotalDeferredForOrderHistoryRecords = Value
		End Set
	End Property

	''' <summary>
	'''  the total deferred pledge for all the OrderHistory records
	''' </summary>
	Public Overridable Property TotalDeferredPledgeAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.TotalDeferredPledgeAmountForOrderHistoryRecords
		Get
			Return _TotalDeferredPledgeAmountForOrderHistoryRecords
		End Get
		Set (Value As Decimal)
			_TotalDeferredPledgeAmountForOrderHistoryRecords = Value
		End Set
	End Property

	''' <summary>
	'''  the total non-pledge amount for all the OrderHistory records
	''' </summary>
	Public Overridable Property TotalNonPledgeAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.TotalNonPledgeAmountForOrderHistoryRecords
		Get
			Return _TotalNonPledgeAmountForOrderHistoryRecords
		End Get
		Set (Value As Decimal)
			_TotalNonPledgeAmountForOrderHistoryRecords = Value
		End Set
	End Property

	''' <summary>
	'''  the total pledge amount of all of the PledgeOrderHistory records
	''' </summary>
	Public Overridable Property TotalPledgeAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.TotalPledgeAmountForOrderHistoryRecords
		Get
			Return _TotalPledgeAmountForOrderHistoryRecords
		End Get
		Set (Value As Decimal)
			_TotalPledgeAmountForOrderHistoryRecords = Value
		End Set
	End Property

	''' <summary>
	'''  Current memberships for current household members
	''' </summary>
	Public Overridable ReadOnly Property MembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.MembershipsCurrent
		Get
			' This returns the stored list, which is Nothing until filled. Callers must check for
			' Nothing before enumerating.
			Return _MembershipsCurrent
		End Get
	End Property

	''' <summary>
	'''  Current memberships with renewal requests for current household members
	''' </summary>
	Public Overridable ReadOnly Property MembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.MembershipsWithRenewalRequests
		Get
			Return _MembershipsWithRenewalRequests
		End Get
	End Property

	''' <summary>
	'''  Recently expired memberships for current household members
	''' </summary>
	Public Overridable ReadOnly Property MembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.MembershipsRecentlyExpired
		Get
			Return _MembershipsRecentlyExpired
		End Get
	End Property

	''' <summary>
	'''  Current memberships for all household members
	''' </summary>
	Public Overridable ReadOnly Property AllMembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AllMembershipsCurrent
		Get
			Return _AllMembershipsCurrent
		End Get
	End Property

	''' <summary>
	'''  Current memberships with renewal requests for all household members
	''' </summary>
	Public Overridable ReadOnly Property AllMembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AllMembershipsWithRenewalRequests
		Get
			Return _AllMembershipsWithRenewalRequests
		End Get
	End Property

	''' <summary>
	'''  Recently expired memberships for all household members
	''' </summary>
	Public Overridable ReadOnly Property AllMembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AllMembershipsRecentlyExpired
		Get
			Return _AllMembershipsRecentlyExpired
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingCreditsInfoForMembers As CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundRaisingCreditsInfoForMembers
		Get
			Return CType(Getter("FundRaisingCreditsInfoForMembers"),CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingCustomerRecognitionsForMembers As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundRaisingCustomerRecognitionsForMembers
		Get
			Return CType(Getter("FundRaisingCustomerRecognitionsForMembers"),CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberViewList)
		End Get
	End Property

	''' <summary>
	'''  Householdmember relationships
	''' </summary>
	Public Overridable ReadOnly Property MemberRelationships As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.MemberRelationships
		Get
			Return CType(Getter("MemberRelationships"),CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingCreditsInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundRaisingCreditsInfo
		Get
			Return CType(Getter("FundRaisingCreditsInfo"),CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingHouseholdRecognitions As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FundRaisingHouseholdRecognitions
		Get
			Return CType(Getter("FundRaisingHouseholdRecognitions"),CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions)
		End Get
	End Property
#End Region

#Region " Custom Method Declarations "
	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Add a new member to a household, given a master customerid and sub customerid
	''' </summary>
	''' <param name="MasterCustomerId"></param>
	''' <param name="SubCustomerId"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function AddMember(MasterCustomerId as String, SubCustomerId as Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.AddMember
		' This Overridable method is the ICustomerHousehold.AddMember implementation, so interface
		' callers reach a subclass override when there is one. Without an override every call
		' throws and no member is added.
		Throw new System.NotImplementedException(" AddMember is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Make this member the head of the household
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub MakeHeadOfHousehold(HouseholdMemberId as Long) Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.MakeHeadOfHousehold
		Throw new System.NotImplementedException(" MakeHeadOfHousehold is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Removes a member from the household, dissolving if necessary
	''' </summary>
	''' <param name="HouseholdMemberId"></param>
	''' <remarks></remarks>
	Public Overridable Sub RemoveMember(HouseholdMemberId as Long) Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.RemoveMember
		Throw new System.NotImplementedException(" RemoveMember is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException
	''' if the business logic does not provide an override.  If a business developer adds a custom method declaration, then they
	''' must add a matching stub to the generated layer (this file) that simply calls the base class to make it accessible
	''' when referring to the generated layer API
	''' </summary>
	''' <param name="Member"></param>
	''' <remarks></remarks>
	Public Overridable Sub RemoveMember(Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember) Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.RemoveMember
		' This RemoveMember overload is overridden separately from the one taking a
		' HouseholdMemberId. An override of one still leaves the other throwing.
		Throw New System.NotImplementedException(" RemoveMember is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Create or update a household communication record based on the head of household communication's record
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub CreateHouseholdCommunication(AutoCreatedHouseholdConstituent as Boolean) Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.CreateHouseholdCommunication
		Throw new System.NotImplementedException(" CreateHouseholdCommunication is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  updates the household address with any changes made to the head of household
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub UpdateHouseholdAddress() Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.UpdateHouseholdAddress
		Throw new System.NotImplementedException(" UpdateHouseholdAddress is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Updates the household address with changes made to the head of household
	''' </summary>
	''' <param name="OldAddressId"></param>
	''' <param name="PropagateAddressToOpenOrders"></param>
	''' <remarks></remarks>
	Public Overridable Sub UpdateHouseholdAddress(OldAddressId as Long, PropagateAddressToOpenOrders as Boolean) Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.UpdateHouseholdAddress
		' This is the second UpdateHouseholdAddress overload. Overriding the parameterless one
		' does not cover this one, which still throws until it is overridden too.
		Throw new System.NotImplementedException(" UpdateHouseholdAddress is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Creates a relationship record between this household and all other households of the same type for which the head of household has a relatioanhip
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub CreateFamilyRelationship() Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.CreateFamilyRelationship
		Throw new System.NotImplementedException(" CreateFamilyRelationship is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Finds an address for a customer using hierarchical logic based on the interaction handler's address preference
	''' </summary>
	''' <param name="FindByHouseholdId"></param>
	''' <returns>
	''' An addressid for a household member.  If two addresses are found for a member, number of addresses are returned and a flag
	''' is set indicating that address should be selected by the caller
	''' </returns>
	''' <remarks></remarks>
	Public Overridable Function FindAddress(FindByHouseholdId as Boolean ) As Long Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.FindAddress
		' The Long return is the only result a caller gets here. Any extra selection flag
		' described above has to be exposed by the override, since this signature carries none.
		Throw new System.NotImplementedException(" FindAddress is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  gets or set the default name of the household for autocreation
	''' </summary>
	''' <param name="Member"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Sub GetDefaultHouseholdName(Member as CALNENIX.API.CustomerInfo.ICustomerHouseholdMember ) Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.GetDefaultHouseholdName
		Throw new System.NotImplementedException(" GetDefaultHouseholdName is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Returns the Members Id of type All in the DB and Array formats
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function GetAllMembersId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.GetAllMembersId
		Throw new System.NotImplementedException(" GetAllMembersId is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Dissolves the household
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub DissolveHousehold() Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.DissolveHousehold
		Throw new System.NotImplementedException(" DissolveHousehold is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Returns the OrderHistory records assigned to the household
	''' </summary>
	''' <param name="DateFrom"></param>
	''' <param name="DateTo"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function GetHouseHoldOrderHistory(DateFrom as Date , DateTo as Date ) As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.GetHouseHoldOrderHistory
		Throw new System.NotImplementedException(" GetHouseHoldOrderHistory is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  The latest 5 interactions and the 5 open notes for a household
	''' </summary>
	''' <param name="Refresh"></param>
	''' <param name="FillType"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function GetLatestInteractions(Refresh as Boolean , FillType as String ) As System.Data.DataSet Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.GetLatestInteractions
		Throw new System.NotImplementedException(" GetLatestInteractions is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	''' <summary>
	''' This should be implemented in the business layer.  This shell simply defines the signature and throws NotImplementedException if the
	''' business logic does not provide an override.  See tutorial for details.
 	'''  Returns the OrderHistory records assigned to the household
	''' </summary>
	''' <param name="DateFrom"></param>
	''' <param name="DateTo"></param>
	''' <param name="LineStatus	"></param>
	''' <param name="Subsystem	"></param>
	''' <param name="ProductType"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function GetHouseHoldOrderHistory(DateFrom as Date , DateTo as Date , LineStatus as String , Subsystem as String , ProductType as String ) As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomerHousehold.GetHouseHoldOrderHistory
		' This is the filtered GetHouseHoldOrderHistory overload. It must be overridden on its
		' own; overriding the two-date overload leaves this one throwing.
		Throw new System.NotImplementedException(" GetHouseHoldOrderHistory is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

#End Region

	''' <summary>
	''' This is Shared, so callers can get the descriptor order without creating a household.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' In VB the number in New String(12){} is the upper index, so the array holds 13 names at
		' indexes 0 through 12. A 14th name at index 13 needs the bound raised to 13, or the
		' assignment throws IndexOutOfRangeException.
		Dim properties() As String = New String(12){}
		Dim attributes(0) As Attribute
		' The 13 names are the scalar properties read through Getter. Collection properties and
		' the field-backed properties are left out, so they get no fixed place in the order.
		properties(0) = "CustomerHouseholdId"
		properties(1) = "HouseholdName"
		properties(2) = "HouseholdClassCode"
		properties(3) = "HouseholdStatusCode"
		properties(4) = "HouseholdStatusDate"
		properties(5) = "MasterCustomerId"
		properties(6) = "SubCustomerId"
		properties(7) = "AddedBy"
		properties(8) = "AddedOn"
		properties(9) = "ChangedBy"
		properties(10) = "ChangedOn"
		properties(11) = "ConcurrencyId"
		properties(12) = "AddressId"
		' The one Bindable(True) attribute goes to the type cache with the API type resolved at
		' run time for ICustomerHousehold. The descriptors come from that resolved type, not from
		' this class by name.
		attributes(0) = new System.ComponentModel.BindableAttribute(True)
		Dim retProperties as System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties( _
			Global.App.GetAPITypeForInterface(Gettype(CALNENIX.API.CustomerInfo.ICustomerHousehold)),attributes)
		' Sort with a name array puts the listed descriptors first, in the array's order:
		' CustomerHouseholdId first and AddressId last. The remaining properties follow them. The
		' sorted collection is returned, not retProperties itself.
		Return retProperties.Sort(properties)
	End Function

End Class
End Namespace
