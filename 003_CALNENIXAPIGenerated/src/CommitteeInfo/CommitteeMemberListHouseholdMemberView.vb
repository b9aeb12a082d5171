' Exposes one row of a committee-member and household-member view as a read-only business object
' whose properties all read a named field through the inherited Getter and cast it to the declared
' type. Code-valued fields are exposed twice: once as ICode, and once as a String by passing True
' as Getter's second argument. The only state kept in the class itself is the end-date string
' field; everything else comes from the base class. ContainerType links the object to its list
' type. PropertyDescriptors builds the bindable property set for the interface, ordered for
' display.
#Region "Imports statements"

Option Strict On
Option Explicit On
Option Infer Off

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.data
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Shared.Utilities


#End Region

Namespace CommitteeInfo
  ''' <summary>
  ''' Marked Serializable and paired with the SerializationInfo constructor below; the Description
  ''' text is what component-model tools read as the type's display description.
  ''' </summary>
  <Serializable> _
  <Description("Committee Member List Household Member View")> _
  Public Class CommitteeMemberListHouseholdMemberView
      Inherits BusinessObject
      Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView

#Region "Constructors"

    ''' <summary>
    ''' Create an instance of a CommitteeMemberListHouseholdMemberView business object.
    ''' </summary>
    Public Sub New()
      ' Creates an object with neither an owning list nor a data row.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Create an instance of a CommitteeMemberListHouseholdMemberView business object.
    ''' </summary>
    ''' <param name="Container">A reference to the business object list that 
    ''' contains this business object.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object is attached to its list but starts without
      ' database data.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Create an instance of a CommitteeMemberListHouseholdMemberView business 
    ''' object initializing it with a specific database row.
    ''' </summary>
    ''' <param name="Container">A reference to the business object list that 
    ''' contains this business object.</param>
    ''' <param name="Row">The database row to initialize this
    ''' business object with.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Supplies the owning list and the initial row in a single step.
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Create an instance of a CommitteeMemberListHouseholdMemberView business object.
    ''' </summary>
    ''' <param name="Schema">A reference to Schema object representing Database connection.</param>
    Public Sub New(ByVal Schema As ISchema)
      ' Binds the object to a schema rather than to a list or a row.
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Create an instance of a CommitteeMemberListHouseholdMemberView business object based on serialized data.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Binary deserialization calls this signature for types that control their own
      ' serialization; the stored data is handed straight to the base.
      MyBase.New(info, context)
    End Sub


#End Region


#Region "Business Methods"
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so EndDateString returns an empty string
    ''' until something assigns it. No member of this class writes the field, and Friend limits
    ''' writers to the same assembly.
    ''' </summary>
    Friend _EndDateString As String = String.Empty

    ''' <summary>
    ''' Names the list type that holds objects of this class, so the base and its callers can tell
    ''' which collection these objects belong to.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(CommitteeMemberListHouseholdMemberViewList)
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements ICommitteeMemberListHouseholdMemberView.CustomerHouseholdMemberId
      Get
        ' CType turns a Nothing result into 0. A DBNull or any other value that cannot convert to
        ' Long throws InvalidCastException instead of returning a default.
        Return CType(Getter("CustomerHouseholdMemberId"), Long)
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements ICommitteeMemberListHouseholdMemberView.CustomerHouseholdId
      Get
        ' String fields are cast directly, so a missing value comes back as Nothing rather than an
        ' empty string.
        Return CType(Getter("CustomerHouseholdId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeMemberId() As Long Implements ICommitteeMemberListHouseholdMemberView.CommitteeMemberId
      Get
        Return CType(Getter("CommitteeMemberId"), Long)
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeCustomerId() As String Implements ICommitteeMemberListHouseholdMemberView.CommitteeCustomerId
      Get
        Return CType(Getter("CommitteeCustomerId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeSubId() As Integer Implements ICommitteeMemberListHouseholdMemberView.CommitteeSubId
      Get
        ' Integer casts follow the same rule as the Long ones: Nothing becomes 0, and DBNull
        ' throws.
        Return CType(Getter("CommitteeSubId"), Integer)
      End Get
    End Property

    Public Overridable ReadOnly Property MemberMasterCustomerId() As String Implements ICommitteeMemberListHouseholdMemberView.MemberMasterCustomerId
      Get
        Return CType(Getter("MemberMasterCustomerId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property MemberSubCustomerId() As Integer Implements ICommitteeMemberListHouseholdMemberView.MemberSubCustomerId
      Get
        Return CType(Getter("MemberSubCustomerId"), Integer)
      End Get
    End Property

    Public Overridable ReadOnly Property MemberName() As String Implements ICommitteeMemberListHouseholdMemberView.MemberName
      Get
        Return CType(Getter("MemberName"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeName() As String Implements ICommitteeMemberListHouseholdMemberView.CommitteeName
      Get
        Return CType(Getter("CommitteeName"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property Comments() As String Implements ICommitteeMemberListHouseholdMemberView.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements ICommitteeMemberListHouseholdMemberView.PrimaryEmailAddress
      Get
        Return CType(Getter("PrimaryEmailAddress"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property FormattedAddress() As String Implements ICommitteeMemberListHouseholdMemberView.FormattedAddress
      Get
        Return CType(Getter("FormattedAddress"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property City() As String Implements ICommitteeMemberListHouseholdMemberView.City
      Get
        Return CType(Getter("City"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property State() As String Implements ICommitteeMemberListHouseholdMemberView.State
      Get
        Return CType(Getter("State"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property PostalCode() As String Implements ICommitteeMemberListHouseholdMemberView.PostalCode
      Get
        Return CType(Getter("PostalCode"), String)
      End Get
    End Property

    ''' <summary>
    ''' Returns the field cast to ICode; a value that does not implement ICode throws
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property PositionCode() As ICode Implements ICommitteeMemberListHouseholdMemberView.PositionCode
      Get
        Return CType(Getter("PositionCode"), ICode)
      End Get
    End Property

    ''' <summary>
    ''' Reads the same PositionCode field but passes True to Getter and casts the result to String.
    ''' It is not part of the interface and not Overridable, so it is only reachable through this
    ''' class.
    ''' </summary>
    Public ReadOnly Property PositionCodeString() As String
      Get
        Return CType(Getter("PositionCode", True), String)
      End Get
    End Property

    Public Overridable ReadOnly Property PositionDesc() As String Implements ICommitteeMemberListHouseholdMemberView.PositionDesc
      Get
        Return CType(Getter("PositionDesc"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property BeginDate() As Date Implements ICommitteeMemberListHouseholdMemberView.BeginDate
      Get
        ' A Nothing result becomes Date.MinValue through CType rather than failing.
        Return CType(Getter("BeginDate"), Date)
      End Get
    End Property

    ''' <summary>
    ''' The Date type cannot carry an absent end date as null, which is why the EndDateString
    ''' property below exists alongside this one.
    ''' </summary>
    Public Overridable ReadOnly Property EndDate() As Date Implements ICommitteeMemberListHouseholdMemberView.EndDate
      Get
        Return CType(Getter("EndDate"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ParticipationStatusCode() As ICode Implements ICommitteeMemberListHouseholdMemberView.ParticipationStatusCode
      Get
        Return CType(Getter("ParticipationStatusCode"), ICode)
      End Get
    End Property

    Public ReadOnly Property ParticipationStatusCodeString() As String
      Get
        ' Same pattern as PositionCodeString: the ParticipationStatusCode field read with the True
        ' flag and returned as text.
        Return CType(Getter("ParticipationStatusCode", True), String)
      End Get
    End Property

    Public Overridable ReadOnly Property PositionSubcode() As ICode Implements ICommitteeMemberListHouseholdMemberView.PositionSubcode
      Get
        Return CType(Getter("PositionSubcode"), ICode)
      End Get
    End Property

    Public ReadOnly Property PositionSubcodeString() As String
      Get
        ' String form of PositionSubcode, read through Getter's True flag.
        Return CType(Getter("PositionSubcode", True), String)
      End Get
    End Property

    Public Overridable ReadOnly Property VotingStatusCode() As ICode Implements ICommitteeMemberListHouseholdMemberView.VotingStatusCode
      Get
        Return CType(Getter("VotingStatusCode"), ICode)
      End Get
    End Property

    Public ReadOnly Property VotingStatusCodeString() As String
      Get
        ' String form of VotingStatusCode, read through Getter's True flag.
        Return CType(Getter("VotingStatusCode", True), String)
      End Get
    End Property

    Public Overridable ReadOnly Property RepresentingMasterCustomer() As String Implements ICommitteeMemberListHouseholdMemberView.RepresentingMasterCustomer
      Get
        Return CType(Getter("RepresentingMasterCustomer"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property RepresentingSubCustomer() As Integer Implements ICommitteeMemberListHouseholdMemberView.RepresentingSubCustomer
      Get
        ' An Integer, so a Nothing value for the representing sub customer reads as 0.
        Return CType(Getter("RepresentingSubCustomer"), Integer)
      End Get
    End Property

    Public Overridable ReadOnly Property ParticipationStatusDesc() As String Implements ICommitteeMemberListHouseholdMemberView.ParticipationStatusDesc
      Get
        Return CType(Getter("ParticipationStatusDesc"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeLastFirstName() As String Implements ICommitteeMemberListHouseholdMemberView.CommitteeLastFirstName
      Get
        Return CType(Getter("CommitteeLastFirstName"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property LastFirstName() As String Implements ICommitteeMemberListHouseholdMemberView.LastFirstName
      Get
        Return CType(Getter("LastFirstName"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String Implements ICommitteeMemberListHouseholdMemberView.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements ICommitteeMemberListHouseholdMemberView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property VipCommitteePriority() As Integer Implements ICommitteeMemberListHouseholdMemberView.VipCommitteePriority
      Get
        ' An Integer, so a Nothing priority reads as 0 and is indistinguishable from a stored 0.
        Return CType(Getter("VipCommitteePriority"), Integer)
      End Get
    End Property

    Public Overridable ReadOnly Property RepresentName() As String Implements ICommitteeMemberListHouseholdMemberView.RepresentName
      Get
        Return CType(Getter("RepresentName"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property CommitteeInfo() As ICustomer Implements ICommitteeMemberListHouseholdMemberView.CommitteeInfo
      Get
        ' Returns the field cast to ICustomer; the object is whatever Getter yields for that name.
        Return CType(Getter("CommitteeInfo"), ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property MemberCustomerInfo() As ICustomer Implements ICommitteeMemberListHouseholdMemberView.MemberCustomerInfo
      Get
        Return CType(Getter("MemberCustomerInfo"), ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property RepresentingCustomerInfo() As ICustomer Implements ICommitteeMemberListHouseholdMemberView.RepresentingCustomerInfo
      Get
        Return CType(Getter("RepresentingCustomerInfo"), ICustomer)
      End Get
    End Property

    ''' <summary>
    ''' Sole purpose is to allow us to not pass a null object value through.
    ''' </summary>
    Public Overridable ReadOnly Property EndDateString() As String Implements ICommitteeMemberListHouseholdMemberView.EndDateString
      Get
        ' Returns the backing field as it stands and never reads Getter, unlike every other
        ' property here.
        Return Me._EndDateString
      End Get
    End Property

#End Region


#Region "PropertyDescriptors"

    ''' <summary>
    ''' Shared, so it can be called without an instance, for example when binding a grid to the list
    ''' before any rows exist.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Declares 31 slots, 0 through 30, one for each name assigned below.
      Dim Properties(30) As String
      ' A single filter attribute: only properties with Bindable(True) are requested.
      Dim Attributes(0) As Attribute
      Properties(0) = "CustomerHouseholdMemberId"
      Properties(1) = "CustomerHouseholdId"
      Properties(2) = "CommitteeMemberId"
      Properties(3) = "CommitteeCustomerId"
      Properties(4) = "CommitteeSubId"
      Properties(5) = "MemberMasterCustomerId"
      Properties(6) = "MemberSubCustomerId"
      Properties(7) = "MemberName"
      Properties(8) = "CommitteeName"
      Properties(9) = "Comments"
      Properties(10) = "PrimaryEmailAddress"
      Properties(11) = "FormattedAddress"
      Properties(12) = "City"
      Properties(13) = "State"
      Properties(14) = "PostalCode"
      Properties(15) = "PositionCode"
      Properties(16) = "PositionDesc"
      Properties(17) = "BeginDate"
      Properties(18) = "EndDate"
      Properties(19) = "ParticipationStatusCode"
      Properties(20) = "PositionSubcode"
      Properties(21) = "VotingStatusCode"
      Properties(22) = "RepresentingMasterCustomer"
      Properties(23) = "RepresentingSubCustomer"
      Properties(24) = "ParticipationStatusDesc"
      Properties(25) = "CommitteeLastFirstName"
      Properties(26) = "LastFirstName"
      Properties(27) = "OrganizationId"
      Properties(28) = "OrganizationUnitId"
      Properties(29) = "VipCommitteePriority"
      Properties(30) = "RepresentName"
      Attributes(0) = New BindableAttribute(True)
      ' The interface type is passed through GetAPITypeForInterface, and the descriptors come from
      ' the application's type cache with the Bindable filter.
      Dim Collection As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView)), Attributes)
      ' Sort places the named descriptors first, in the order of the array. Any descriptor not
      ' named, such as the String forms of the code properties, EndDateString or the three
      ' customer-info properties, follows in the collection's default alphabetical order. Adding a
      ' property to the interface without adding its name here still exposes it, only later in the
      ' order.
      Return Collection.Sort(Properties)
    End Function

#End Region

  End Class

End Namespace
