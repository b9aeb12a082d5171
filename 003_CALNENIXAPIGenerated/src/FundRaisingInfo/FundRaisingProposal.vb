' Exposes a single fund-raising proposal record as typed properties over the storage inherited
' from BusinessObject. Every property reads through Getter and writes through Setter under a field
' name that matches the property name, so the base class holds all state. The code-valued fields
' (status, campaign, fund, appeal) each have a matching String property. That String property
' reads the same field in its alternate form and writes it by looking the text up in the current
' code's list. The shared PropertyDescriptors method gives UI binding a fixed column order for
' these properties.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System.Data
Imports System.Reflection
Imports System.Runtime.Serialization


Namespace FundRaisingInfo

  ''' <summary>
  ''' Serializable, and paired with the SerializationInfo constructor below, so an instance can be
  ''' rebuilt from a serialized stream.
  ''' </summary>
  <Serializable()>
  <Description("FundRaising Proposal")>
  Public Class FundRaisingProposal
    Inherits BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal


#Region " Construction "

    ''' <summary>
    ''' Creates a detached proposal with no owning collection and no backing row, leaving setup to
    ''' the base class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the new object to an owning collection but passes Nothing for the row, so the base
    ''' class gets no existing data to wrap.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow that belongs to the given collection, so the property getters read
    ''' that row's stored values.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from an explicit schema instead of from a container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the whole payload is handed to the base class, because this
    ''' class declares no fields of its own.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection type this object belongs in, so the base framework knows which
    ''' container class to pair it with.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(FundRaisingProposals)
      End Get
    End Property

#End Region 'Construction


#Region " Properties "

    ''' <summary>
    ''' Each property below casts Getter's Object result to the declared type, so Option Strict
    ''' holds and a stored value of the wrong type fails at the cast.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property


    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property


    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property


    ''' <summary>
    ''' Integer-typed, unlike the String customer id above, so the stored value must convert with
    ''' CType to Integer.
    ''' </summary>
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.SubCustomerId
      Get
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property


    Public Overridable Property Description() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property


    ''' <summary>
    ''' Holds the status as a code object; ProposalStatusCodeString is the text view of this same
    ''' field.
    ''' </summary>
    Public Overridable Property ProposalStatusCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ProposalStatusCode
      Get
        Return CType(Getter("ProposalStatusCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("ProposalStatusCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Reads the same "ProposalStatusCode" field with Getter's second argument set to True and
    ''' casts the result to String. The getter keeps no separate value of its own.
    ''' </summary>
    Public Property ProposalStatusCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ProposalStatusCodeString
      Get
        Return CType(Getter("ProposalStatusCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Looks the text up through the list of the current status code and assigns the resulting
        ' code object back through ProposalStatusCode, so the write goes through Setter. This
        ' needs ProposalStatusCode to be non-Nothing first, because the list is reached through
        ' it.
        ProposalStatusCode = ProposalStatusCode.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Date-typed, so CType converts whatever Getter returns to Date; a Nothing result becomes the
    ''' default Date value.
    ''' </summary>
    Public Overridable Property DeadlineDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.DeadlineDate
      Get
        Return CType(Getter("DeadlineDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("DeadlineDate", Value)
      End Set
    End Property


    Public Overridable Property SubmissionDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.SubmissionDate
      Get
        Return CType(Getter("SubmissionDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("SubmissionDate", Value)
      End Set
    End Property


    Public Overridable Property ReviewDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ReviewDate
      Get
        Return CType(Getter("ReviewDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("ReviewDate", Value)
      End Set
    End Property


    Public Overridable Property DecisionDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.DecisionDate
      Get
        Return CType(Getter("DecisionDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("DecisionDate", Value)
      End Set
    End Property


    ''' <summary>
    ''' Amounts are Decimal rather than a floating type, which keeps exact money values when stored
    ''' and read back.
    ''' </summary>
    Public Overridable Property RequestedAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.RequestedAmount
      Get
        Return CType(Getter("RequestedAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("RequestedAmount", Value)
      End Set
    End Property


    Public Overridable Property ExpectedAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ExpectedAmount
      Get
        Return CType(Getter("ExpectedAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("ExpectedAmount", Value)
      End Set
    End Property


    Public Overridable Property ContactPerson() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ContactPerson
      Get
        Return CType(Getter("ContactPerson"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ContactPerson", Value)
      End Set
    End Property


    Public Overridable Property ContactPhone() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ContactPhone
      Get
        Return CType(Getter("ContactPhone"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ContactPhone", Value)
      End Set
    End Property


    Public Overridable Property Purpose() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.Purpose
      Get
        Return CType(Getter("Purpose"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Purpose", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields from here through ConcurrencyId have no setter in this class, so callers
    ''' can read them but cannot assign them through this type.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Long-typed concurrency stamp, exposed read-only so callers cannot change it directly.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable Property Campaign() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.Campaign
      Get
        Return CType(Getter("Campaign"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("Campaign", Value)
      End Set
    End Property

    ''' <summary>
    ''' Same text-view pattern as ProposalStatusCodeString: the read uses the alternate form, and
    ''' the write resolves the text through Campaign's own list.
    ''' </summary>
    Public Property CampaignString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.CampaignString
      Get
        Return CType(Getter("Campaign", True), String)
      End Get
      Set(ByVal Value As String)
        Campaign = Campaign.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property Fund() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.Fund
      Get
        Return CType(Getter("Fund"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("Fund", Value)
      End Set
    End Property

    ''' <summary>
    ''' Text view of Fund. The setter reads the current Fund to reach its list, then writes the
    ''' chosen code back through the Fund property.
    ''' </summary>
    Public Property FundString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.FundString
      Get
        Return CType(Getter("Fund", True), String)
      End Get
      Set(ByVal Value As String)
        Fund = Fund.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property Appeal() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.Appeal
      Get
        Return CType(Getter("Appeal"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("Appeal", Value)
      End Set
    End Property

    ''' <summary>
    ''' Text view of Appeal, built the same way as the other code/string pairs.
    ''' </summary>
    Public Property AppealString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.AppealString
      Get
        Return CType(Getter("Appeal", True), String)
      End Get
      Set(ByVal Value As String)
        Appeal = Appeal.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ProposalId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ProposalId
      Get
        Return CType(Getter("ProposalId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ProposalId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Read-only customer object returned from the "ProposalCustomer" field and cast to ICustomer.
    ''' It is not in the binding order list below.
    ''' </summary>
    Public Overridable ReadOnly Property ProposalCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ProposalCustomer
      Get
        Return CType(Getter("ProposalCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    Public Overridable Property ContactEmailAddress() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.ContactEmailAddress
      Get
        Return CType(Getter("ContactEmailAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ContactEmailAddress", Value)
      End Set
    End Property

    Public Overridable Property Comments() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposal.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property


#End Region 'Properties


    ' Property Descriptors For Binding

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim props As PropertyDescriptorCollection
      ' The array bound of 25 gives 26 slots, indices 0 to 25. One slot is needed for each name
      ' assigned below, or an assignment would fail on a bad index.
      Dim sortedList(25) As String
      ' A single-element filter array, so only properties that carry the attribute set on the next
      ' lines are returned.
      Dim attrs(0) As Attribute

      ' properties can be provided in any order required
      sortedList(0) = "OrganizationId"
      sortedList(1) = "OrganizationUnitId"
      sortedList(2) = "MasterCustomerId"
      sortedList(3) = "SubCustomerId"
      sortedList(4) = "Description"
      sortedList(5) = "ProposalStatusCode"
      sortedList(6) = "DeadlineDate"
      sortedList(7) = "SubmissionDate"
      sortedList(8) = "ReviewDate"
      sortedList(9) = "DecisionDate"
      sortedList(10) = "RequestedAmount"
      sortedList(11) = "ExpectedAmount"
      sortedList(12) = "ContactPerson"
      sortedList(13) = "ContactPhone"
      sortedList(14) = "Purpose"
      sortedList(15) = "AddedBy"
      sortedList(16) = "AddedOn"
      sortedList(17) = "ChangedBy"
      sortedList(18) = "ChangedOn"
      sortedList(19) = "ConcurrencyId"
      sortedList(20) = "Campaign"
      sortedList(21) = "Fund"
      sortedList(22) = "Appeal"
      sortedList(23) = "ProposalId"
      sortedList(24) = "ContactEmailAddress"
      sortedList(25) = "Comments"


      ' all properties should be marked with the BindableAttributeCollection to indicate that they should be bound to UI controls
      ' properties with derived collections need to specify a single attribute (not an array) for the BindableAttribute collection
      attrs(0) = New BindableAttribute(True)
      ' Maps the interface to its API implementation type, then asks the type cache for that
      ' type's properties filtered by Bindable(True).
      props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposal)), attrs)

      ' PropertyDescriptorCollection.Sort puts the listed names first, in array order. Any
      ' returned property not named in the list, such as the String code views, follows after them
      ' in alphabetical order.
      Return props.Sort(sortedList)

    End Function

  End Class

End Namespace
