' Represents one shipping general-ledger account record as a business object, and keeps no data in
' fields of its own. Every property reads and writes through the base class's Getter and Setter,
' keyed by field name. Each code-typed field is exposed twice: as an ICode, and as a String that
' shares the same key. The string setter resolves text through the current code's List and stores
' the result back through the typed property. The audit and account-info values are read-only
' here. PropertyDescriptors gives data binding a fixed property order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' The Serializable attribute pairs with the SerializationInfo constructor below, which passes
  ''' all restoration to the base class.
  ''' </summary>
  <Global.System.Serializable()>
  <System.ComponentModel.Description("GL Shipping Account")>
  Public Class GLShippingAccount
    Inherits BusinessObject
    Implements IGLShippingAccount


#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so an instance made this way belongs to the container but
    ''' receives no caller-supplied DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Supplying the row ties this object's Getter and Setter keys to that DataRow's data, as
    ''' handled by the base class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Container Type"
    ''' <summary>
    ''' Tells the base class that instances belong to a GLShippingAccounts collection rather than a
    ''' generic one.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(GLShippingAccounts)
      End Get
    End Property
#End Region

#Region "Property OrganizationId, As string"
    Public Overridable Property OrganizationId As String Implements IGLShippingAccount.OrganizationId
      Get
        ' CStr turns a Nothing result into Nothing, not an empty string.
        Return CStr(Me.Getter("OrganizationId"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("OrganizationId", Value)
      End Set
    End Property
#End Region

#Region "Property OrganizationUnitId, As string"
    Public Overridable Property OrganizationUnitId As String Implements IGLShippingAccount.OrganizationUnitId
      Get
        Return CStr(Me.Getter("OrganizationUnitId"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("OrganizationUnitId", Value)
      End Set
    End Property
#End Region

#Region "Property ShipViaCode, As CALNENIX.API.Core.ICode"
    Public Overridable Property ShipViaCode As ICode Implements IGLShippingAccount.ShipViaCode
      Get
        ' DirectCast succeeds only if the stored object implements ICode; any other stored type
        ' throws InvalidCastException.
        Return DirectCast(Me.Getter("ShipViaCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Me.Setter("ShipViaCode", Value)
      End Set
    End Property
#End Region

#Region "Property ShipViaCodeString, As String"
    Public Property ShipViaCodeString As String Implements IGLShippingAccount.ShipViaCodeString
      Get
        ' Uses the same "ShipViaCode" key as the typed property, with True as a second Getter
        ' argument, so both views read one stored field.
        Return CStr(Me.Getter("ShipViaCode", True))
      End Get
      Set(ByVal Value As String)
        ' Reads the current ShipViaCode first and looks the text up in its List, so a ShipViaCode
        ' object must already exist. The converted code object is then assigned through the typed
        ' property, which calls Setter.
        Me.ShipViaCode = Me.ShipViaCode.List(Value).ToCodeObject
      End Set
    End Property
#End Region

#Region "Property EffectiveBeginDate, As System.DateTime"
    Public Overridable Property EffectiveBeginDate As Date Implements IGLShippingAccount.EffectiveBeginDate
      Get
        ' CDate throws if the stored value cannot convert to Date, so callers reading unset or
        ' null fields should expect that.
        Return CDate(Me.Getter("EffectiveBeginDate"))
      End Get
      Set(ByVal Value As Date)
        Me.Setter("EffectiveBeginDate", Value)
      End Set
    End Property
#End Region

#Region "Property EffectiveEndDate, As System.DateTime"
    Public Overridable Property EffectiveEndDate As Date Implements IGLShippingAccount.EffectiveEndDate
      Get
        Return CDate(Me.Getter("EffectiveEndDate"))
      End Get
      Set(ByVal Value As Date)
        Me.Setter("EffectiveEndDate", Value)
      End Set
    End Property
#End Region

#Region "Property AddedBy, As String"
    '''<remarks>Auto-Generated Property</remarks>
    Public Overridable ReadOnly Property AddedBy As String Implements IAddedBy.AddedBy
      Get
        ' Has no setter, so this value changes only through the base class's stored data, never
        ' through this type's public surface.
        Return CStr(Getter("AddedBy"))
      End Get
    End Property
#End Region

#Region "Property AddedOn, As Date"
    '''<remarks>Auto-Generated Property</remarks>
    Public Overridable ReadOnly Property AddedOn As Date Implements IAddedBy.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property
#End Region

#Region "Property ChangedBy, As String"
    '''<remarks>Auto-Generated Property</remarks>
    Public Overridable ReadOnly Property ChangedBy As String Implements IChangedBy.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property
#End Region

#Region "Property ChangedOn, As Date"
    '''<remarks>Auto-Generated Property</remarks>
    Public Overridable ReadOnly Property ChangedOn As Date Implements IChangedBy.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property
#End Region

#Region "Property ConcurrencyId, As Int64"
    '''<remarks>Auto-Generated Property</remarks>
    Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IChangedBy.ConcurrencyId
      Get
        ' CLng widens or converts the stored value to Int64 and throws if it is not numeric or is
        ' out of the Int64 range.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property
#End Region

#Region "Property CompanyNumber, As CALNENIX.API.Core.ICode"
    Public Overridable Property CompanyNumber As ICode Implements IGLShippingAccount.CompanyNumber
      Get
        Return DirectCast(Me.Getter("CompanyNumber"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Me.Setter("CompanyNumber", Value)
      End Set
    End Property
#End Region

#Region "Property CompanyNumberString, As String"
    Public Property CompanyNumberString As String Implements IGLShippingAccount.CompanyNumberString
      Get
        Return CStr(Me.Getter("CompanyNumber", True))
      End Get
      Set(ByVal Value As String)
        ' Same lookup pattern as ShipViaCodeString: needs an existing CompanyNumber object to
        ' reach its List before the new value can be resolved.
        Me.CompanyNumber = Me.CompanyNumber.List(Value).ToCodeObject
      End Set
    End Property
#End Region

#Region "Property DeferredShippingAccount, As CALNENIX.API.Core.ICode"
    Public Overridable Property DeferredShippingAccount As ICode Implements IGLShippingAccount.DeferredShippingAccount
      Get
        Return DirectCast(Me.Getter("DeferredShippingAccount"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Me.Setter("DeferredShippingAccount", Value)
      End Set
    End Property
#End Region

#Region "Property DeferredShippingAccountString, As String"
    Public Property DeferredShippingAccountString As String Implements IGLShippingAccount.DeferredShippingAccountString
      Get
        Return CStr(Me.Getter("DeferredShippingAccount", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the text against the current DeferredShippingAccount's List, so that property
        ' must be non-null before this setter is used.
        Me.DeferredShippingAccount = Me.DeferredShippingAccount.List(Value).ToCodeObject
      End Set
    End Property
#End Region

#Region "Property ShippingRevenueAccount, As CALNENIX.API.Core.ICode"
    Public Overridable Property ShippingRevenueAccount As ICode Implements IGLShippingAccount.ShippingRevenueAccount
      Get
        Return DirectCast(Me.Getter("ShippingRevenueAccount"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Me.Setter("ShippingRevenueAccount", Value)
      End Set
    End Property
#End Region

#Region "Property ShippingRevenueAccountString, As String"
    Public Property ShippingRevenueAccountString As String Implements IGLShippingAccount.ShippingRevenueAccountString
      Get
        Return CStr(Me.Getter("ShippingRevenueAccount", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the text through the existing ShippingRevenueAccount's List, then stores the
        ' result via the typed setter.
        Me.ShippingRevenueAccount = Me.ShippingRevenueAccount.List(Value).ToCodeObject
      End Set
    End Property
#End Region

#Region "Property DeferredShippingAccountinfo, As GLAccountMaster"
    Public Overridable ReadOnly Property DeferredShippingAccountinfo As IGLAccountMaster Implements IGLShippingAccount.DeferredShippingAccountinfo
      Get
        ' Read under its own "DeferredShippingAccountinfo" key; nothing here derives it from the
        ' DeferredShippingAccount code or refreshes it when that code is set.
        Return DirectCast(Me.Getter("DeferredShippingAccountinfo"), IGLAccountMaster)
      End Get
    End Property
#End Region

#Region "Property ShippingRevenueAccountinfo, As GLAccountMaster"
    Public Overridable ReadOnly Property ShippingRevenueAccountinfo As IGLAccountMaster Implements IGLShippingAccount.ShippingRevenueAccountinfo
      Get
        ' Read-only and keyed separately from ShippingRevenueAccount, so setting the account code
        ' does not write this value here.
        Return DirectCast(Me.Getter("ShippingRevenueAccountinfo"), IGLAccountMaster)
      End Get
    End Property
#End Region

#Region "Property Subsystem, As CALNENIX.API.Core.ICode"
    Public Overridable Property Subsystem As ICode Implements IGLShippingAccount.Subsystem
      Get
        Return DirectCast(Me.Getter("Subsystem"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Me.Setter("Subsystem", Value)
      End Set
    End Property
#End Region

#Region "Property SubsystemString, As String"
    Public Property SubsystemString As String Implements IGLShippingAccount.SubsystemString
      Get
        Return CStr(Me.Getter("Subsystem", True))
      End Get
      Set(ByVal Value As String)
        ' Needs a current Subsystem object, because the string is looked up in that object's List.
        Me.Subsystem = Me.Subsystem.List(Value).ToCodeObject
      End Set
    End Property
#End Region

#Region "Property PackingSlipGroupByCode, As CALNENIX.API.Core.ICode"
    Public Overridable Property PackingSlipGroupByCode As ICode Implements IGLShippingAccount.PackingSlipGroupByCode
      Get
        Return DirectCast(Me.Getter("PackingSlipGroupByCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Me.Setter("PackingSlipGroupByCode", Value)
      End Set
    End Property
#End Region

#Region "Property PackingSlipGroupByCodeString, As String"
    Public Property PackingSlipGroupByCodeString As String Implements IGLShippingAccount.PackingSlipGroupByCodeString
      Get
        Return CStr(Me.Getter("PackingSlipGroupByCode", True))
      End Get
      Set(ByVal Value As String)
        ' Looks the text up in the existing PackingSlipGroupByCode's List, so that code must be
        ' set first.
        Me.PackingSlipGroupByCode = Me.PackingSlipGroupByCode.List(Value).ToCodeObject
      End Set
    End Property
#End Region

#Region "Class Property Declarations"
    ''' <summary>
    ''' Shared, so binding code can get the ordered descriptor set without an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
      Dim default_attributes As Attribute()
      Dim desc As Global.System.ComponentModel.PropertyDescriptorCollection
      ' New String(14) allocates indices 0 through 14, which is 15 slots for the 15 names below.
      ' Adding a name means raising this bound, or the assignment throws IndexOutOfRangeException.
      Dim default_desc As String() = New String(14) {}
      ' New Attribute(0) gives a single slot, which holds the Bindable filter.
      default_attributes = New Attribute(0) {}

      default_desc(0) = "OrganizationId"
      default_desc(1) = "OrganizationUnitId"
      default_desc(2) = "ShipViaCode"
      default_desc(3) = "EffectiveBeginDate"
      default_desc(4) = "EffectiveEndDate"
      default_desc(5) = "AddedBy"
      default_desc(6) = "AddedOn"
      default_desc(7) = "ChangedBy"
      default_desc(8) = "ChangedOn"
      default_desc(9) = "ConcurrencyId"
      default_desc(10) = "CompanyNumber"
      default_desc(11) = "DeferredShippingAccount"
      default_desc(12) = "ShippingRevenueAccount"
      default_desc(13) = "Subsystem"
      default_desc(14) = "PackingSlipGroupByCode"

      ' Only properties marked Bindable(True) pass the filter in the GetProperties call.
      default_attributes(0) = New Global.System.ComponentModel.BindableAttribute(True)

      ' Descriptors are taken from the API type registered for IGLShippingAccount, not from
      ' GetType(GLShippingAccount) directly.
      desc = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IGLShippingAccount)), default_attributes)
      ' PropertyDescriptorCollection.Sort puts the named properties first in array order, then
      ' sorts any remaining bindable ones alphabetically. For example, ShipViaCodeString and
      ' DeferredShippingAccountinfo fall after PackingSlipGroupByCode if they pass the filter.
      Return desc.Sort(default_desc)
    End Function
#End Region

  End Class

End Namespace
