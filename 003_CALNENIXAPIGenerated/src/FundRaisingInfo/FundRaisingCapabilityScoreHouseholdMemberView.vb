' Exposes one household member's fund-raising capability score record as a read-only business
' object, and is implemented against the matching API interface so callers can work through that
' interface. Every property reads one named field through the inherited Getter and casts the
' result to the declared type. Each coded field has two forms: an ICode object from the
' one-argument Getter, and a plain String from the overload that passes True. The constructors
' only forward to BusinessObject, so where the data comes from is decided by which one the caller
' picks. The shared PropertyDescriptors function gives data binding a fixed column order.
Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Data

Namespace FundRaisingInfo


  '''Fund Raising Capability Score Household Member View
  <Global.System.Serializable(), _
   System.ComponentModel.Description("Fund Raising Capability Score Household Member View")> _
  Public Class FundRaisingCapabilityScoreHouseholdMemberView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView

    ''' <summary>
    ''' Parameterless constructor that leaves all setup to the base class defaults.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Nothing is cast to DataRow so the call binds to the base constructor that takes a
      ' container and a row; the object joins the container with no row attached.
      MyBase.New(Container, CType(Nothing, System.Data.DataRow))
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      ' Use this constructor when an existing DataRow should back the object; every property below
      ' then reads from it.
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      ' Builds the object from a schema only, with no container or row given here.
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The class is marked Serializable, so this info/context constructor rebuilds an instance
    ''' during deserialization; the base class restores all the state.
    ''' </summary>
    Public Sub New(info As Global.System.Runtime.Serialization.SerializationInfo, _
                ByVal context As Global.System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection type meant to hold these objects, so shared base code can relate an
    ''' item to its list without knowing this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(FundRaisingCapabilityScoreHouseholdMemberViewList)
      End Get
    End Property

#Region " Property Declarations "

    '''Customer Household Member Id
    Public Overridable ReadOnly Property CustomerHouseholdMemberId As Long _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.CustomerHouseholdMemberId
      Get
        ' If Getter returns Nothing, CType gives 0 for Long; a value that cannot convert to Long
        ' raises InvalidCastException.
        Return CType(Me.Getter("CustomerHouseholdMemberId"), Long)
      End Get
    End Property

    '''Customer Household Id
    Public Overridable ReadOnly Property CustomerHouseholdId As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.CustomerHouseholdId
      Get
        ' CType returns Nothing unchanged for String, so a missing household id comes back as
        ' Nothing rather than an empty string.
        Return CType(Me.Getter("CustomerHouseholdId"), String)
      End Get
    End Property

    '''Last First Name
    Public Overridable ReadOnly Property LastFirstName As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.LastFirstName
      Get
        Return CType(Me.Getter("LastFirstName"), String)
      End Get
    End Property

    '''Fund Raising Customer Capability Score Id
    Public Overridable ReadOnly Property FundRaisingCustomerCapabilityScoreId As Long _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.FundRaisingCustomerCapabilityScoreId
      Get
        Return CType(Me.Getter("FundRaisingCustomerCapabilityScoreId"), Long)
      End Get
    End Property

    '''Organization Id
    Public Overridable ReadOnly Property OrganizationId As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.OrganizationId
      Get
        Return CType(Me.Getter("OrganizationId"), String)
      End Get
    End Property

    '''Organization Unit Id
    Public Overridable ReadOnly Property OrganizationUnitId As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.OrganizationUnitId
      Get
        Return CType(Me.Getter("OrganizationUnitId"), String)
      End Get
    End Property

    '''Master Customer Id
    Public Overridable ReadOnly Property MasterCustomerId As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.MasterCustomerId
      Get
        Return CType(Me.Getter("MasterCustomerId"), String)
      End Get
    End Property

    '''Sub Customer Id
    Public Overridable ReadOnly Property SubCustomerId As Integer _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.SubCustomerId
      Get
        ' Unlike the other ids this field is an Integer, so a value outside the Int32 range would
        ' fail the conversion with an OverflowException.
        Return CType(Me.Getter("SubCustomerId"), Integer)
      End Get
    End Property

    '''Capability Code
    Public Overridable ReadOnly Property CapabilityCode As CALNENIX.API.Core.ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.CapabilityCode
      Get
        ' The one-argument Getter result is cast to ICode, so the field has to come back as a code
        ' object; the CapabilityCodeString property below reads the same field as text.
        Return CType(Me.Getter("CapabilityCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    '''Code Property : 
    Public ReadOnly Property CapabilityCodeString As String
      Get
        ' Passing True reads the same CapabilityCode field but casts the result to String; this
        ' property is not part of the interface and is not in the PropertyDescriptors name list.
        Return CType(Me.Getter("CapabilityCode", True), String)
      End Get
    End Property

    '''Inclination Code
    Public Overridable ReadOnly Property InclinationCode As CALNENIX.API.Core.ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.InclinationCode
      Get
        Return CType(Me.Getter("InclinationCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    '''Code Property : 
    Public ReadOnly Property InclinationCodeString As String
      Get
        ' Same pairing as CapabilityCodeString: the InclinationCode field read as a String instead
        ' of an ICode.
        Return CType(Me.Getter("InclinationCode", True), String)
      End Get
    End Property

    '''Calculated Capability Score Code
    Public Overridable ReadOnly Property CalculatedCapabilityScoreCode As CALNENIX.API.Core.ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.CalculatedCapabilityScoreCode
      Get
        Return CType(Me.Getter("CalculatedCapabilityScoreCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    '''Code Property : 
    Public ReadOnly Property CalculatedCapabilityScoreCodeString As String
      Get
        Return CType(Me.Getter("CalculatedCapabilityScoreCode", True), String)
      End Get
    End Property

    '''Assigned Capability Score Code
    Public Overridable ReadOnly Property AssignedCapabilityScoreCode As CALNENIX.API.Core.ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.AssignedCapabilityScoreCode
      Get
        Return CType(Me.Getter("AssignedCapabilityScoreCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    '''Code Property : 
    Public ReadOnly Property AssignedCapabilityScoreCodeString As String
      Get
        Return CType(Me.Getter("AssignedCapabilityScoreCode", True), String)
      End Get
    End Property

    '''Date From
    Public Overridable ReadOnly Property DateFrom As Date _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.DateFrom
      Get
        ' Date is a value type, so a Nothing result converts to Date.MinValue instead of staying
        ' empty.
        Return CType(Me.Getter("DateFrom"), Date)
      End Get
    End Property

    '''Date To
    Public Overridable ReadOnly Property DateTo As Date _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.DateTo
      Get
        Return CType(Me.Getter("DateTo"), Date)
      End Get
    End Property

    '''Comments
    Public Overridable ReadOnly Property Comments As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.Comments
      Get
        ' Comments is returned unchanged after the cast, with no trimming or defaulting here.
        Return CType(Me.Getter("Comments"), String)
      End Get
    End Property

    '''Active Flag
    Public Overridable ReadOnly Property ActiveFlag As Boolean _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView.ActiveFlag
      Get
        ' A Nothing result converts to False, so an unset flag reads the same as an inactive one.
        Return CType(Me.Getter("ActiveFlag"), Boolean)
      End Get
    End Property

#End Region

#Region " Property Descriptors Override "

    ''' <summary>
    ''' Shared, so binding code can get column descriptors before any instance exists.
    ''' </summary>
    Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The filter asks only for properties that carry Bindable(True).
      Dim attrs As Global.System.Attribute() = {New System.ComponentModel.BindableAttribute(True)}
      ' Descriptors come from the API type that App registers for the interface, not necessarily
      ' from this class directly.
      Dim retVal As PropertyDescriptorCollection = _
        Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView)), attrs)
      ' These sixteen names match the interface properties in declaration order; the
      ' String-suffixed helpers are left out.
      Dim names() As String = {"CustomerHouseholdMemberId", "CustomerHouseholdId", "LastFirstName", "FundRaisingCustomerCapabilityScoreId", "OrganizationId", "OrganizationUnitId", "MasterCustomerId", "SubCustomerId", "CapabilityCode", "InclinationCode", _
                                 "CalculatedCapabilityScoreCode", "AssignedCapabilityScoreCode", "DateFrom", "DateTo", "Comments", "ActiveFlag"}
      ' PropertyDescriptorCollection.Sort returns a new collection with the listed names first, in
      ' this order, and any other descriptors after them in alphabetical order.
      Return retVal.Sort(names)
    End Function

#End Region


  End Class


End Namespace
