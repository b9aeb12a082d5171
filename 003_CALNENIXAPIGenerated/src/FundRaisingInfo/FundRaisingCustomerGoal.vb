' Exposes one fundraising customer goal record as a typed business object. Every property reads or
' writes a named value through the inherited Getter and Setter and converts the result with CStr,
' CLng, CInt, CDec, CDate, CBool or CType. ContainerType links each instance to the
' FundRaisingCustomerGoals collection, and every constructor hands its container, data row, schema
' or serialization data straight to BusinessObject. The audit fields, the concurrency id and the
' related appeal, fund and campaign objects have getters only. The shared PropertyDescriptors
' method lists the bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Data.SqlClient


Namespace FundRaisingInfo
''' <summary>
''' Fundraising Custome Goal
''' </summary>
''' <remarks></remarks>
<Serializable()> _
<DescriptionAttribute("Fundraising Custome Goal")> _
Public Class FundRaisingCustomerGoal
  Inherits BusinessObject
  Implements IFundRaisingCustomerGoal

  #Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Takes a container but no data row, so Nothing is passed as the row argument to the base
  ''' constructor.
  ''' </summary>
  Public Sub New(Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Has the signature the runtime uses to deserialize an ISerializable type, which this
  ''' Serializable class needs; both arguments go unchanged to the base.
  ''' </summary>
  Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  #End Region

  ''' <summary>
  ''' Reports FundRaisingCustomerGoals as the collection type that holds instances of this class.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      Return GetType(FundRaisingCustomerGoals)
    End Get
  End Property

  ''' <summary>
  ''' The record's identifier is stored under the key "FundRaisingCustomerGoalId", and CLng turns
  ''' the stored object back into a Long.
  ''' </summary>
  Public Overridable Property FundRaisingCustomerGoalId() As Long Implements IFundRaisingCustomerGoal.FundRaisingCustomerGoalId
    Get
      Return CLng(Getter("FundRaisingCustomerGoalId"))
    End Get
    Set(Value As Long)
      Setter("FundRaisingCustomerGoalId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationId() As String Implements IFundRaisingCustomerGoal.OrganizationId
    Get
      Return CStr(Getter("OrganizationId"))
    End Get
    Set(Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingCustomerGoal.OrganizationUnitId
    Get
      Return CStr(Getter("OrganizationUnitId"))
    End Get
    Set(Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property

  Public Overridable Property MasterCustomerId() As String Implements IFundRaisingCustomerGoal.MasterCustomerId
    Get
      Return CStr(Getter("MasterCustomerId"))
    End Get
    Set(Value As String)
      Setter("MasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingCustomerGoal.SubCustomerId
    Get
      Return CInt(Getter("SubCustomerId"))
    End Get
    Set(Value As Integer)
      Setter("SubCustomerId", Value)
    End Set
  End Property

  Public Overridable Property BeginDate() As DateTime Implements IFundRaisingCustomerGoal.BeginDate
    Get
      Return CDate(Getter("BeginDate"))
    End Get
    Set(Value As DateTime)
      Setter("BeginDate", Value)
    End Set
  End Property

  Public Overridable Property GoalBeginDate() As DateTime Implements IFundRaisingCustomerGoal.GoalBeginDate
    Get
      Return CDate(Getter("GoalBeginDate"))
    End Get
    Set(Value As DateTime)
      Setter("GoalBeginDate", Value)
    End Set
  End Property

  Public Overridable Property GoalEndDate() As DateTime Implements IFundRaisingCustomerGoal.GoalEndDate
    Get
      Return CDate(Getter("GoalEndDate"))
    End Get
    Set(Value As DateTime)
      Setter("GoalEndDate", Value)
    End Set
  End Property

  Public Overridable Property ActiveFlag() As Boolean Implements IFundRaisingCustomerGoal.ActiveFlag
    Get
      Return CBool(Getter("ActiveFlag"))
    End Get
    Set(Value As Boolean)
      Setter("ActiveFlag", Value)
    End Set
  End Property

  Public Overridable Property FiscalYear() As String Implements IFundRaisingCustomerGoal.FiscalYear
    Get
      Return CStr(Getter("FiscalYear"))
    End Get
    Set(Value As String)
      Setter("FiscalYear", Value)
    End Set
  End Property

  Public Overridable Property Fund() As String Implements IFundRaisingCustomerGoal.Fund
    Get
      Return CStr(Getter("Fund"))
    End Get
    Set(Value As String)
      Setter("Fund", Value)
    End Set
  End Property

  Public Overridable Property Appeal() As String Implements IFundRaisingCustomerGoal.Appeal
    Get
      Return CStr(Getter("Appeal"))
    End Get
    Set(Value As String)
      Setter("Appeal", Value)
    End Set
  End Property

  Public Overridable Property Campaign() As String Implements IFundRaisingCustomerGoal.Campaign
    Get
      Return CStr(Getter("Campaign"))
    End Get
    Set(Value As String)
      Setter("Campaign", Value)
    End Set
  End Property

  Public Overridable Property GoalAmount() As Decimal Implements IFundRaisingCustomerGoal.GoalAmount
    Get
      Return CDec(Getter("GoalAmount"))
    End Get
    Set(Value As Decimal)
      Setter("GoalAmount", Value)
    End Set
  End Property

  Public Overridable Property Comments() As String Implements IFundRaisingCustomerGoal.Comments
    Get
      Return CStr(Getter("Comments"))
    End Get
    Set(Value As String)
      Setter("Comments", Value)
    End Set
  End Property

  ''' <summary>
  ''' Holds the expected donation type as a code object rather than a plain string, so callers get
  ''' the ICode interface.
  ''' </summary>
  Public Overridable Property ExpectedDonationTypeCode() As ICode Implements IFundRaisingCustomerGoal.ExpectedDonationTypeCode
    Get
      Return CType(Getter("ExpectedDonationTypeCode"), ICode)
    End Get
    Set(Value As ICode)
      Setter("ExpectedDonationTypeCode", Value)
    End Set
  End Property

  ''' <summary>
  ''' Reads and writes the same stored key as ExpectedDonationTypeCode, so both properties always
  ''' reflect one underlying value.
  ''' </summary>
  Public Property ExpectedDonationTypeCodeString() As String Implements IFundRaisingCustomerGoal.ExpectedDonationTypeCodeString
    Get
      ' Passes True as an extra argument to Getter for the same key, then converts the result to a
      ' String.
      Return CStr(Getter("ExpectedDonationTypeCode", True))
    End Get
    Set(Value As String)
      ' Looks Value up in the List of the current code object and stores the ICode that results
      ' through the ExpectedDonationTypeCode setter, rather than storing the raw string.
      ExpectedDonationTypeCode = ExpectedDonationTypeCode.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property ActualDonationAmount() As Decimal Implements IFundRaisingCustomerGoal.ActualDonationAmount
    Get
      Return CDec(Getter("ActualDonationAmount"))
    End Get
    Set(Value As Decimal)
      Setter("ActualDonationAmount", Value)
    End Set
  End Property

  ''' <summary>
  ''' AddedBy, AddedOn, ChangedBy and ChangedOn have getters only, so callers of this class cannot
  ''' assign them.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingCustomerGoal.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As DateTime Implements IFundRaisingCustomerGoal.AddedOn
    Get
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingCustomerGoal.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IFundRaisingCustomerGoal.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  ''' <summary>
  ''' ConcurrencyId is read-only as well; it is returned as a Long through CLng.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingCustomerGoal.ConcurrencyId
    Get
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property

  ''' <summary>
  ''' AppealInfo, FundInfo and CampaignInfo return related objects through the same Getter under
  ''' their own keys and are cast to their interfaces. They are not in the PropertyDescriptors name
  ''' list.
  ''' </summary>
  Public Overridable ReadOnly Property AppealInfo() As IFundRaisingAppeal Implements IFundRaisingCustomerGoal.AppealInfo
    Get
      Return CType(Getter("AppealInfo"), IFundRaisingAppeal)
    End Get
  End Property

  Public Overridable ReadOnly Property FundInfo() As IFundRaisingFund Implements IFundRaisingCustomerGoal.FundInfo
    Get
      Return CType(Getter("FundInfo"), IFundRaisingFund)
    End Get
  End Property

  Public Overridable ReadOnly Property CampaignInfo() As IFundRaisingCampaign Implements IFundRaisingCustomerGoal.CampaignInfo
    Get
      Return CType(Getter("CampaignInfo"), IFundRaisingCampaign)
    End Get
  End Property

  ''' <summary>
  ''' Calling this on this class always throws NotImplementedException. Because the method is
  ''' Overridable, a subclass can supply the recalculation.
  ''' </summary>
  Public Overridable Sub RecalculateActualGivingAmount() Implements IFundRaisingCustomerGoal.RecalculateActualGivingAmount
    Throw New NotImplementedException(" RecalculateActualGivingAmount is not implemeted in the generated layer.  Please use the base layer method.")
  End Sub

  ''' <summary>
  ''' Builds the descriptor collection used for data binding. It picks the bindable properties of
  ''' the concrete API type and orders them by a fixed list of names.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim attributes() As Attribute
    Dim descriptors As PropertyDescriptorCollection
    ' An upper bound of 21 gives 22 slots, one for each name assigned below at indexes 0 through
    ' 21.
    Dim names(21) As String
    attributes = New Attribute(0) {}
    names(0) = "FundRaisingCustomerGoalId"
    names(1) = "OrganizationId"
    names(2) = "OrganizationUnitId"
    names(3) = "MasterCustomerId"
    names(4) = "SubCustomerId"
    names(5) = "BeginDate"
    names(6) = "GoalBeginDate"
    names(7) = "GoalEndDate"
    names(8) = "ActiveFlag"
    names(9) = "FiscalYear"
    names(10) = "Fund"
    names(11) = "Appeal"
    names(12) = "Campaign"
    names(13) = "GoalAmount"
    names(14) = "Comments"
    names(15) = "ExpectedDonationTypeCode"
    names(16) = "ActualDonationAmount"
    names(17) = "AddedBy"
    names(18) = "AddedOn"
    names(19) = "ChangedBy"
    names(20) = "ChangedOn"
    names(21) = "ConcurrencyId"
    attributes(0) = New BindableAttribute(True)
    ' Resolves the concrete type registered for IFundRaisingCustomerGoal and asks the type cache
    ' for only its properties marked Bindable(True).
    descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingCustomerGoal)), attributes)
    ' PropertyDescriptorCollection.Sort puts the listed names first in array order, from
    ' FundRaisingCustomerGoalId through ConcurrencyId. Any remaining descriptors come after them.
    Return descriptors.Sort(names)
  End Function

  End Class

End Namespace
