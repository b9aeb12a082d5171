' Wraps one general-ledger product account default record as a serializable business object whose
' typed properties all read and write through the inherited Getter and Setter, keyed by the same
' names that PropertyDescriptors lists. Each account property holds a code object. Its String twin
' reads the same key through the two-argument Getter, and writes by resolving the text against the
' code list of the value currently held, then assigning through the typed property. Audit and
' concurrency values are read-only, and a parallel set of read-only Info properties returns
' account master objects under their own keys.
#Region " Namespaces "

Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization

#End Region

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' The Serializable attribute goes with the SerializationInfo constructor below, and the
  ''' Description text is offered to component-model tools that read DescriptionAttribute.
  ''' </summary>
  <System.Serializable()> _
  <System.ComponentModel.Description("GL Product Account Default")> _
  Public Class GLProductAccountDefault
    Inherits CALNENIX.API.Core.BusinessObject

    Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault

#Region " Constructors "

    ''' <summary>
    ''' The parameterless form leaves all setup to the base class, so the object can be created with
    ''' no container, row or schema.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The container-only form passes Nothing as the row, attaching the object to its collection
    ''' without any row data.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands both the collection and an existing DataRow to the base class; this is the form to use
    ''' when the item corresponds to a row that is already loaded.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that the runtime calls with the stored info. It passes that info
    ''' unchanged to the base class, since this class declares no state of its own to restore.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Container "

    ''' <summary>
    ''' Overrides the base member to name the collection type that holds these objects. It points
    ''' into the Generated namespace, so moving or renaming that collection must be reflected here.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(CALNENIX.API.Generated.GeneralLedgerInfo.GLProductAccountDefaults)
      End Get
    End Property

#End Region

#Region " Fields "

    ''' <summary>
    ''' Organization keys are plain strings handed straight to Setter with no trimming or checks
    ''' here. Bindable(True) is the same attribute that PropertyDescriptors passes as its filter.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable Property OrganizationId As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit values have no setter, so callers cannot change them through this class; they only
    ''' show what the underlying record already holds.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' If Getter returns Nothing, CType to Date yields the default Date instead of failing, so an
    ''' unset value reads as the minimum date; ChangedOn behaves the same way.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' A read-only counter exposed as a Long; an unset value reads as zero, because CType(Nothing,
    ''' Long) gives the default.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#End Region

#Region " ForeignKeys "

    ''' <summary>
    ''' Subsystem is stored as a code object like the accounts below, but unlike each of them it has
    ''' no matching Info property that returns an account master.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable Property Subsystem As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.Subsystem
      Get
        Return CType(Getter("Subsystem"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("Subsystem", Value)
      End Set
    End Property

    ''' <summary>
    ''' SubsystemString has no Implements clause, so it can be reached only through this class type
    ''' and not through IGLProductAccountDefault.
    ''' </summary>
    Public Property SubsystemString As String
      Get
        ' Reads the same Subsystem key through the two-argument Getter with True and casts the
        ' result to String, so text-based callers never handle the ICode object.
        Return CType(Getter("Subsystem", True), String)
      End Get
      Set(ByVal Value As String)
        ' Resolves the text through the List of the current Subsystem value and assigns through
        ' the Subsystem property, so the property must already return a code object, and any
        ' override of Subsystem's setter also runs. Every account String setter below follows this
        ' pattern.
        Me.Subsystem = Me.Subsystem.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property CancellationAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.CancellationAccount
      Get
        Return CType(Getter("CancellationAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("CancellationAccount", Value)
      End Set
    End Property

    ''' <summary>
    ''' Implements the interface's CancellationAccountString, so callers holding only
    ''' IGLProductAccountDefault can read or set this account by text, using the code list of the
    ''' current CancellationAccount value.
    ''' </summary>
    Public Property CancellationAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.CancellationAccountString
      Get
        Return CType(Getter("CancellationAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.CancellationAccount = Me.CancellationAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property DeferredDiscountAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DeferredDiscountAccount
      Get
        Return CType(Getter("DeferredDiscountAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("DeferredDiscountAccount", Value)
      End Set
    End Property

    Public Property DeferredDiscountAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DeferredDiscountAccountString
      Get
        Return CType(Getter("DeferredDiscountAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.DeferredDiscountAccount = Me.DeferredDiscountAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property DeferredShippingAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DeferredShippingAccount
      Get
        Return CType(Getter("DeferredShippingAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("DeferredShippingAccount", Value)
      End Set
    End Property

    ''' <summary>
    ''' Like SubsystemString, this has no Implements clause, so interface callers cannot use the
    ''' deferred shipping account as text even though the typed DeferredShippingAccount is on the
    ''' interface.
    ''' </summary>
    Public Property DeferredShippingAccountString As String
      Get
        Return CType(Getter("DeferredShippingAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.DeferredShippingAccount = Me.DeferredShippingAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property DiscountAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DiscountAccount
      Get
        Return CType(Getter("DiscountAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("DiscountAccount", Value)
      End Set
    End Property

    Public Property DiscountAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DiscountAccountString
      Get
        Return CType(Getter("DiscountAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.DiscountAccount = Me.DiscountAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property FundRaisingAssetAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.FundRaisingAssetAccount
      Get
        Return CType(Getter("FundRaisingAssetAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("FundRaisingAssetAccount", Value)
      End Set
    End Property

    Public Property FundRaisingAssetAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.FundRaisingAssetAccountString
      Get
        Return CType(Getter("FundRaisingAssetAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.FundRaisingAssetAccount = Me.FundRaisingAssetAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property InKindExpenseAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.InKindExpenseAccount
      Get
        Return CType(Getter("InKindExpenseAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("InKindExpenseAccount", Value)
      End Set
    End Property

    Public Property InKindExpenseAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.InKindExpenseAccountString
      Get
        Return CType(Getter("InKindExpenseAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.InKindExpenseAccount = Me.InKindExpenseAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property SpaceCreditAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.SpaceCreditAccount
      Get
        Return CType(Getter("SpaceCreditAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("SpaceCreditAccount", Value)
      End Set
    End Property

    Public Property SpaceCreditAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.SpaceCreditAccountString
      Get
        Return CType(Getter("SpaceCreditAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.SpaceCreditAccount = Me.SpaceCreditAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property AgencyDeferredDiscAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AgencyDeferredDiscAccount
      Get
        Return CType(Getter("AgencyDeferredDiscAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("AgencyDeferredDiscAccount", Value)
      End Set
    End Property

    Public Property AgencyDeferredDiscAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AgencyDeferredDiscAccountString
      Get
        Return CType(Getter("AgencyDeferredDiscAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.AgencyDeferredDiscAccount = Me.AgencyDeferredDiscAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property AgencyDiscAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AgencyDiscAccount
      Get
        Return CType(Getter("AgencyDiscAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("AgencyDiscAccount", Value)
      End Set
    End Property

    Public Property AgencyDiscAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AgencyDiscAccountString
      Get
        Return CType(Getter("AgencyDiscAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.AgencyDiscAccount = Me.AgencyDiscAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property ARAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.ARAccount
      Get
        Return CType(Getter("ARAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("ARAccount", Value)
      End Set
    End Property

    ''' <summary>
    ''' Setting by text ends in Setter("ARAccount", code) through the ARAccount property, the same
    ''' key both getters read, so the text and typed views share one stored key.
    ''' </summary>
    Public Property ARAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.ARAccountString
      Get
        Return CType(Getter("ARAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.ARAccount = Me.ARAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property PPLAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.PPLAccount
      Get
        Return CType(Getter("PPLAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("PPLAccount", Value)
      End Set
    End Property

    Public Property PPLAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.PPLAccountString
      Get
        Return CType(Getter("PPLAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.PPLAccount = Me.PPLAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property WriteoffAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.WriteoffAccount
      Get
        Return CType(Getter("WriteoffAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("WriteoffAccount", Value)
      End Set
    End Property

    Public Property WriteoffAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.WriteoffAccountString
      Get
        Return CType(Getter("WriteoffAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.WriteoffAccount = Me.WriteoffAccount.List(Value).ToCodeObject
      End Set
    End Property

    <Bindable(True)> _
    Public Overridable Property TradeForServicesAccount As CALNENIX.API.Core.ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.TradeForServicesAccount
      Get
        Return CType(Getter("TradeForServicesAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("TradeForServicesAccount", Value)
      End Set
    End Property

    ''' <summary>
    ''' This is the last String twin. A new account added here needs a typed property, a String twin
    ''' and an entry in the PropertyDescriptors name list to behave like its neighbours.
    ''' </summary>
    Public Property TradeForServicesAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.TradeForServicesAccountString
      Get
        Return CType(Getter("TradeForServicesAccount", True), String)
      End Get
      Set(ByVal Value As String)
        Me.TradeForServicesAccount = Me.TradeForServicesAccount.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " ForeignKey Properties "

    ''' <summary>
    ''' The Info properties are read-only and use their own Getter keys instead of the account code
    ''' keys. Assigning ARAccount does not pass through this property; what it returns after such an
    ''' assignment depends on what the base Getter yields for the ArAccountInfo key.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property ArAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.ArAccountInfo
      Get
        Return CType(Getter("ArAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property PplAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.PplAccountInfo
      Get
        Return CType(Getter("PplAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    ''' <summary>
    ''' The key string keeps the property's own spelling, WriteoffAcountInfo. The property and its
    ''' key are matched only by text, so renaming one without the other changes which value is read.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property WriteoffAcountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.WriteoffAcountInfo
      Get
        Return CType(Getter("WriteoffAcountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property CancellationAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.CancellationAccountInfo
      Get
        Return CType(Getter("CancellationAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property DiscountAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DiscountAccountInfo
      Get
        Return CType(Getter("DiscountAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property DeferredDiscountAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DeferredDiscountAccountInfo
      Get
        Return CType(Getter("DeferredDiscountAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property AgencyDiscAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AgencyDiscAccountInfo
      Get
        Return CType(Getter("AgencyDiscAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property AgencydeferredDiscAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.AgencydeferredDiscAccountInfo
      Get
        Return CType(Getter("AgencydeferredDiscAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property DeferredShippingAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.DeferredShippingAccountInfo
      Get
        Return CType(Getter("DeferredShippingAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property TradeForServicesAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.TradeForServicesAccountInfo
      Get
        Return CType(Getter("TradeForServicesAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    <Bindable(True)> _
    Public Overridable ReadOnly Property SpaceCreditAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.SpaceCreditAccountInfo
      Get
        Return CType(Getter("SpaceCreditAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    ''' <summary>
    ''' The Getter key is FndAssetAccountInfo, which is not formed from the FundRaisingAssetAccount
    ''' code key, so a search by the code property's name will not find it.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property FndAssetAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.FndAssetAccountInfo
      Get
        Return CType(Getter("FndAssetAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

    ''' <summary>
    ''' This is the last of the 13 Info properties. None of them appear in the PropertyDescriptors
    ''' name list, so if the type cache returns them, they fall after the listed names.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property InKindExpenseAccountInfo As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster Implements CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault.InKindExpenseAccountInfo
      Get
        Return CType(Getter("InKindExpenseAccountInfo"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns descriptors for the API type mapped from IGLProductAccountDefault, filtered by a
    ''' single Bindable(True) attribute and ordered by a fixed name list. It is Shared, so it needs
    ''' no instance and relies only on the global application's type cache.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim attributes() As Attribute
      Dim properties As PropertyDescriptorCollection
      ' VB array bounds are inclusive, so propertyNames(20) holds 21 names at indexes 0 through
      ' 20: the seven plain fields, then Subsystem and the thirteen account codes. Adding a name
      ' means raising this bound, or the new assignment throws IndexOutOfRangeException.
      Dim propertyNames(20) As String
      ' New Attribute(0) {} creates a one-slot array, which is filled with BindableAttribute(True)
      ' just before the lookup.
      attributes = New Attribute(0) {}
      ' This order becomes the display order after sorting. The String twins and the Info
      ' properties are deliberately absent from the list.
      propertyNames(0) = "OrganizationId"
      propertyNames(1) = "OrganizationUnitId"
      propertyNames(2) = "AddedBy"
      propertyNames(3) = "AddedOn"
      propertyNames(4) = "ChangedBy"
      propertyNames(5) = "ChangedOn"
      propertyNames(6) = "ConcurrencyId"
      propertyNames(7) = "Subsystem"
      propertyNames(8) = "CancellationAccount"
      propertyNames(9) = "DeferredDiscountAccount"
      propertyNames(10) = "DeferredShippingAccount"
      propertyNames(11) = "DiscountAccount"
      propertyNames(12) = "FundRaisingAssetAccount"
      propertyNames(13) = "InKindExpenseAccount"
      propertyNames(14) = "SpaceCreditAccount"
      propertyNames(15) = "AgencyDeferredDiscAccount"
      propertyNames(16) = "AgencyDiscAccount"
      propertyNames(17) = "ARAccount"
      propertyNames(18) = "PPLAccount"
      propertyNames(19) = "WriteoffAccount"
      propertyNames(20) = "TradeForServicesAccount"
      ' The String twins carry no Bindable attribute, unlike every property named in the list, so
      ' they differ from the listed ones under this filter.
      attributes(0) = New BindableAttribute(True)
      ' Descriptors come from the type that GetAPITypeForInterface returns for the interface, not
      ' from GetType(GLProductAccountDefault), so the result follows whatever type that mapping
      ' yields.
      properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault)), attributes)
      ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
      ' descriptors first, in array order, followed by the rest in the default order, usually
      ' alphabetical. For example, OrganizationId comes first, TradeForServicesAccount is
      ' twenty-first, and anything unlisted follows.
      Return properties.Sort(propertyNames)
    End Function

#End Region

  End Class

End Namespace
