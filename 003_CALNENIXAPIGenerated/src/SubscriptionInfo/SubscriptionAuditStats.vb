' Exposes one subscription audit statistics record as a bindable business object. Every data value
' lives in a named field held by the BusinessObject base, read with Getter and written with
' Setter, and the class keeps no fields of its own. Each code-typed column gets a pair of
' properties. The Overridable one carries an ICode. A companion String one reads the field's text
' form through Getter(name, True) and writes by looking the text up and assigning the result
' through the typed property. A few audit and concurrency values are read-only here, so they can
' only arrive through the base, for example from a DataRow or deserialization. PropertyDescriptors
' returns the bindable properties of the interface's API type in a fixed column order for binding
' and display.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports System.Runtime.Serialization

Namespace SubscriptionInfo
''' <summary>
''' Serializable, together with the SerializationInfo constructor below, lets the runtime's
''' formatter-based serialization rebuild the object, and component-model tools read Description as
''' the type's display text.
''' </summary>
<Serializable()>
<Description("Subscription Audit Stats")>
Public Class SubscriptionAuditStats
    Inherits BusinessObject
    Implements ISubscriptionAuditStats


#Region "Constructors"
    ''' <summary>
    ''' Creates an instance with only the defaults the base sets up, with no container, row or
    ''' schema attached.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection but passes Nothing for the row, so it starts with no
    ''' loaded row data instead of reading one.
    ''' </summary>
    Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow belonging to the container; the named values that Getter and
    ''' Setter use are then those the base takes from that row.
    ''' </summary>
    Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object against a schema alone, with no container or row.
    ''' </summary>
    Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization entry point, whose signature must stay exactly this. All restored state
    ''' comes through the base, because this class holds nothing of its own to restore.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


#Region "Properties"
    ''' <summary>
    ''' Names SubscriptionAuditStatsList as the collection type for these objects, so code that asks
    ''' for the container type gets the matching list class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(SubscriptionAuditStatsList)
        End Get
    End Property

#Region "SubAuditStatsId Property"

    ''' <summary>
    ''' Every key passed to Getter and Setter is the property name spelled exactly, and the same
    ''' spelling appears in the PropertyDescriptors order. Renaming a property means changing both
    ''' string keys and the Order entry together, or it no longer matches its stored value and
    ''' column position.
    ''' </summary>
    Public Overridable Property SubAuditStatsId As Int64
        Get
            Return Getter("SubAuditStatsId")
        End Get
        Set(Value As Int64)
            Setter("SubAuditStatsId", Value)
        End Set
    End Property
#End Region

#Region "SubIssueFulfillmentId Property"

    ''' <summary>
    ''' Int64 id stored beside SubAuditStatsId. Like the other typed properties here it is
    ''' Overridable, so a derived class can intercept its reads and writes.
    ''' </summary>
    Public Overridable Property SubIssueFulfillmentId As Int64
        Get
            Return Getter("SubIssueFulfillmentId")
        End Get
        Set(Value As Int64)
            Setter("SubIssueFulfillmentId", Value)
        End Set
    End Property
#End Region

#Region "CustomerClassCode Property"

    ''' <summary>
    ''' Code properties store the ICode object itself through Setter; the String property below is a
    ''' text view of this same field, not a second value.
    ''' </summary>
    Public Overridable Property CustomerClassCode As ICode
        Get
            Return Getter("CustomerClassCode")
        End Get
        Set(Value As ICode)
            Setter("CustomerClassCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Reads with True as Getter's second argument, the text form the base gives for the code
    ''' field. Writes do not call Setter directly: they assign to the typed CustomerClassCode
    ''' property, so an override of that property also sees string writes. This companion is not
    ''' Overridable and is not named in the PropertyDescriptors order.
    ''' </summary>
    Public Property CustomerClassCodeString As String
        Get
            Return Getter("CustomerClassCode", True)
        End Get
        Set(Value As String)
            ' For example, assigning "A" runs List("A") on CustomerClassCode and turns the result
            ' into a code object with ToCodeObject. That object is assigned to CustomerClassCode,
            ' whose setter stores it under the key "CustomerClassCode".
            CustomerClassCode = CustomerClassCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "CustomerStatusCode Property"

    Public Overridable Property CustomerStatusCode As ICode
        Get
            Return Getter("CustomerStatusCode")
        End Get
        Set(Value As ICode)
            Setter("CustomerStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as CustomerClassCodeString: both directions act on the single
    ''' CustomerStatusCode field.
    ''' </summary>
    Public Property CustomerStatusCodeString As String
        Get
            Return Getter("CustomerStatusCode", True)
        End Get
        Set(Value As String)
            CustomerStatusCode = CustomerStatusCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "AddressLabel Property"

    ''' <summary>
    ''' Plain string column with no code lookup; this class passes the value to Setter unchanged.
    ''' </summary>
    Public Overridable Property AddressLabel As String
        Get
            Return Getter("AddressLabel")
        End Get
        Set(Value As String)
            Setter("AddressLabel", Value)
        End Set
    End Property
#End Region

#Region "LineStatusCode Property"

    Public Overridable Property LineStatusCode As ICode
        Get
            Return Getter("LineStatusCode")
        End Get
        Set(Value As ICode)
            Setter("LineStatusCode", Value)
        End Set
    End Property
    Public Property LineStatusCodeString As String
        Get
            Return Getter("LineStatusCode", True)
        End Get
        Set(Value As String)
            LineStatusCode = LineStatusCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "FulfillStatusCode Property"

    Public Overridable Property FulfillStatusCode As ICode
        Get
            Return Getter("FulfillStatusCode")
        End Get
        Set(Value As ICode)
            Setter("FulfillStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' FulfillStatusCode and LineStatusCode above are separate keys; writing one status does
    ''' nothing to the other here.
    ''' </summary>
    Public Property FulfillStatusCodeString As String
        Get
            Return Getter("FulfillStatusCode", True)
        End Get
        Set(Value As String)
            FulfillStatusCode = FulfillStatusCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "RateStructure Property"

    ''' <summary>
    ''' Despite lacking the Code suffix, RateStructure is ICode-typed and has the same String
    ''' companion as the other code fields.
    ''' </summary>
    Public Overridable Property RateStructure As ICode
        Get
            Return Getter("RateStructure")
        End Get
        Set(Value As ICode)
            Setter("RateStructure", Value)
        End Set
    End Property
    Public Property RateStructureString As String
        Get
            Return Getter("RateStructure", True)
        End Get
        Set(Value As String)
            RateStructure = RateStructure.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "RateCode Property"

    Public Overridable Property RateCode As ICode
        Get
            Return Getter("RateCode")
        End Get
        Set(Value As ICode)
            Setter("RateCode", Value)
        End Set
    End Property
    Public Property RateCodeString As String
        Get
            Return Getter("RateCode", True)
        End Get
        Set(Value As String)
            RateCode = RateCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "BaseExtendedAmount Property"

    ''' <summary>
    ''' Decimal amounts are stored as given. This class does no rounding or arithmetic linking
    ''' BaseExtendedAmount, BaseUnitPrice and BaseTotalAmount, so it does not keep them consistent
    ''' with each other.
    ''' </summary>
    Public Overridable Property BaseExtendedAmount As Decimal
        Get
            Return Getter("BaseExtendedAmount")
        End Get
        Set(Value As Decimal)
            Setter("BaseExtendedAmount", Value)
        End Set
    End Property
#End Region

#Region "BaseUnitPrice Property"

    Public Overridable Property BaseUnitPrice As Decimal
        Get
            Return Getter("BaseUnitPrice")
        End Get
        Set(Value As Decimal)
            Setter("BaseUnitPrice", Value)
        End Set
    End Property
#End Region

#Region "BaseTotalAmount Property"

    Public Overridable Property BaseTotalAmount As Decimal
        Get
            Return Getter("BaseTotalAmount")
        End Get
        Set(Value As Decimal)
            Setter("BaseTotalAmount", Value)
        End Set
    End Property
#End Region

#Region "CycleBeginDate Property"

    ''' <summary>
    ''' CycleBeginDate and CycleEndDate are independent fields; nothing here checks that the end
    ''' falls after the beginning.
    ''' </summary>
    Public Overridable Property CycleBeginDate As Date
        Get
            Return Getter("CycleBeginDate")
        End Get
        Set(Value As Date)
            Setter("CycleBeginDate", Value)
        End Set
    End Property
#End Region

#Region "CycleEndDate Property"

    Public Overridable Property CycleEndDate As Date
        Get
            Return Getter("CycleEndDate")
        End Get
        Set(Value As Date)
            Setter("CycleEndDate", Value)
        End Set
    End Property
#End Region

#Region "PaymentTotal Property"

    Public Overridable Property PaymentTotal As Decimal
        Get
            Return Getter("PaymentTotal")
        End Get
        Set(Value As Decimal)
            Setter("PaymentTotal", Value)
        End Set
    End Property
#End Region

#Region "LastPaymentDate Property"

    Public Overridable Property LastPaymentDate As Date
        Get
            Return Getter("LastPaymentDate")
        End Get
        Set(Value As Date)
            Setter("LastPaymentDate", Value)
        End Set
    End Property
#End Region

#Region "QualifiedFlag Property"

    ''' <summary>
    ''' QualifiedFlag and QualifiedPaidFlag are separate Boolean fields; setting one leaves the
    ''' other as it was in this class.
    ''' </summary>
    Public Overridable Property QualifiedFlag As Boolean
        Get
            Return Getter("QualifiedFlag")
        End Get
        Set(Value As Boolean)
            Setter("QualifiedFlag", Value)
        End Set
    End Property
#End Region

#Region "QualifiedPaidFlag Property"

    Public Overridable Property QualifiedPaidFlag As Boolean
        Get
            Return Getter("QualifiedPaidFlag")
        End Get
        Set(Value As Boolean)
            Setter("QualifiedPaidFlag", Value)
        End Set
    End Property
#End Region

#Region "QualDate Property"

    ''' <summary>
    ''' QualDate and QualMethodCode sit alongside QualificationDate and QualificationMethodCode
    ''' further down. Each uses its own key, so writing one pair leaves the other untouched.
    ''' </summary>
    Public Overridable Property QualDate As Date
        Get
            Return Getter("QualDate")
        End Get
        Set(Value As Date)
            Setter("QualDate", Value)
        End Set
    End Property
#End Region

#Region "QualMethodCode Property"

    Public Overridable Property QualMethodCode As ICode
        Get
            Return Getter("QualMethodCode")
        End Get
        Set(Value As ICode)
            Setter("QualMethodCode", Value)
        End Set
    End Property
    Public Property QualMethodCodeString As String
        Get
            Return Getter("QualMethodCode", True)
        End Get
        Set(Value As String)
            QualMethodCode = QualMethodCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "QualBatch Property"

    Public Overridable Property QualBatch As String
        Get
            Return Getter("QualBatch")
        End Get
        Set(Value As String)
            Setter("QualBatch", Value)
        End Set
    End Property
#End Region

#Region "IndustryCode Property"

    ''' <summary>
    ''' IndustryCode, CompanySizeCode, JobTitleCode, JobFunctionCode and SicCode each pair with a
    ''' date property stored under its own key. This class keeps no link between a code and its
    ''' date.
    ''' </summary>
    Public Overridable Property IndustryCode As ICode
        Get
            Return Getter("IndustryCode")
        End Get
        Set(Value As ICode)
            Setter("IndustryCode", Value)
        End Set
    End Property
    Public Property IndustryCodeString As String
        Get
            Return Getter("IndustryCode", True)
        End Get
        Set(Value As String)
            IndustryCode = IndustryCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "IndustryQualDate Property"

    Public Overridable Property IndustryQualDate As Date
        Get
            Return Getter("IndustryQualDate")
        End Get
        Set(Value As Date)
            Setter("IndustryQualDate", Value)
        End Set
    End Property
#End Region

#Region "CompanySizeCode Property"

    Public Overridable Property CompanySizeCode As ICode
        Get
            Return Getter("CompanySizeCode")
        End Get
        Set(Value As ICode)
            Setter("CompanySizeCode", Value)
        End Set
    End Property
    Public Property CompanySizeCodeString As String
        Get
            Return Getter("CompanySizeCode", True)
        End Get
        Set(Value As String)
            CompanySizeCode = CompanySizeCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "CompanyQualDate Property"

    Public Overridable Property CompanyQualDate As Date
        Get
            Return Getter("CompanyQualDate")
        End Get
        Set(Value As Date)
            Setter("CompanyQualDate", Value)
        End Set
    End Property
#End Region

#Region "JobTitleCode Property"

    Public Overridable Property JobTitleCode As ICode
        Get
            Return Getter("JobTitleCode")
        End Get
        Set(Value As ICode)
            Setter("JobTitleCode", Value)
        End Set
    End Property
    Public Property JobTitleCodeString As String
        Get
            Return Getter("JobTitleCode", True)
        End Get
        Set(Value As String)
            JobTitleCode = JobTitleCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "JobTitleQualDate Property"

    Public Overridable Property JobTitleQualDate As Date
        Get
            Return Getter("JobTitleQualDate")
        End Get
        Set(Value As Date)
            Setter("JobTitleQualDate", Value)
        End Set
    End Property
#End Region

#Region "JobFunctionCode Property"

    Public Overridable Property JobFunctionCode As ICode
        Get
            Return Getter("JobFunctionCode")
        End Get
        Set(Value As ICode)
            Setter("JobFunctionCode", Value)
        End Set
    End Property
    Public Property JobFunctionCodeString As String
        Get
            Return Getter("JobFunctionCode", True)
        End Get
        Set(Value As String)
            JobFunctionCode = JobFunctionCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "JobFunctionQualDate Property"

    Public Overridable Property JobFunctionQualDate As Date
        Get
            Return Getter("JobFunctionQualDate")
        End Get
        Set(Value As Date)
            Setter("JobFunctionQualDate", Value)
        End Set
    End Property
#End Region

#Region "SicCode Property"

    Public Overridable Property SicCode As ICode
        Get
            Return Getter("SicCode")
        End Get
        Set(Value As ICode)
            Setter("SicCode", Value)
        End Set
    End Property
    Public Property SicCodeString As String
        Get
            Return Getter("SicCode", True)
        End Get
        Set(Value As String)
            SicCode = SicCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "SicQualDate Property"

    Public Overridable Property SicQualDate As Date
        Get
            Return Getter("SicQualDate")
        End Get
        Set(Value As Date)
            Setter("SicQualDate", Value)
        End Set
    End Property
#End Region

#Region "AddedBy Property"

    ''' <summary>
    ''' Has no setter, so AddedBy can only hold what the base loads, such as row data or
    ''' deserialized state.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String
        Get
            Return Getter("AddedBy")
        End Get
    End Property
#End Region

#Region "AddedOn Property"

    Public Overridable ReadOnly Property AddedOn As Date
        Get
            Return Getter("AddedOn")
        End Get
    End Property
#End Region

#Region "ChangedBy Property"

    Public Overridable ReadOnly Property ChangedBy As String
        Get
            Return Getter("ChangedBy")
        End Get
    End Property
#End Region

#Region "ChangedOn Property"

    Public Overridable ReadOnly Property ChangedOn As Date
        Get
            Return Getter("ChangedOn")
        End Get
    End Property
#End Region

#Region "ConcurrencyId Property"

    ''' <summary>
    ''' Read-only here, so callers cannot overwrite the stored ConcurrencyId through this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Int64
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
#End Region

#Region "OrganizationId Property"

    ''' <summary>
    ''' Organization ids are strings written straight to their fields, unlike the Int64 record ids
    ''' above.
    ''' </summary>
    Public Overridable Property OrganizationId As String
        Get
            Return Getter("OrganizationId")
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property
#End Region

#Region "OrganizationUnitId Property"

    Public Overridable Property OrganizationUnitId As String
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
#End Region

#Region "MarketCode Property"

    Public Overridable Property MarketCode As ICode
        Get
            Return Getter("MarketCode")
        End Get
        Set(Value As ICode)
            Setter("MarketCode", Value)
        End Set
    End Property
    Public Property MarketCodeString As String
        Get
            Return Getter("MarketCode", True)
        End Get
        Set(Value As String)
            MarketCode = MarketCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "NthControlSeq Property"

    ''' <summary>
    ''' Declared Int32, narrower than the Int64 ids, so values outside the Int32 range cannot be
    ''' assigned through this property.
    ''' </summary>
    Public Overridable Property NthControlSeq As Int32
        Get
            Return Getter("NthControlSeq")
        End Get
        Set(Value As Int32)
            Setter("NthControlSeq", Value)
        End Set
    End Property
#End Region

#Region "PaidFlag Property"

    Public Overridable Property PaidFlag As Boolean
        Get
            Return Getter("PaidFlag")
        End Get
        Set(Value As Boolean)
            Setter("PaidFlag", Value)
        End Set
    End Property
#End Region

#Region "OrderLineStatus Property"

    Public Overridable Property OrderLineStatus As ICode
        Get
            Return Getter("OrderLineStatus")
        End Get
        Set(Value As ICode)
            Setter("OrderLineStatus", Value)
        End Set
    End Property
    ''' <summary>
    ''' OrderLineStatus breaks the Code-suffix naming but follows the same pair pattern. It is keyed
    ''' as "OrderLineStatus" in both Getter calls, and the lookup goes through the typed property.
    ''' </summary>
    Public Property OrderLineStatusString As String
        Get
            Return Getter("OrderLineStatus", True)
        End Get
        Set(Value As String)
            OrderLineStatus = OrderLineStatus.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "OrderDate Property"

    Public Overridable Property OrderDate As Date
        Get
            Return Getter("OrderDate")
        End Get
        Set(Value As Date)
            Setter("OrderDate", Value)
        End Set
    End Property
#End Region

#Region "SubscriptionLength Property"

    ''' <summary>
    ''' Decimal, so this class accepts fractional lengths, while OrderQuantity below is a whole
    ''' Int64.
    ''' </summary>
    Public Overridable Property SubscriptionLength As Decimal
        Get
            Return Getter("SubscriptionLength")
        End Get
        Set(Value As Decimal)
            Setter("SubscriptionLength", Value)
        End Set
    End Property
#End Region

#Region "OrderQuantity Property"

    Public Overridable Property OrderQuantity As Int64
        Get
            Return Getter("OrderQuantity")
        End Get
        Set(Value As Int64)
            Setter("OrderQuantity", Value)
        End Set
    End Property
#End Region

#Region "RateAmount Property"

    Public Overridable Property RateAmount As Decimal
        Get
            Return Getter("RateAmount")
        End Get
        Set(Value As Decimal)
            Setter("RateAmount", Value)
        End Set
    End Property
#End Region

#Region "PostExpireFlag Property"

    ''' <summary>
    ''' PostExpireFlag is stored independently of the date and status fields; nothing here derives
    ''' it from them.
    ''' </summary>
    Public Overridable Property PostExpireFlag As Boolean
        Get
            Return Getter("PostExpireFlag")
        End Get
        Set(Value As Boolean)
            Setter("PostExpireFlag", Value)
        End Set
    End Property
#End Region

#Region "CountryCode Property"

    ''' <summary>
    ''' Country, state and postal codes are plain strings, not ICode, so no list lookup applies to
    ''' them.
    ''' </summary>
    Public Overridable Property CountryCode As String
        Get
            Return Getter("CountryCode")
        End Get
        Set(Value As String)
            Setter("CountryCode", Value)
        End Set
    End Property
#End Region

#Region "StateCode Property"

    Public Overridable Property StateCode As String
        Get
            Return Getter("StateCode")
        End Get
        Set(Value As String)
            Setter("StateCode", Value)
        End Set
    End Property
#End Region

#Region "PostalCode Property"

    Public Overridable Property PostalCode As String
        Get
            Return Getter("PostalCode")
        End Get
        Set(Value As String)
            Setter("PostalCode", Value)
        End Set
    End Property
#End Region

#Region "QualificationDate Property"

    ''' <summary>
    ''' QualificationDate is distinct from QualDate above; each is read and written under its own
    ''' key.
    ''' </summary>
    Public Overridable Property QualificationDate As Date
        Get
            Return Getter("QualificationDate")
        End Get
        Set(Value As Date)
            Setter("QualificationDate", Value)
        End Set
    End Property
#End Region

#Region "QualificationMethodCode Property"

    Public Overridable Property QualificationMethodCode As ICode
        Get
            Return Getter("QualificationMethodCode")
        End Get
        Set(Value As ICode)
            Setter("QualificationMethodCode", Value)
        End Set
    End Property
    Public Property QualificationMethodCodeString As String
        Get
            Return Getter("QualificationMethodCode", True)
        End Get
        Set(Value As String)
            QualificationMethodCode = QualificationMethodCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "QualificationSourceCode Property"

    Public Overridable Property QualificationSourceCode As ICode
        Get
            Return Getter("QualificationSourceCode")
        End Get
        Set(Value As ICode)
            Setter("QualificationSourceCode", Value)
        End Set
    End Property
    Public Property QualificationSourceCodeString As String
        Get
            Return Getter("QualificationSourceCode", True)
        End Get
        Set(Value As String)
            QualificationSourceCode = QualificationSourceCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "QualificationCode Property"

    Public Overridable Property QualificationCode As ICode
        Get
            Return Getter("QualificationCode")
        End Get
        Set(Value As ICode)
            Setter("QualificationCode", Value)
        End Set
    End Property
    Public Property QualificationCodeString As String
        Get
            Return Getter("QualificationCode", True)
        End Get
        Set(Value As String)
            QualificationCode = QualificationCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "AddressAnalysisCode Property"

    Public Overridable Property AddressAnalysisCode As ICode
        Get
            Return Getter("AddressAnalysisCode")
        End Get
        Set(Value As ICode)
            Setter("AddressAnalysisCode", Value)
        End Set
    End Property
    Public Property AddressAnalysisCodeString As String
        Get
            Return Getter("AddressAnalysisCode", True)
        End Get
        Set(Value As String)
            AddressAnalysisCode = AddressAnalysisCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "AuditTypeCode Property"

    Public Overridable Property AuditTypeCode As ICode
        Get
            Return Getter("AuditTypeCode")
        End Get
        Set(Value As ICode)
            Setter("AuditTypeCode", Value)
        End Set
    End Property
    Public Property AuditTypeCodeString As String
        Get
            Return Getter("AuditTypeCode", True)
        End Get
        Set(Value As String)
            AuditTypeCode = AuditTypeCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "AddFlag Property"

    ''' <summary>
    ''' AddFlag is a plain Boolean field that no other property in this class sets or reads.
    ''' </summary>
    Public Overridable Property AddFlag As Boolean
        Get
            Return Getter("AddFlag")
        End Get
        Set(Value As Boolean)
            Setter("AddFlag", Value)
        End Set
    End Property
#End Region

#Region "AuditRegionBreakCode Property"

    ''' <summary>
    ''' AuditRegionBreakCode is a plain String, while AuditRegionCode and AuditRegionSubCode next to
    ''' it are ICode with string companions.
    ''' </summary>
    Public Overridable Property AuditRegionBreakCode As String
        Get
            Return Getter("AuditRegionBreakCode")
        End Get
        Set(Value As String)
            Setter("AuditRegionBreakCode", Value)
        End Set
    End Property
#End Region

#Region "AuditRegionCode Property"

    Public Overridable Property AuditRegionCode As ICode
        Get
            Return Getter("AuditRegionCode")
        End Get
        Set(Value As ICode)
            Setter("AuditRegionCode", Value)
        End Set
    End Property
    Public Property AuditRegionCodeString As String
        Get
            Return Getter("AuditRegionCode", True)
        End Get
        Set(Value As String)
            AuditRegionCode = AuditRegionCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "AuditRegionSubCode Property"

    Public Overridable Property AuditRegionSubCode As ICode
        Get
            Return Getter("AuditRegionSubCode")
        End Get
        Set(Value As ICode)
            Setter("AuditRegionSubCode", Value)
        End Set
    End Property
    Public Property AuditRegionSubCodeString As String
        Get
            Return Getter("AuditRegionSubCode", True)
        End Get
        Set(Value As String)
            AuditRegionSubCode = AuditRegionSubCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#Region "Details Property"

    ''' <summary>
    ''' Read-only and typed as the details interface. It is not named in the Order array, so if it
    ''' is among the bindable descriptors it falls after the listed ones.
    ''' </summary>
    Public Overridable ReadOnly Property Details As ISubscriptionAuditStatsDetails
        Get
            Return Getter("Details")
        End Get
    End Property
#End Region


#End Region


#Region "PropertyDescriptors"


    ''' <summary>
    ''' Shared Shadows hides the base's PropertyDescriptors by name only. A call through
    ''' SubscriptionAuditStats reaches this version, while a call through BusinessObject reaches the
    ''' base's. It resolves the API type registered for ISubscriptionAuditStats, asks the type cache
    ''' for that type's properties filtered by the attribute array, and sorts them by Order.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Attributes() As Attribute
        ' Filter passed to the type cache, asking for properties marked Bindable(True).
        Attributes = {New BindableAttribute(True)}

        ' Descriptors come from the type mapped to the interface, not from
        ' GetType(SubscriptionAuditStats). Whichever type is registered for
        ' ISubscriptionAuditStats therefore decides which properties are returned.
        Dim Properties As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ISubscriptionAuditStats)), Attributes)

        Dim Order As String()
        ' ReDim Order(59) makes 60 slots, indices 0 to 59, one per listed name. Adding a name
        ' means raising the bound, since writing Order(60) with the bound left at 59 throws
        ' IndexOutOfRangeException.
        ReDim Order(59)
        ' Names must match property names exactly. The String companions and Details are
        ' deliberately absent, so only the typed properties get fixed positions.
        Order(0) = "SubAuditStatsId"
        Order(1) = "SubIssueFulfillmentId"
        Order(2) = "CustomerClassCode"
        Order(3) = "CustomerStatusCode"
        Order(4) = "AddressLabel"
        Order(5) = "LineStatusCode"
        Order(6) = "FulfillStatusCode"
        Order(7) = "RateStructure"
        Order(8) = "RateCode"
        Order(9) = "BaseExtendedAmount"
        Order(10) = "BaseUnitPrice"
        Order(11) = "BaseTotalAmount"
        Order(12) = "CycleBeginDate"
        Order(13) = "CycleEndDate"
        Order(14) = "PaymentTotal"
        Order(15) = "LastPaymentDate"
        Order(16) = "QualifiedFlag"
        Order(17) = "QualifiedPaidFlag"
        Order(18) = "QualDate"
        Order(19) = "QualMethodCode"
        Order(20) = "QualBatch"
        Order(21) = "IndustryCode"
        Order(22) = "IndustryQualDate"
        Order(23) = "CompanySizeCode"
        Order(24) = "CompanyQualDate"
        Order(25) = "JobTitleCode"
        Order(26) = "JobTitleQualDate"
        Order(27) = "JobFunctionCode"
        Order(28) = "JobFunctionQualDate"
        Order(29) = "SicCode"
        Order(30) = "SicQualDate"
        ' The read-only audit and concurrency properties sit in the middle of the order, between
        ' SicQualDate and OrganizationId, rather than at the end.
        Order(31) = "AddedBy"
        Order(32) = "AddedOn"
        Order(33) = "ChangedBy"
        Order(34) = "ChangedOn"
        Order(35) = "ConcurrencyId"
        Order(36) = "OrganizationId"
        Order(37) = "OrganizationUnitId"
        Order(38) = "MarketCode"
        Order(39) = "NthControlSeq"
        Order(40) = "PaidFlag"
        Order(41) = "OrderLineStatus"
        Order(42) = "OrderDate"
        Order(43) = "SubscriptionLength"
        Order(44) = "OrderQuantity"
        Order(45) = "RateAmount"
        Order(46) = "PostExpireFlag"
        Order(47) = "CountryCode"
        Order(48) = "StateCode"
        Order(49) = "PostalCode"
        ' The Qualification group comes after the location fields, far from the earlier Qual
        ' group, so binding shows the two sets apart.
        Order(50) = "QualificationDate"
        Order(51) = "QualificationMethodCode"
        Order(52) = "QualificationSourceCode"
        Order(53) = "QualificationCode"
        Order(54) = "AddressAnalysisCode"
        Order(55) = "AuditTypeCode"
        Order(56) = "AddFlag"
        Order(57) = "AuditRegionBreakCode"
        Order(58) = "AuditRegionCode"
        Order(59) = "AuditRegionSubCode"

        ' Sort with a names array returns a new collection with the named descriptors first, in
        ' array order, and any remaining ones after them in the collection's default alphabetical
        ' order.
        Return Properties.Sort(Order)
    End Function
#End Region

End Class
End Namespace
