' Represents one subscription product record as a business object whose column values are read and
' written by name through the inherited Getter and Setter, so the class holds no storage of its
' own for them. Each code-valued column can have a String companion property; its setter turns
' text into a code through the list of the code currently held, then assigns that result through
' the ICode setter. A second group of values lives in Friend fields that other code in the same
' assembly fills, and the public properties only read them back or write the field directly. Every
' method in the custom section throws NotImplementedException here, so working behaviour has to
' come from an overriding type. PropertyDescriptors gives UI data binding the bindable properties
' in a fixed column order.
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Core
Imports System
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Runtime.Serialization


Namespace SubscriptionInfo
''' <summary>
''' Serializable lets instances pass through .NET serialization, and the Description text is what
''' component designers show for the type.
''' </summary>
<Serializable(), DescriptionAttribute("Subscription Product")> _
Public Class SubscriptionProduct
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProduct

#Region "  Member Variables  "
  ''' <summary>
  ''' Backs Subsystem and starts as an empty string rather than Nothing. Nothing in this class
  ''' assigns it, so it stays empty unless code in the same assembly sets it through Friend access.
  ''' </summary>
  Friend _Subsystem As String = String.Empty
  ''' <summary>
  ''' Returned unchanged by AuditReportHistory. Unlike AuditRegionMasters, it is not read through
  ''' Getter, so it stays Nothing until code in the assembly assigns it.
  ''' </summary>
  Friend _AuditReportHistory As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistories
  ''' <summary>
  ''' Backs IssueIntervalList, which is read-only outside the assembly because this field is Friend
  ''' and the property has no setter.
  ''' </summary>
  Friend _IssueIntervalList As CALNENIX.API.Core.ICodeList
  ''' <summary>
  ''' Backs IssueInterval. The public setter writes here directly, without going through Setter and
  ''' without checking the value against IssueIntervalList.
  ''' </summary>
  Friend _IssueInterval As String = String.Empty
  ''' <summary>
  ''' Starts at 0 and has no public setter, so only code inside the assembly can change it.
  ''' </summary>
  Friend _NextSystemIssueId As Integer
  ''' <summary>
  ''' Holds Date's default value, midnight on 1/1/0001, until something assigns it through
  ''' NextIssueDate or Friend access.
  ''' </summary>
  Friend _NextIssueDate As Date
  ''' <summary>
  ''' IsIssueBased and IsVolumeBased are separate fields, both False at first. Nothing here stops
  ''' both from being True at the same time.
  ''' </summary>
  Friend _IsIssueBased As Boolean
  Friend _IsVolumeBased As Boolean
  ''' <summary>
  ''' Publicly settable through IssueStartAndEndDateList, and kept apart from the Issues collection
  ''' that comes from Getter, although both use the same interface type.
  ''' </summary>
  Friend _IssueStartAndEndDateList As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues
  ''' <summary>
  ''' Exposed read-only by LastFulFilledIssueDate, so only assembly code can set it.
  ''' </summary>
  Friend _LastFulFilledIssueDate As Date
#End Region

#Region "  Code Tables  "

#End Region

#Region "  Constructors  "

  ''' <summary>
  ''' Leaves all setup to the base parameterless constructor, which runs implicitly. No container,
  ''' row or schema is attached.
  ''' </summary>
  Public Sub New()

  End Sub
  ''' <summary>
  ''' Attaches the new object to its owning collection without supplying a data row.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  ''' <summary>
  ''' Passes the owning collection and an existing DataRow to the base constructor. What is done
  ''' with the row is up to the base class.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub
  ''' <summary>
  ''' Builds the object from a schema alone, with no container.
  ''' </summary>
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    Mybase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor: hands the serialized data straight to the base, so no field of
  ''' this class is restored here.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region "  Component Property Get/Set  "

  ''' <summary>
  ''' Tells the base class which collection type holds objects of this class. It must stay in step
  ''' with SubscriptionProducts.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(SubscriptionProducts)
    End Get
  End Property

#End Region

#Region "  Component Property Get  "

  '''<summary>Get Product Id</summary>
  <Description("Get Product Id")> _
  Public Overridable Property ProductId() As Long Implements ISubscriptionProduct.ProductId
    Get
      ' Getter returns Object, and CType converts it. If Getter yields Nothing, the VB conversion
      ' gives 0 rather than throwing.
      ProductId = CType(Getter("ProductId"), Long)
    End Get
    Set(ByVal Value As Long)
      ' The key string must match the one used by Getter and the entry in PropertyDescriptors, or
      ' reads, writes and binding would refer to different values.
      Setter("ProductId", Value)
    End Set
  End Property

  '''<summary>Get Fulfillment Code Option</summary>
  <Description("Get Fulfillment Code Option")> _
  Public Overridable Property [FulfillmentTypeCode]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.FulfillmentTypeCode
    Get
      ' CType keeps Nothing as Nothing here, so callers must handle a missing code.
      FulfillmentTypeCode = CType(Getter("FulfillmentTypeCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("FulfillmentTypeCode", Value)
    End Set
  End Property

  '''<summary>
  '''Gets or sets the assocociated FulfillmentTypeCode property as the string value from
  '''ISubscriptionProduct.FulfillmentTypeCode.
  '''</summary>
  '''<value>The value of the ISubscriptionProduct.FulfillmentTypeCode as String.</value>

  Public Property [FulfillmentTypeCodeString]() As String Implements ISubscriptionProduct.FulfillmentTypeCodeString
    Get
      ' The True argument asks Getter for the text form this property returns, rather than the
      ' ICode object that the one-argument call yields.
      FulfillmentTypeCodeString = CType(Getter("FulfillmentTypeCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolution runs in steps: read the current FulfillmentTypeCode, take its List, look up
      ' Value, convert with ToCodeObject, then assign through the ICode setter, which stores it
      ' with Setter. If the current code is Nothing, the member access raises
      ' NullReferenceException, so a code must be present before text is assigned.
      FulfillmentTypeCode = FulfillmentTypeCode.List(Value).ToCodeObject()
    End Set
  End Property

  '''<summary>Get Renew Window Code Option</summary>
  <Description("Get Renew Window Code Option")> _
  Public Overridable Property [RenewWindowCode]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.RenewWindowCode
    Get
      ' Read the same way as the other code columns: a cast of Getter's result, with Nothing kept
      ' as Nothing.
      RenewWindowCode = CType(Getter("RenewWindowCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("RenewWindowCode", Value)
    End Set
  End Property

  '''<summary>
  '''Gets or sets the assocociated RenewWindowCode property as the string value from
  '''ISubscriptionProduct.RenewWindowCode.
  '''</summary>
  '''<value>The value of the ISubscriptionProduct.RenewWindowCode as String.</value>

  Public Property [RenewWindowCodeString]() As String
    Get
      ' This property has no Implements clause, so it can be reached only through a reference
      ' typed as SubscriptionProduct, not through ISubscriptionProduct.
      RenewWindowCodeString = CType(Getter("RenewWindowCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Same lookup as FulfillmentTypeCodeString: it depends on RenewWindowCode already holding a
      ' code whose List can resolve the text.
      RenewWindowCode = RenewWindowCode.List(Value).ToCodeObject()
    End Set
  End Property

  '''<summary>Get Renew Window Number</summary>
  <Description("Get Renew Window Number")> _
  Public Overridable Property [RenewWindowNumber]() As Integer Implements ISubscriptionProduct.RenewWindowNumber
    Get
      ' A missing value reads as 0 through the Integer conversion.
      RenewWindowNumber = CType(Getter("RenewWindowNumber"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("RenewWindowNumber", Value)
    End Set
  End Property

  '''<summary>Get Cutoff Window Code Option</summary>
  <Description("Get Cutoff Window Code Option")> _
  Public Overridable Property [CutoffWindowCode]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.CutoffWindowCode
    Get
      ' Cast of Getter's result to ICode, with Nothing kept as Nothing.
      CutoffWindowCode = CType(Getter("CutoffWindowCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("CutoffWindowCode", Value)
    End Set
  End Property

  '''<summary>
  '''Gets or sets the assocociated CutoffWindowCode property as the string value from
  '''ISubscriptionProduct.CutoffWindowCode.
  '''</summary>
  '''<value>The value of the ISubscriptionProduct.CutoffWindowCode as String.</value>

  Public Property [CutoffWindowCodeString]() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProduct.CutoffWindowCodeString
    Get
      ' True selects the text form of the cutoff window code.
      CutoffWindowCodeString = CType(Getter("CutoffWindowCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves the text through the list of the code currently held in CutoffWindowCode, then
      ' stores the result through the ICode setter.
      CutoffWindowCode = CutoffWindowCode.List(Value).ToCodeObject()
    End Set
  End Property

  '''<summary>Get Cutoff Window Number</summary>
  <Description("Get Cutoff Window Number")> _
  Public Overridable Property [CutoffWindowNumber]() As Integer Implements ISubscriptionProduct.CutoffWindowNumber
    Get
      ' A missing value converts to 0.
      CutoffWindowNumber = CType(Getter("CutoffWindowNumber"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("CutoffWindowNumber", Value)
    End Set
  End Property

  '''<summary>Get Special Shipping Flag</summary>
  <Description("Indicator whether this subscription product has special shipping instructions or not")> _
  Public Overridable Property [SpecialShippingFlag]() As Boolean Implements ISubscriptionProduct.SpecialShippingFlag
    Get
      ' A missing value converts to False, so an unset flag reads as not set.
      SpecialShippingFlag = CType(Getter("SpecialShippingFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("SpecialShippingFlag", Value)
    End Set
  End Property

  '''<summary>Get Start Issue Code Option</summary>
  <Description("Get Start Issue Code Option")> _
  Public Overridable Property [StartIssueCode]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.StartIssueCode
    Get
      ' Cast of Getter's result to ICode, with Nothing kept as Nothing.
      StartIssueCode = CType(Getter("StartIssueCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("StartIssueCode", Value)
    End Set
  End Property

  '''<summary>
  '''Gets or sets the assocociated StartIssueCode property as the string value from
  '''ISubscriptionProduct.StartIssueCode.
  '''</summary>
  '''<value>The value of the ISubscriptionProduct.StartIssueCode as String.</value>

  Public Property [StartIssueCodeString]() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProduct.StartIssueCodeString
    Get
      ' True selects the text form of the start issue code.
      StartIssueCodeString = CType(Getter("StartIssueCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Needs StartIssueCode to be non-Nothing before the assignment, because the lookup starts
      ' from it.
      StartIssueCode = StartIssueCode.List(Value).ToCodeObject()
    End Set
  End Property

  '''<summary>Get Default Grace Units</summary>
  <Description("Get Default Grace Units")> _
  Public Overridable Property [DefaultGraceUnits]() As Integer Implements ISubscriptionProduct.DefaultGraceUnits
    Get
      ' A missing value reads as 0.
      DefaultGraceUnits = CType(Getter("DefaultGraceUnits"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("DefaultGraceUnits", Value)
    End Set
  End Property

  '''<summary>Indicates if subscription start date can be changed after egypr</summary>
  <Description("Indicates if subscription start date can be changed after egypr")> _
  Public Overridable Property [StartDateChngFlag]() As Boolean Implements ISubscriptionProduct.StartDateChngFlag
    Get
      ' A missing value reads as False.
      StartDateChngFlag = CType(Getter("StartDateChngFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("StartDateChngFlag", Value)
    End Set
  End Property

  '''<summary>Indicates if subscription end date can be changed after egypr</summary>
  <Description("Indicates if subscription end date can be changed after egypr")> _
  Public Overridable Property [EndDateChngFlag]() As Boolean Implements ISubscriptionProduct.EndDateChngFlag
    Get
      ' A missing value reads as False.
      EndDateChngFlag = CType(Getter("EndDateChngFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("EndDateChngFlag", Value)
    End Set
  End Property

  '''<summary>Indicates if Industry data is required in subscription</summary>
  <Description("Indicates if Industry data is required in subscription")> _
  Public Overridable Property [IndustryFlag]() As Boolean Implements ISubscriptionProduct.IndustryFlag
    Get
      ' These requirement flags are plain stored Booleans, and nothing here enforces them against
      ' any subscription.
      IndustryFlag = CType(Getter("IndustryFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("IndustryFlag", Value)
    End Set
  End Property

  '''<summary>Indicates if JobTitle is required in subscription</summary>
  <Description("Indicates if JobTitle is required in subscription")> _
  Public Overridable Property [JobTitleFlag]() As Boolean Implements ISubscriptionProduct.JobTitleFlag
    Get
      JobTitleFlag = CType(Getter("JobTitleFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("JobTitleFlag", Value)
    End Set
  End Property

  '''<summary>Indicates if Job Function is required in subscription</summary>
  <Description("Indicates if Job Function is required in subscription")> _
  Public Overridable Property [JobFunctionFlag]() As Boolean Implements ISubscriptionProduct.JobFunctionFlag
    Get
      JobFunctionFlag = CType(Getter("JobFunctionFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("JobFunctionFlag", Value)
    End Set
  End Property

  '''<summary>Indicates if Company Size is required in subscription</summary>
  <Description("Indicates if Company Size is required in subscription")> _
  Public Overridable Property [CompanySizeFlag]() As Boolean Implements ISubscriptionProduct.CompanySizeFlag
    Get
      CompanySizeFlag = CType(Getter("CompanySizeFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("CompanySizeFlag", Value)
    End Set
  End Property

  '''<summary>Indicates if SIC code is required in subscription</summary>
  <Description("Indicates if SIC code is required in subscription")> _
  Public Overridable Property [SicCodeFlag]() As Boolean Implements ISubscriptionProduct.SicCodeFlag
    Get
      SicCodeFlag = CType(Getter("SicCodeFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("SicCodeFlag", Value)
    End Set
  End Property

  '''<summary>The user who created this record</summary>
  <Description("The user who created this record")> _
  Public Overridable ReadOnly Property AddedBy() As String Implements ISubscriptionProduct.AddedBy
    Get
      ' Read-only with no setter here, so the value can only come from what the base already
      ' holds.
      AddedBy = CType(Getter("AddedBy"), String)
    End Get
  End Property

  '''<summary>The date this record was created</summary>
  <Description("The date this record was created")> _
  Public Overridable ReadOnly Property AddedOn() As Date Implements ISubscriptionProduct.AddedOn
    Get
      ' Date conversion: a missing value becomes midnight on 1/1/0001.
      AddedOn = CType(Getter("AddedOn"), Date)
    End Get
  End Property

  '''<summary>The user who last changed this record</summary>
  <Description("The user who last changed this record")> _
  Public Overridable ReadOnly Property ChangedBy() As String Implements ISubscriptionProduct.ChangedBy
    Get
      ChangedBy = CType(Getter("ChangedBy"), String)
    End Get
  End Property

  '''<summary>The date this record was last changed</summary>
  <Description("The date this record was last changed")> _
  Public Overridable ReadOnly Property ChangedOn() As Date Implements ISubscriptionProduct.ChangedOn
    Get
      ' Read-only, like the other audit columns.
      ChangedOn = CType(Getter("ChangedOn"), Date)
    End Get
  End Property

  '''<summary>Change control property used to ensure record is not changed by more than one user concurrently.</summary>
  <Description("Change control property used to ensure record is not changed by more than one user concurrently.")> _
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ISubscriptionProduct.ConcurrencyId
    Get
      ' No setter, so the concurrency value is never changed through this class.
      ConcurrencyId = CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property

  ''' <summary>
  ''' A Getter-backed collection, distinct from the field-backed IssueStartAndEndDateList. Nothing
  ''' here keeps the two in step.
  ''' </summary>
  Public Overridable ReadOnly Property [Issues]() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues Implements ISubscriptionProduct.Issues
    Get
      Issues = CType(Getter("Issues"), CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
    End Get
  End Property

  Public Overridable ReadOnly Property [QualMasters]() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters Implements ISubscriptionProduct.QualMasters
    Get
      ' Read-only reference; callers change the collection's contents, not the reference.
      QualMasters = CType(Getter("QualMasters"), CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
    End Get
  End Property

  '''<summary>Get Update Transcript Service Date Flag</summary>
  <Description("Get Update Transcript Service Date Flag")> _
  Public Overridable Property [UpdateTranscriptServiceDateFlag]() As Boolean Implements ISubscriptionProduct.UpdateTranscriptServiceDateFlag
    Get
      ' A missing value reads as False.
      UpdateTranscriptServiceDateFlag = CType(Getter("UpdateTranscriptServiceDateFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("UpdateTranscriptServiceDateFlag", Value)
    End Set
  End Property

  '''<summary>Audit Agency Code Option</summary>
  <Description("Audit Agency Code Option")> _
  Public Overridable Property [AuditAgencyCode]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.AuditAgencyCode
    Get
      ' Cast of Getter's result to ICode, with Nothing kept as Nothing.
      AuditAgencyCode = CType(Getter("AuditAgencyCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("AuditAgencyCode", Value)
    End Set
  End Property

  '''<summary>
  '''Gets or sets the assocociated AuditAgencyCode property as the string value from
  '''ISubscriptionProduct.AuditAgencyCode.
  '''</summary>
  '''<value>The value of the ISubscriptionProduct.AuditAgencyCode as String.</value>

  Public Property [AuditAgencyCodeString]() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProduct.AuditAgencyCodeString
    Get
      ' True selects the text form of the audit agency code.
      AuditAgencyCodeString = CType(Getter("AuditAgencyCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves the text through the list of the code currently held in AuditAgencyCode, so that
      ' code must be set first.
      AuditAgencyCode = AuditAgencyCode.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable ReadOnly Property [Subsystem]() As String Implements ISubscriptionProduct.Subsystem
    Get
      ' Reads the Friend field, not Getter, so this value does not take part in the record's
      ' column storage.
      Subsystem = _Subsystem
    End Get
  End Property

  Public Overridable ReadOnly Property [Product]() As CALNENIX.API.ProductInfo.IProduct Implements ISubscriptionProduct.Product
    Get
      ' Read-only link to the related product object, cast from Getter's result.
      Product = CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
    End Get
  End Property

  Public Overridable ReadOnly Property [AuditReportHistory]() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistories Implements ISubscriptionProduct.AuditReportHistory
    Get
      ' Returns the field reference as is; it is Nothing unless assembly code assigned it.
      AuditReportHistory = _AuditReportHistory
    End Get
  End Property

  Public Overridable ReadOnly Property [AuditRegionMasters]() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMasters Implements ISubscriptionProduct.AuditRegionMasters
    Get
      ' Read through Getter, unlike AuditReportHistory, which is field-backed.
      AuditRegionMasters = CType(Getter("AuditRegionMasters"), CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMasters)
    End Get
  End Property

  Public Overridable ReadOnly Property [IssueIntervalList]() As CALNENIX.API.Core.ICodeList Implements ISubscriptionProduct.IssueIntervalList
    Get
      ' Returns the Friend field; there is no way to set it from outside the assembly.
      IssueIntervalList = _IssueIntervalList
    End Get
  End Property

  Public Overridable Property [IssueInterval]() As String Implements ISubscriptionProduct.IssueInterval
    Get
      IssueInterval = _IssueInterval
    End Get
    Set(ByVal Value As String)
      ' Writes only the field, so a new value is not checked against IssueIntervalList and is not
      ' recorded through Setter.
      _IssueInterval = Value
    End Set
  End Property

  Public Overridable ReadOnly Property [NextSystemIssueId]() As Integer Implements ISubscriptionProduct.NextSystemIssueId
    Get
      ' Reflects whatever assembly code last stored; 0 if never set.
      NextSystemIssueId = _NextSystemIssueId
    End Get
  End Property

  Public Overridable Property [NextIssueDate]() As Date Implements ISubscriptionProduct.NextIssueDate
    Get
      NextIssueDate = _NextIssueDate
    End Get
    Set(ByVal Value As Date)
      ' Stores the date alone; it does not change Issues or NextSystemIssueId.
      _NextIssueDate = Value
    End Set
  End Property

  Public Overridable ReadOnly Property [IsIssueBased]() As Boolean Implements ISubscriptionProduct.IsIssueBased
    Get
      ' Read-only view of the Friend flag; False unless assembly code sets it.
      IsIssueBased = _IsIssueBased
    End Get
  End Property

  Public Overridable ReadOnly Property [IsVolumeBased]() As Boolean Implements ISubscriptionProduct.IsVolumeBased
    Get
      ' Independent of IsIssueBased; both are read straight from their fields.
      IsVolumeBased = _IsVolumeBased
    End Get
  End Property

  Public Overridable Property [IssueStartAndEndDateList]() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues Implements ISubscriptionProduct.IssueStartAndEndDateList
    Get
      IssueStartAndEndDateList = _IssueStartAndEndDateList
    End Get
    Set(ByVal Value As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
      ' Stores the reference it is given, so the caller and this object share the same collection
      ' afterwards.
      _IssueStartAndEndDateList = Value
    End Set
  End Property

  Public Overridable Property [ICNCode]() As String Implements ISubscriptionProduct.ICNCode
    Get
      ' CType of Nothing to String gives Nothing, not an empty string, unlike the Subsystem
      ' field's default.
      ICNCode = CType(Getter("ICNCode"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ICNCode", Value)
    End Set
  End Property

  Public Overridable Property [DigitalEditionFlag]() As Boolean Implements ISubscriptionProduct.DigitalEditionFlag
    Get
      ' Stored apart from PrintEditionFlag; both can be True, or both False.
      DigitalEditionFlag = CType(Getter("DigitalEditionFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("DigitalEditionFlag", Value)
    End Set
  End Property

  Public Overridable Property [PrintEditionFlag]() As Boolean Implements ISubscriptionProduct.PrintEditionFlag
    Get
      ' A missing value reads as False.
      PrintEditionFlag = CType(Getter("PrintEditionFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("PrintEditionFlag", Value)
    End Set
  End Property

  Public Overridable Property [FieldServed]() As String Implements ISubscriptionProduct.FieldServed
    Get
      ' Free-text column, read and written by name with no validation here.
      FieldServed = CType(Getter("FieldServed"), String)
    End Get
    Set(ByVal Value As String)
      Setter("FieldServed", Value)
    End Set
  End Property

  Public Overridable Property [ShippingLocation]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.ShippingLocation
    Get
      ' Cast of Getter's result to ICode, with Nothing kept as Nothing.
      ShippingLocation = CType(Getter("ShippingLocation"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ShippingLocation", Value)
    End Set
  End Property

  Public Property [ShippingLocationString]() As String
    Get
      ' No Implements clause, so this is reachable only through a SubscriptionProduct reference.
      ShippingLocationString = CType(Getter("ShippingLocation", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves through the list of the code currently in ShippingLocation, so that code must be
      ' set before assigning text.
      ShippingLocation = ShippingLocation.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property [ShippingCountry]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.ShippingCountry
    Get
      ' Cast of Getter's result to ICode, with Nothing kept as Nothing.
      ShippingCountry = CType(Getter("ShippingCountry"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ShippingCountry", Value)
    End Set
  End Property

  Public Property [ShippingCountryString]() As String
    Get
      ' True selects the text form of the shipping country code.
      ShippingCountryString = CType(Getter("ShippingCountry", True), String)
    End Get
    Set(ByVal Value As String)
      ' Same dependency: ShippingCountry must already hold a code for the lookup to start from.
      ShippingCountry = ShippingCountry.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property [UseCentralQualificationDataFlag]() As Boolean Implements ISubscriptionProduct.UseCentralQualificationDataFlag
    Get
      ' A missing value reads as False.
      UseCentralQualificationDataFlag = CType(Getter("UseCentralQualificationDataFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("UseCentralQualificationDataFlag", Value)
    End Set
  End Property

  Public Overridable Property [ProvideEmailAlertOptOut]() As Boolean Implements ISubscriptionProduct.ProvideEmailAlertOptOut
    Get
      ' A missing value reads as False.
      ProvideEmailAlertOptOut = CType(Getter("ProvideEmailAlertOptOut"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("ProvideEmailAlertOptOut", Value)
    End Set
  End Property

  Public Overridable Property [FrequencyCode]() As CALNENIX.API.Core.ICode Implements ISubscriptionProduct.FrequencyCode
    Get
      ' Cast of Getter's result to ICode, with Nothing kept as Nothing.
      FrequencyCode = CType(Getter("FrequencyCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("FrequencyCode", Value)
    End Set
  End Property

  Public Property [FrequencyCodeString]() As String
    Get
      ' Class-only companion with no Implements clause; it returns the text form.
      FrequencyCodeString = CType(Getter("FrequencyCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves the text through the list of the current FrequencyCode before storing it with the
      ' ICode setter.
      FrequencyCode = FrequencyCode.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable ReadOnly Property [LastFulFilledIssueDate]() As Date Implements ISubscriptionProduct.LastFulFilledIssueDate
    Get
      ' Read-only view of the Friend field; midnight on 1/1/0001 until assembly code sets it.
      LastFulFilledIssueDate = _LastFulFilledIssueDate
    End Get
  End Property

#End Region

#Region "  Code Table Getters  "
#End Region

#Region "  UI Can Methods  "
#End Region

#Region "  UI ExecOptions  "
#End Region

#Region "  Pseudo ExecOptions  "
#End Region

#Region "  Non Serializable Members  "

#End Region

#Region " Custom Members "

  ''' <summary>
  ''' Always throws, whatever the arguments, so a caller gets issues only from a type that overrides
  ''' it. An omitted IssueStartDate arrives as midnight on 1/1/0001.
  ''' </summary>
  Public Overridable Function AutoCreateIssues(ByVal NoOfIssues As Integer, ByVal IssueInterval As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.IssueInterval, ByVal StartIssue As Integer, Optional ByVal IssueStartDate As Date = Nothing, Optional ByVal MailOffsetDays As Integer = -1, Optional ByVal IsBusinessDay As Boolean = False) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues Implements ISubscriptionProduct.AutoCreateIssues
    Throw New NotImplementedException(" AutoCreateIssues is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Always throws here. Callers needing volumes must work through a type that overrides this
  ''' Overridable method.
  ''' </summary>
  Public Overridable Function AutoCreateVolumes(ByVal NoOfVolumes As Integer, ByVal IssuesPerVolume As Integer, ByVal IssueInterval As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.IssueInterval, Optional ByVal VolumeStartDate As Date = Nothing, Optional ByVal MailOffsetDays As Integer = -1, Optional ByVal StartVolumeNo As Integer = -1) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues Implements ISubscriptionProduct.AutoCreateVolumes
    Throw New NotImplementedException(" AutoCreateVolumes is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Always throws, so no audit region master is created or added to AuditRegionMasters through
  ''' this class.
  ''' </summary>
  Public Overridable Function CreateAuditRegionMaster(ByVal AuditRegionCode As String, ByVal Description As String, ByVal AuditRegionBreakCode As String) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster Implements ISubscriptionProduct.CreateAuditRegionMaster
    Throw New NotImplementedException(" CreateAuditRegionMaster is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Always throws rather than returning False, so callers cannot treat a call here as "no
  ''' alternate exists".
  ''' </summary>
  Public Overridable Function AlternateDigitalProductExists() As Boolean Implements ISubscriptionProduct.AlternateDigitalProductExists
    Throw New NotImplementedException(" AlternateDigitalProductExists is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Always throws for every Year; no Hashtable is ever returned from this class.
  ''' </summary>
  Public Overridable Function GetUSAHolidays(ByVal Year As Integer) As System.Collections.Hashtable Implements ISubscriptionProduct.GetUSAHolidays
    Throw New NotImplementedException(" GetUSAHolidays is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Always throws, the same as AlternateDigitalProductExists.
  ''' </summary>
  Public Overridable Function AlternatePrintProductExists() As Boolean Implements ISubscriptionProduct.AlternatePrintProductExists
    Throw New NotImplementedException(" AlternatePrintProductExists is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Always throws, so IssueStartAndEndDateList is filled only through its setter or Friend access.
  ''' </summary>
  Public Overridable Sub SetIssueStartAndEndDateList(Optional ByVal IsSingleIssueSale As Boolean = False) Implements ISubscriptionProduct.SetIssueStartAndEndDateList
    Throw New NotImplementedException(" SetIssueStartAndEndDateList is not implemeted in the generated layer.  Please use the base layer method.")
  End Sub

#End Region

#Region "  Property Definitions for UI databinding  "
  ''' <summary>
  ''' Shared and Shadows: it hides the base class's shared member of the same name, so a call
  ''' through this class name runs this version.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    ' Declared with upper bound 0, which gives exactly one slot for the Bindable filter.
    Dim attributes(0) As Attribute
    Dim props As System.ComponentModel.PropertyDescriptorCollection
    ' Only properties marked Bindable(True) pass the filter passed to GetProperties.
    attributes(0) = New BindableAttribute(True)
    ' Properties are read from the type that GetAPITypeForInterface returns for
    ' ISubscriptionProduct, not taken directly from GetType(SubscriptionProduct).
    props = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)), attributes)

    ' Upper bound 31 gives 32 slots, matching entries 0 through 31. Adding a name means raising
    ' the bound, or an IndexOutOfRangeException follows.
    Dim orderedProps(31) As String

    ' The list holds only Getter-backed properties. The String companions, the collections and the
    ' field-backed properties are not named, so they appear after these.
    orderedProps(0) = "ProductId"
    orderedProps(1) = "FulfillmentTypeCode"
    orderedProps(2) = "RenewWindowCode"
    orderedProps(3) = "RenewWindowNumber"
    orderedProps(4) = "CutoffWindowCode"
    orderedProps(5) = "CutoffWindowNumber"
    orderedProps(6) = "SpecialShippingFlag"
    orderedProps(7) = "StartIssueCode"
    orderedProps(8) = "DefaultGraceUnits"
    orderedProps(9) = "StartDateChngFlag"
    orderedProps(10) = "EndDateChngFlag"
    orderedProps(11) = "IndustryFlag"
    orderedProps(12) = "JobTitleFlag"
    orderedProps(13) = "JobFunctionFlag"
    orderedProps(14) = "CompanySizeFlag"
    orderedProps(15) = "SicCodeFlag"
    orderedProps(16) = "AddedBy"
    orderedProps(17) = "AddedOn"
    orderedProps(18) = "ChangedBy"
    orderedProps(19) = "ChangedOn"
    orderedProps(20) = "ConcurrencyId"
    orderedProps(21) = "UpdateTranscriptServiceDateFlag"
    orderedProps(22) = "AuditAgencyCode"
    orderedProps(23) = "ICNCode"
    orderedProps(24) = "DigitalEditionFlag"
    orderedProps(25) = "PrintEditionFlag"
    orderedProps(26) = "FieldServed"
    orderedProps(27) = "ShippingLocation"
    orderedProps(28) = "ShippingCountry"
    orderedProps(29) = "UseCentralQualificationDataFlag"
    orderedProps(30) = "ProvideEmailAlertOptOut"
    orderedProps(31) = "FrequencyCode"
    ' PropertyDescriptorCollection.Sort returns a new collection with the named descriptors first,
    ' in the array's order, and the rest sorted by name after them. The props collection itself is
    ' left unchanged.
    Return props.Sort(orderedProps)

  End Function

#End Region

End Class

End Namespace
