' Represents one read-only row that joins a fund-raising prospect moves plan with a household
' member. Each property reads its value through the inherited Getter by a string key and casts the
' result to the interface's declared type. The constructors hand everything to BusinessObject: an
' instance can be bare, owned by a collection with or without a DataRow, built from a schema, or
' rebuilt from serialized data. Three code columns each have two properties: an ICode one, and a
' hidden string twin that reads the same key with a second argument of True. PropertyDescriptors
' gives data-binding callers the bindable interface properties in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace FundRaisingInfo

''' <summary>
''' The class is marked Serializable, and the SerializationInfo constructor below passes its
''' arguments to the base class, so any added state would need to travel through that path too.
''' </summary>
<Serializable()> _
<Description("Fund Raising Prospect Moves Plan Household Member View")> _
Public Class FundRaisingProspectMovesPlanHouseholdMemberView
  
  Inherits BusinessObject
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

  ''' <summary>
  ''' This overload passes Nothing for the row, so the object joins its container without any
  ''' DataRow behind it.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Business Properties and Methods "

  ''' <summary>
  ''' This names the list type that holds these objects, so it must change if that list class is
  ''' renamed or replaced.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(FundRaisingProspectMovesPlanHouseholdMemberViewList)
    End Get
  End Property

#Region " CustomerHouseholdMemberId "

        Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.CustomerHouseholdMemberId
    Get
      ' The key string must match the column key exactly, because a misspelled key only fails at
      ' run time. The CType cast fails if the stored value cannot convert to Long.
      Return CType(Me.Getter("CustomerHouseholdMemberId"), Long)
    End Get
  End Property

#End Region

#Region " CustomerHouseholdId "

        Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.CustomerHouseholdId
    Get
      Return CType(Me.Getter("CustomerHouseholdId"), String)
    End Get
  End Property

#End Region

#Region " LastFirstName "

        Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.LastFirstName
    Get
      Return CType(Me.Getter("LastFirstName"), String)
    End Get
  End Property

#End Region

#Region " FundRaisingProspectMovesPlanId "

        Public Overridable ReadOnly Property FundRaisingProspectMovesPlanId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.FundRaisingProspectMovesPlanId
    Get
      Return CType(Me.Getter("FundRaisingProspectMovesPlanId"), Long)
    End Get
  End Property

#End Region

#Region " MasterCustomerId "

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.MasterCustomerId
    Get
      Return CType(Me.Getter("MasterCustomerId"), String)
    End Get
  End Property

#End Region

#Region " SubCustomerId "

        ''' <summary>
        ''' SubCustomerId is an Integer, while the two ids above it are Long, so a caller reading a
        ''' raw value must match the narrower type here.
        ''' </summary>
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.SubCustomerId
    Get
      Return CType(Me.Getter("SubCustomerId"), Integer)
    End Get
  End Property

#End Region

#Region " OrganizationId "

        Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.OrganizationId
    Get
      Return CType(Me.Getter("OrganizationId"), String)
    End Get
  End Property

#End Region

#Region " OrganizationUnitId "

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.OrganizationUnitId
    Get
      Return CType(Me.Getter("OrganizationUnitId"), String)
    End Get
  End Property

#End Region

#Region " MovesStageCode "

        Public Overridable ReadOnly Property MovesStageCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.MovesStageCode
    Get
      Return CType(Me.Getter("MovesStageCode"), ICode)
    End Get
  End Property

  ''' <summary>
  ''' Browsable(False) keeps this string twin out of designer property lists. The validation
  ''' attributes tie it to a lookup view by namespace, table and view name.
  ''' </summary>
  <Browsable(False), _
  ValidationControl("MovesStageCodeString"), _
  ValidationTableView("FundRaisingInfo", "FundRaisingProspectMovesPlan", "FundRaisingMovesStageLkup_Codes_View")> _
  Public ReadOnly Property MovesStageCodeString() As String
    Get
      ' This reads the same key as MovesStageCode but passes True to Getter and casts to String
      ' instead of ICode.
      Return CType(Me.Getter("MovesStageCode", True), String)
    End Get
  End Property

#End Region

#Region " MovesPlanStatusCode "

        Public Overridable ReadOnly Property MovesPlanStatusCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.MovesPlanStatusCode
    Get
      Return CType(Me.Getter("MovesPlanStatusCode"), ICode)
    End Get
  End Property

  <Browsable(False), _
  ValidationControl("MovesPlanStatusCodeString"), _
  ValidationTableView("FundRaisingInfo", "FundRaisingProspectMovesPlan", "FundRaisingProspectStatusLkup_Codes_View")> _
  Public ReadOnly Property MovesPlanStatusCodeString() As String
    Get
      ' This has the same pairing as MovesStageCodeString: it reads the MovesPlanStatusCode key
      ' with True and returns a string.
      Return CType(Me.Getter("MovesPlanStatusCode", True), String)
    End Get
  End Property

#End Region

#Region " MovesPlanStartDate "

        Public Overridable ReadOnly Property MovesPlanStartDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.MovesPlanStartDate
    Get
      ' Date is a value type, so a stored value that cannot cast to Date fails inside CType.
      Return CType(Me.Getter("MovesPlanStartDate"), Date)
    End Get
  End Property

#End Region

#Region " GiftGoalAmount "

        Public Overridable ReadOnly Property GiftGoalAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.GiftGoalAmount
    Get
      Return CType(Me.Getter("GiftGoalAmount"), Decimal)
    End Get
  End Property

#End Region

#Region " GiftAmount "

        Public Overridable ReadOnly Property GiftAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.GiftAmount
    Get
      Return CType(Me.Getter("GiftAmount"), Decimal)
    End Get
  End Property

#End Region

#Region " GiftDate "

        Public Overridable ReadOnly Property GiftDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.GiftDate
    Get
      Return CType(Me.Getter("GiftDate"), Date)
    End Get
  End Property

#End Region

#Region " MovesPlanType "

        Public Overridable ReadOnly Property MovesPlanType() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView.MovesPlanType
    Get
      Return CType(Me.Getter("MovesPlanType"), ICode)
    End Get
  End Property

  <Browsable(False), _
  ValidationControl("MovesPlanTypeString"), _
  ValidationTableView("FundRaisingInfo", "FundRaisingProspectMovesPlan", "FundRaisingProspectPlanTypeLkup_Codes_View")> _
  Public ReadOnly Property MovesPlanTypeString() As String
    Get
      ' This is the string twin of MovesPlanType, read through Getter with True.
      Return CType(Me.Getter("MovesPlanType", True), String)
    End Get
  End Property

#End Region

#Region " PropertyDescriptors "

  ''' <summary>
  ''' Shared Shadows hides the base class's shared member of this name, so a call made through this
  ''' class's type name returns this ordered list.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

    ' This one-element array holding BindableAttribute(True) is passed as the attribute filter for
    ' the property lookup.
    Dim attributes() As Attribute = New Attribute(0) {}
    attributes(0) = New BindableAttribute(True)

    ' In VB the bound 14 gives 15 slots, one for each interface property. The hidden string twins
    ' are left out of this array.
    Dim names(14) As String

    names(0) = "CustomerHouseholdMemberId"
    names(1) = "CustomerHouseholdId"
    names(2) = "LastFirstName"
    names(3) = "FundRaisingProspectMovesPlanId"
    names(4) = "MasterCustomerId"
    names(5) = "SubCustomerId"
    names(6) = "OrganizationId"
    names(7) = "OrganizationUnitId"
    names(8) = "MovesStageCode"
    names(9) = "MovesPlanStatusCode"
    names(10) = "MovesPlanStartDate"
    names(11) = "GiftGoalAmount"
    names(12) = "GiftAmount"
    names(13) = "GiftDate"
    names(14) = "MovesPlanType"


    ' The concrete type is resolved from the interface and not from Me's class. Sort(names) orders
    ' the named descriptors in array order, so CustomerHouseholdMemberId comes first and
    ' MovesPlanType comes fifteenth.
    Return CType(App.TypeCache.GetProperties(App.GetAPITypeForInterface( _
            GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView)), attributes).Sort(names) _
                , PropertyDescriptorCollection)

  End Function

#End Region

#End Region

End Class

End Namespace
