' Exposes one row of a company fund-raising forecast as a business object whose values live in the
' base BusinessObject. Each property passes its own name to Getter and converts the returned
' object with CType, and the few writable ones hand the value to Setter under that same name.
' Every constructor only forwards its arguments to the base, whether the object starts empty, from
' a container, from a container plus a DataRow, from a schema, or from serialized form.
' CreditAmount is the exception and is kept in a local field instead of going through Getter and
' Setter. The shared PropertyDescriptors function gives grid controls the bindable properties in a
' fixed column order.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace FundRaisingInfo
  ''' <summary>FundRaisingEventCompanyForecastView object.</summary>
  ''' <remarks>This object is used for view-only purposes.</remarks>
  <Serializable()> <System.ComponentModel.Description("Fund Raising Event Company Forecast View")> Public Class FundRaisingEventCompanyForecastView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView

    ''' <summary>
    ''' Holds the CreditAmount value on this instance only. It is never handed to Setter, so a value
    ''' stored here is not part of the base object's data, and it has no slot in the
    ''' PropertyDescriptors name list. Friend access lets code in the same assembly set it without
    ''' going through the property.
    ''' </summary>
    Friend _CreditAmount As Decimal
    '''<summary>Creates a new instance of <c>FundRaisingEventCompanyForecastView</c>.</summary>
    Public Sub New()
      ' Creates a detached instance with no container and no row, so what the getters return
      ' depends entirely on what the base supplies for an object without data.
      MyBase.New()
    End Sub

    '''<summary>Constructs a new instance of <c>FundRaisingEventCompanyForecastView</c> given its <c>Container</c>.</summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object belongs to the given collection but has no
      ' DataRow behind it; this is the only difference from the constructor below.
      MyBase.New(Container, Nothing)
    End Sub

    '''<summary>Constructs a new instance of <c>FundRaisingEventCompanyForecastView</c> given its <c>Container</c> and the <c>DataRow</c> the object's data is taken from.</summary>
    '''<remarks>This constructor is used internally by the <c>GetObjectList</c> method in <c>FundRaisingEventCompanyForecastViewList</c>.</remarks>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      ' Forwards the row unchanged, and nothing here checks it against the names the properties
      ' below pass to Getter.
      MyBase.New(Container, Row)
    End Sub

    '''<summary>Constructs a new instance of <c>FundRaisingEventCompanyForecastView</c>.</summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      ' Hands only the schema to the base; no container or row is given on this path.
      MyBase.New(Schema)
    End Sub

    '''<summary>Constructs a new instance of <c>FundRaisingEventCompanyForecastView</c> from serialzed form.</summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Deserialization constructor called by the formatter with the stored SerializationInfo;
      ' restoring state is left wholly to the base, and _CreditAmount is not read here.
      MyBase.New(info, context)
    End Sub

    '''<summary>The type of the <c>FundRaisingEventCompanyForecastViewList</c> which contains this object.</summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Always reports FundRaisingEventCompanyForecastViewList as the holding list type,
        ' whatever container was passed to a constructor.
        Return GetType(FundRaisingEventCompanyForecastViewList)
      End Get
    End Property

    ''' <summary>Label Name</summary>
    Public Overridable Property LabelName() As System.String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.LabelName
      Get
        ' Every getter follows this pattern. If Getter yields Nothing, CType gives Nothing for a
        ' String such as this one, but the type's default for the value-type properties below: 0
        ' for the ids and amounts, False for the flags and DateTime.MinValue for the dates.
        Return CType(Getter("LabelName"), System.String)
      End Get
      Set(ByVal Value As System.String)
        ' The name passed to Setter must be the same string the getter uses, or a value written
        ' here would not be the one read back.
        Setter("LabelName", Value)
      End Set
    End Property

    ''' <summary>Fund Raising Event Forecasting Id</summary>
    Public Overridable ReadOnly Property FundRaisingEventForecastingId() As System.Int64 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.FundRaisingEventForecastingId
      Get
        ' Has no setter, so callers can read this id through this class but cannot assign it.
        Return CType(Getter("FundRaisingEventForecastingId"), System.Int64)
      End Get
    End Property

    ''' <summary>Master Customer Id</summary>
    Public Overridable Property MasterCustomerId() As System.String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    ''' <summary>Customer Id</summary>
    Public Overridable Property SubCustomerId() As System.Int32 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.SubCustomerId
      Get
        ' Unlike the Int64 ids around it, this is an Int32, so a stored value outside the Int32
        ' range (about plus or minus 2.1 billion) makes CType throw an OverflowException.
        Return CType(Getter("SubCustomerId"), System.Int32)
      End Get
      Set(ByVal Value As System.Int32)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    ''' <summary>Fund Raising Event Team Id</summary>
    Public Overridable ReadOnly Property FundRaisingEventTeamId() As System.Int64 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.FundRaisingEventTeamId
      Get
        Return CType(Getter("FundRaisingEventTeamId"), System.Int64)
      End Get
    End Property

    ''' <summary>Fund Raising Event Detail Id</summary>
    Public Overridable Property FundRaisingEventDetailId() As System.Int64 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.FundRaisingEventDetailId
      Get
        Return CType(Getter("FundRaisingEventDetailId"), System.Int64)
      End Get
      Set(ByVal Value As System.Int64)
        Setter("FundRaisingEventDetailId", Value)
      End Set
    End Property

    ''' <summary>Fund Raising Event Master Id</summary>
    Public Overridable Property FundRaisingEventMasterId() As System.Int64 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.FundRaisingEventMasterId
      Get
        Return CType(Getter("FundRaisingEventMasterId"), System.Int64)
      End Get
      Set(ByVal Value As System.Int64)
        Setter("FundRaisingEventMasterId", Value)
      End Set
    End Property

    ''' <summary>Actual Registrant Amt Avg</summary>
    Public Overridable ReadOnly Property ActualRegistrantAvgAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualRegistrantAvgAmount
      Get
        ' Money amounts are typed Decimal, so fractions such as 0.10 are kept exactly instead of
        ' being rounded as binary floating point would be.
        Return CType(Getter("ActualRegistrantAvgAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Actual Number of Registrants</summary>
    Public Overridable ReadOnly Property ActualNumberOfRegistrants() As System.Int64 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualNumberOfRegistrants
      Get
        ' The registrant count is Int64 while the average above is Decimal, and nothing in this
        ' class multiplies them together.
        Return CType(Getter("ActualNumberOfRegistrants"), System.Int64)
      End Get
    End Property

    ''' <summary>Actual Corp Order Amt</summary>
    Public Overridable ReadOnly Property ActualCorporateOtherAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualCorporateOtherAmount
      Get
        Return CType(Getter("ActualCorporateOtherAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Actual Matching Gift Amt</summary>
    Public Overridable ReadOnly Property ActualMatchingGiftAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualMatchingGiftAmount
      Get
        Return CType(Getter("ActualMatchingGiftAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Actual Sponsorship Amt</summary>
    Public Overridable ReadOnly Property ActualSponsorshipAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualSponsorshipAmount
      Get
        Return CType(Getter("ActualSponsorshipAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Actual Sneaker Sales Amt</summary>
    Public Overridable ReadOnly Property ActualSneakerSalesAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualSneakerSalesAmount
      Get
        Return CType(Getter("ActualSneakerSalesAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Actual Total Revenue Amt</summary>
    Public Overridable ReadOnly Property ActualTotalRevenueAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualTotalRevenueAmount
      Get
        ' Read as stored, not computed from the other Actual amounts, so nothing in this class
        ' makes it equal their sum.
        Return CType(Getter("ActualTotalRevenueAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Actual Walker Money</summary>
    Public Overridable ReadOnly Property ActualWalkerMoney() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualWalkerMoney
      Get
        Return CType(Getter("ActualWalkerMoney"), System.Decimal)
      End Get
    End Property

    ''' <summary>Actual Wrap Around Amt</summary>
    Public Overridable ReadOnly Property ActualWrapAroundAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ActualWrapAroundAmount
      Get
        Return CType(Getter("ActualWrapAroundAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Registrant Amt Avg</summary>
    Public Overridable ReadOnly Property ForRegistrantAvgAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForRegistrantAvgAmount
      Get
        ' The For-prefixed properties mirror the Actual ones one for one, and each reads its own
        ' separate name.
        Return CType(Getter("ForRegistrantAvgAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Number of Registrants</summary>
    Public Overridable ReadOnly Property ForNumberOfRegistrants() As System.Int64 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForNumberOfRegistrants
      Get
        Return CType(Getter("ForNumberOfRegistrants"), System.Int64)
      End Get
    End Property

    ''' <summary>Forecasted Corp Order Amt</summary>
    Public Overridable ReadOnly Property ForCorporateOtherAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForCorporateOtherAmount
      Get
        Return CType(Getter("ForCorporateOtherAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Matching Gift Amt</summary>
    Public Overridable ReadOnly Property ForMatchingGiftAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForMatchingGiftAmount
      Get
        Return CType(Getter("ForMatchingGiftAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Sponsorship Amt</summary>
    Public Overridable ReadOnly Property ForSponsorshipAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForSponsorshipAmount
      Get
        Return CType(Getter("ForSponsorshipAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Sneaker Sales Amt</summary>
    Public Overridable ReadOnly Property ForSneakerSalesAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForSneakerSalesAmount
      Get
        Return CType(Getter("ForSneakerSalesAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Total Revenue Amt</summary>
    Public Overridable ReadOnly Property ForTotalRevenueAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForTotalRevenueAmount
      Get
        ' Like the actual total, this forecast total is read as stored and is not summed from the
        ' For amounts above.
        Return CType(Getter("ForTotalRevenueAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Walker Money</summary>
    Public Overridable ReadOnly Property ForWalkerMoney() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForWalkerMoney
      Get
        Return CType(Getter("ForWalkerMoney"), System.Decimal)
      End Get
    End Property

    ''' <summary>Forecasted Wrap Around Amt</summary>
    Public Overridable ReadOnly Property ForWrapAroundAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ForWrapAroundAmount
      Get
        Return CType(Getter("ForWrapAroundAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>National Sneaker Revenue</summary>
    Public Overridable ReadOnly Property NationalSneakerRevAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.NationalSneakerRevAmount
      Get
        Return CType(Getter("NationalSneakerRevAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>National Sponsorship Revenue Amt</summary>
    Public Overridable ReadOnly Property NationalSponsorRevAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.NationalSponsorRevAmount
      Get
        Return CType(Getter("NationalSponsorRevAmount"), System.Decimal)
      End Get
    End Property

    ''' <summary>Company Forecast Team Level Rollup</summary>
    Public Overridable Property CompanyForecastTeamRollupFlag() As System.Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.CompanyForecastTeamRollupFlag
      Get
        ' This flag is one of eight writable properties, together with LabelName,
        ' MasterCustomerId, SubCustomerId, the detail and master ids, ManualFlag and CreditAmount;
        ' every other property here can only be read.
        Return CType(Getter("CompanyForecastTeamRollupFlag"), System.Boolean)
      End Get
      Set(ByVal Value As System.Boolean)
        Setter("CompanyForecastTeamRollupFlag", Value)
      End Set
    End Property

    ''' <summary>Event Forecast Type</summary>
    Public Overridable ReadOnly Property EventForecastTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.EventForecastTypeCode
      Get
        ' Returns the code as an ICode object. EventForecastTypeCodeString below reads the same
        ' name with an extra True argument and converts the result to a String instead.
        Return CType(Getter("EventForecastTypeCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property
    ''' <summary>Event Forecast Type</summary>
    Public ReadOnly Property EventForecastTypeCodeString() As System.String
      Get
        ' Neither Overridable nor part of the interface, this property relies on the two-argument
        ' Getter call yielding something CType can turn into a String.
        Return CType(Getter("EventForecastTypeCode", True), System.String)
      End Get
    End Property

    ''' <summary>Comments</summary>
    Public Overridable ReadOnly Property Comments() As System.String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.Comments
      Get
        Return CType(Getter("Comments"), System.String)
      End Get
    End Property

    ''' <summary>Added By</summary>
    Public Overridable ReadOnly Property AddedBy() As System.String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.AddedBy
      Get
        Return CType(Getter("AddedBy"), System.String)
      End Get
    End Property

    ''' <summary>Added On</summary>
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.AddedOn
      Get
        Return CType(Getter("AddedOn"), System.DateTime)
      End Get
    End Property

    ''' <summary>Changed By</summary>
    Public Overridable ReadOnly Property ChangedBy() As System.String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), System.String)
      End Get
    End Property

    ''' <summary>Changed On</summary>
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), System.DateTime)
      End Get
    End Property

    ''' <summary>Concurrency Id</summary>
    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ConcurrencyId
      Get
        ' Read-only here, so this class exposes the concurrency value but never changes it.
        Return CType(Getter("ConcurrencyId"), System.Int64)
      End Get
    End Property

    ''' <summary>Fund Raising Event Company</summary>
    Public Overridable ReadOnly Property FundRaisingEventCompany() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.FundRaisingEventCompany
      Get
        ' Returns a related customer object through the same Getter call, converted to ICustomer.
        ' It has no slot in the PropertyDescriptors names, so if it is returned there, grids place
        ' it after the ordered columns.
        Return CType(Getter("FundRaisingEventCompany"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    ''' <summary>Manual Flag</summary>
    Public Overridable Property ManualFlag() As System.Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.ManualFlag
      Get
        Return CType(Getter("ManualFlag"), System.Boolean)
      End Get
      Set(ByVal Value As System.Boolean)
        ' Written through Setter like the other writable properties, unlike CreditAmount just
        ' below.
        Setter("ManualFlag", Value)
      End Set
    End Property

    ''' <summary>Credit Amount</summary>
    Public Overridable Property CreditAmount() As System.Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.CreditAmount
      Get
        ' Reads only the local field, so it returns 0 until something sets it, whatever row or
        ' serialized data the object was built from.
        Return _CreditAmount
      End Get
      Set(ByVal Value As System.Decimal)
        ' Stores the value on this instance alone; no Setter call is made, so the base object's
        ' data does not see the change.
        _CreditAmount = Value
      End Set
    End Property

    ''' <summary>Company Transaction</summary>
    Public Overridable ReadOnly Property CompanyTransactions() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView.CompanyTransactions
      Get
        ' The transactions list comes back through Getter like the scalar values and is converted
        ' to the list interface; it is not among the ordered descriptor names either.
        Return CType(Getter("CompanyTransactions"), CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
      End Get
    End Property

    '''<summary>Returns the PropertyDescriptorCollection for this object with Bindable attributes.  This collection
    ''' can be used for generating dynamic columns, for example in a PropertyGrid, WinForms DataGridView
    ''' or WebForms GridView control.</summary>
    ''' <remarks>Usage:
    ''' <code>
    ''' ... Dim pdc As System.ComponentModel.PropertyDescriptorCollection = _
    ''' ...   FundRaisingEventCompanyForecastView.PropertyDescriptors
    ''' </code>
    ''' The returned properties are sorted in a fixed order.
    ''' </remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Holds the bindable descriptors fetched below before they are reordered.
      Dim Props As System.ComponentModel.PropertyDescriptorCollection
      ' Names(35) declares indices 0 through 35, so the array holds 36 names, one for each slot
      ' filled below. Adding a column needs both a larger upper bound and a new slot.
      Dim Names(35) As String
      ' A one-element array whose only entry is the Bindable filter set below.
      Dim Attrs(0) As System.Attribute
      ' The order of these assignments is the column order a grid will show, with index 0 first.
      Names(0) = "LabelName"
      Names(1) = "FundRaisingEventForecastingId"
      Names(2) = "MasterCustomerId"
      Names(3) = "SubCustomerId"
      Names(4) = "FundRaisingEventTeamId"
      Names(5) = "FundRaisingEventDetailId"
      Names(6) = "FundRaisingEventMasterId"
      Names(7) = "ActualRegistrantAvgAmount"
      Names(8) = "ActualNumberOfRegistrants"
      Names(9) = "ActualCorporateOtherAmount"
      Names(10) = "ActualMatchingGiftAmount"
      Names(11) = "ActualSponsorshipAmount"
      Names(12) = "ActualSneakerSalesAmount"
      Names(13) = "ActualTotalRevenueAmount"
      Names(14) = "ActualWalkerMoney"
      Names(15) = "ActualWrapAroundAmount"
      Names(16) = "ForRegistrantAvgAmount"
      Names(17) = "ForNumberOfRegistrants"
      Names(18) = "ForCorporateOtherAmount"
      Names(19) = "ForMatchingGiftAmount"
      Names(20) = "ForSponsorshipAmount"
      Names(21) = "ForSneakerSalesAmount"
      Names(22) = "ForTotalRevenueAmount"
      Names(23) = "ForWalkerMoney"
      Names(24) = "ForWrapAroundAmount"
      Names(25) = "NationalSneakerRevAmount"
      Names(26) = "NationalSponsorRevAmount"
      Names(27) = "CompanyForecastTeamRollupFlag"
      ' The ICode property is listed by name here, but EventForecastTypeCodeString has no slot.
      Names(28) = "EventForecastTypeCode"
      Names(29) = "Comments"
      Names(30) = "AddedBy"
      Names(31) = "AddedOn"
      Names(32) = "ChangedBy"
      Names(33) = "ChangedOn"
      Names(34) = "ConcurrencyId"
      ' CreditAmount, CompanyTransactions, FundRaisingEventCompany and EventForecastTypeCodeString
      ' have no slot, so if they are returned at all they come after these 36.
      Names(35) = "ManualFlag"
      ' Only properties that match BindableAttribute(True) are requested, so a name in Names whose
      ' property is not counted as bindable does not appear in the result.
      Attrs(0) = New BindableAttribute(True)
      ' The type is looked up from the interface instead of being taken as
      ' GetType(FundRaisingEventCompanyForecastView), so the descriptors describe whatever type
      ' App maps to IFundRaisingEventCompanyForecastView.
      Props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastView)), Attrs)
      ' PropertyDescriptorCollection.Sort with a names array returns a new collection holding the
      ' named properties first, in the order of Names, followed by the rest in alphabetical order.
      ' For example, LabelName comes first and ManualFlag comes last of the 36, and CreditAmount,
      ' if present, comes after ManualFlag.
      Return Props.Sort(Names)
    End Function

  End Class
End Namespace
