' Holds one fund-raising procurement record as a business object. Most properties read and write
' named entries through the base class's Getter and Setter, keyed by a string literal. A second
' group keeps its values in Friend fields on this instance alone, so those values never pass
' through Getter or Setter. Five constructors mirror the base ones: an instance can start empty,
' attach to a collection with or without a DataRow, start from a schema, or be rebuilt during
' deserialization. The location, receipt, transfer, adjustment, copy and credit operations
' declared here only throw, and PropertyDescriptors supplies bindable descriptors in a fixed
' order.
Namespace FundRaisingInfo
''' <summary>
''' Serializable, with the SerializationInfo constructor below, lets the runtime rebuild instances
''' through the base class. The Description text is what component-model tools show for the type.
''' Each member uses an explicit Implements clause, so a class property could be renamed without
''' breaking the interface mapping. Changing the key string passed to Getter or Setter, however,
''' changes which stored entry is read or written.
''' </summary>
<System.ComponentModel.Description("Fund Raising Procurement"), System.Serializable() _
  > Public Class FundRaisingProcurement
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement

    ''' <summary>
    ''' Creates an instance with no container and no row; the base constructor decides what the
    ''' Getter-backed values hold at first.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Attaches the object to a collection but passes Nothing for the row, so the object starts
    ''' without a DataRow behind it.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Attaches the object to a collection and binds it to an existing DataRow, handing both to the
    ''' base constructor unchanged.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Starts the object from a schema alone, with no container or row given here.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor that the runtime calls when rebuilding a serialized instance; it
    ''' hands info and context straight to the base, which restores the state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Names FundRaisingProcurements as the collection type that holds these objects, overriding
    ''' the base so container-related code gets this specific type.
    ''' </summary>
    Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(FundRaisingProcurements)
      End Get
    End Property

        ''' <summary>
        ''' The key here must match the literal in the setter and the entry in PropertyDescriptors.
        ''' A typo still compiles but reads or writes a different entry, and the descriptor sort
        ''' would then not place the property.
        ''' </summary>
        Public Overridable Property FundRaisingProcurementId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.FundRaisingProcurementId
            Get
                Return Getter("FundRaisingProcurementId")
            End Get
            Set(Value As Long)
                Setter("FundRaisingProcurementId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property ProcurementName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ProcurementName
            Get
                Return Getter("ProcurementName")
            End Get
            Set(Value As String)
                Setter("ProcurementName", Value)
            End Set
        End Property

        Public Overridable Property Description() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.Description
            Get
                Return Getter("Description")
            End Get
            Set(Value As String)
                Setter("Description", Value)
            End Set
        End Property

        Public Overridable Property Restriction() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.Restriction
            Get
                Return Getter("Restriction")
            End Get
            Set(Value As String)
                Setter("Restriction", Value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps exact currency digits; no rounding or range check happens on the way to
        ''' Setter.
        ''' </summary>
        Public Overridable Property FairMarketValue() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.FairMarketValue
            Get
                Return Getter("FairMarketValue")
            End Get
            Set(Value As Decimal)
                Setter("FairMarketValue", Value)
            End Set
        End Property

        ''' <summary>
        ''' ProcuredQuantity and AvailableQuantity are separate keys; setting either one here never
        ''' updates the other.
        ''' </summary>
        Public Overridable Property ProcuredQuantity() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ProcuredQuantity
            Get
                Return Getter("ProcuredQuantity")
            End Get
            Set(Value As Long)
                Setter("ProcuredQuantity", Value)
            End Set
        End Property

        Public Overridable Property AvailableQuantity() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AvailableQuantity
            Get
                Return Getter("AvailableQuantity")
            End Get
            Set(Value As Long)
                Setter("AvailableQuantity", Value)
            End Set
        End Property

        Public Overridable Property CertificateFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.CertificateFlag
            Get
                Return Getter("CertificateFlag")
            End Get
            Set(Value As Boolean)
                Setter("CertificateFlag", Value)
            End Set
        End Property

        Public Overridable Property CreateCertificateFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.CreateCertificateFlag
            Get
                Return Getter("CreateCertificateFlag")
            End Get
            Set(Value As Boolean)
                Setter("CreateCertificateFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' A plain Date, not nullable, so this property cannot express "no expiration" except
        ''' through whatever value the store returns.
        ''' </summary>
        Public Overridable Property CertificateExpirationDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.CertificateExpirationDate
            Get
                Return Getter("CertificateExpirationDate")
            End Get
            Set(Value As Date)
                Setter("CertificateExpirationDate", Value)
            End Set
        End Property

        Public Overridable Property ImageUrl() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ImageUrl
            Get
                Return Getter("ImageUrl")
            End Get
            Set(Value As String)
                Setter("ImageUrl", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values AddedBy, AddedOn, ChangedBy and ChangedOn have no setter. They can only
        ''' change through the Getter store, never by assignment through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields; its value comes only from the Getter store under the
        ''' "ConcurrencyId" key.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Contacts, Details and ProcurementCredits return child collections stored under their own
        ''' keys. They have no setter, so callers change their contents rather than replacing them.
        ''' </summary>
        Public Overridable ReadOnly Property Contacts() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.Contacts
            Get
                Return Getter("Contacts")
            End Get
        End Property

        Public Overridable ReadOnly Property Details() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetails Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.Details
            Get
                Return Getter("Details")
            End Get
        End Property

        ''' <summary>
        ''' Kept only in this Friend field, so it is absent from PropertyDescriptors and from the
        ''' Getter store. It defaults to False until set.
        ''' </summary>
        Friend _IsFileUploadRequired As Boolean
        Public Overridable Property IsFileUploadRequired() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.IsFileUploadRequired
            Get
                Return _IsFileUploadRequired
            End Get
            Set(Value As Boolean)
                _IsFileUploadRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' Initialized to String.Empty, so the getter returns an empty string rather than Nothing
        ''' until a value is assigned.
        ''' </summary>
        Friend _FilePath As String = String.Empty
        Public Overridable Property FilePath() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.FilePath
            Get
                Return _FilePath
            End Get
            Set(Value As String)
                _FilePath = Value
            End Set
        End Property

        ''' <summary>
        ''' PromisedQuantity is a Getter-backed Long and is listed in PropertyDescriptors, unlike
        ''' the Friend-field properties around it.
        ''' </summary>
        Public Overridable Property PromisedQuantity() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.PromisedQuantity
            Get
                Return Getter("PromisedQuantity")
            End Get
            Set(Value As Long)
                Setter("PromisedQuantity", Value)
            End Set
        End Property

        ''' <summary>
        ''' IsImageFileDeleteRequired and ImageNameToDelete are stored side by side but are
        ''' independent fields. Setting one does not set the other.
        ''' </summary>
        Friend _IsImageFileDeleteRequired As Boolean
        Public Overridable Property IsImageFileDeleteRequired() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.IsImageFileDeleteRequired
            Get
                Return _IsImageFileDeleteRequired
            End Get
            Set(Value As Boolean)
                _IsImageFileDeleteRequired = Value
            End Set
        End Property

        Friend _ImageNameToDelete As String = String.Empty
        Public Overridable Property ImageNameToDelete() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ImageNameToDelete
            Get
                Return _ImageNameToDelete
            End Get
            Set(Value As String)
                _ImageNameToDelete = Value
            End Set
        End Property

        ''' <summary>
        ''' FundRaisingEventTaskId and EventTaskInfo use different keys ("FundRaisingEventTaskId"
        ''' and "EventTaskInfo"). Nothing in this class ties a change of the id to the object
        ''' returned below.
        ''' </summary>
        Public Overridable Property FundRaisingEventTaskId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.FundRaisingEventTaskId
            Get
                Return Getter("FundRaisingEventTaskId")
            End Get
            Set(Value As Long)
                Setter("FundRaisingEventTaskId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property EventTaskInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.EventTaskInfo
            Get
                Return Getter("EventTaskInfo")
            End Get
        End Property

        ''' <summary>
        ''' Read-only from outside, yet it has no Getter key. Only code in the same assembly can
        ''' give it a value, by assigning the Friend field directly; otherwise it stays False.
        ''' </summary>
        Friend _IsReceivedFromDonor As Boolean
        Public Overridable ReadOnly Property IsReceivedFromDonor() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.IsReceivedFromDonor
            Get
                Return _IsReceivedFromDonor
            End Get
        End Property

        Public Overridable Property TangibleFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.TangibleFlag
            Get
                Return Getter("TangibleFlag")
            End Get
            Set(Value As Boolean)
                Setter("TangibleFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' EventDetailInfo has its own "EventDetailInfo" key, separate from the
        ''' FundRaisingEventDetailId key below.
        ''' </summary>
        Public Overridable ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.EventDetailInfo
            Get
                Return Getter("EventDetailInfo")
            End Get
        End Property

        Public Overridable Property FundRaisingEventDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.FundRaisingEventDetailId
            Get
                Return Getter("FundRaisingEventDetailId")
            End Get
            Set(Value As Long)
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as IsReceivedFromDonor: a Friend Boolean with no setter, so it reads False
        ''' until code in the assembly assigns the field.
        ''' </summary>
        Friend _IsQuantityAvailable As Boolean
        Public Overridable ReadOnly Property IsQuantityAvailable() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.IsQuantityAvailable
            Get
                Return _IsQuantityAvailable
            End Get
        End Property

        ''' <summary>
        ''' Location ids are plain Long fields defaulting to 0. Each has a read-only name field
        ''' beside it that is not derived from the id here, so changing the id leaves the old name
        ''' in place.
        ''' </summary>
        Friend _ReceiptLocation As Long
        Public Overridable Property ReceiptLocation() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ReceiptLocation
            Get
                Return _ReceiptLocation
            End Get
            Set(Value As Long)
                _ReceiptLocation = Value
            End Set
        End Property

        Friend _ReceiptLocationName As String = String.Empty
        ''' <summary>
        ''' Reads "" until the Friend field is assigned, even when ReceiptLocation is non-zero.
        ''' </summary>
        Public Overridable ReadOnly Property ReceiptLocationName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ReceiptLocationName
            Get
                Return _ReceiptLocationName
            End Get
        End Property

        ''' <summary>
        ''' Source and destination are independent fields. No check here stops them from being
        ''' equal.
        ''' </summary>
        Friend _SourceTransferLocation As Long
        Public Overridable Property SourceTransferLocation() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.SourceTransferLocation
            Get
                Return _SourceTransferLocation
            End Get
            Set(Value As Long)
                _SourceTransferLocation = Value
            End Set
        End Property

        Friend _DestinationTransferLocation As Long
        Public Overridable Property DestinationTransferLocation() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.DestinationTransferLocation
            Get
                Return _DestinationTransferLocation
            End Get
            Set(Value As Long)
                _DestinationTransferLocation = Value
            End Set
        End Property

        Friend _DestinationTransferLocationName As String = String.Empty
        Public Overridable ReadOnly Property DestinationTransferLocationName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.DestinationTransferLocationName
            Get
                Return _DestinationTransferLocationName
            End Get
        End Property

        Friend _SourceTransferLocationName As String = String.Empty
        Public Overridable ReadOnly Property SourceTransferLocationName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.SourceTransferLocationName
            Get
                Return _SourceTransferLocationName
            End Get
        End Property

        ''' <summary>
        ''' AdjustmentLocation, like the other location ids, exists only on this instance and is not
        ''' written to the Getter store.
        ''' </summary>
        Friend _AdjustmentLocation As Long
        Public Overridable Property AdjustmentLocation() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AdjustmentLocation
            Get
                Return _AdjustmentLocation
            End Get
            Set(Value As Long)
                _AdjustmentLocation = Value
            End Set
        End Property

        Friend _AdjustmentLocationName As String = String.Empty
        Public Overridable ReadOnly Property AdjustmentLocationName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AdjustmentLocationName
            Get
                Return _AdjustmentLocationName
            End Get
        End Property

        ''' <summary>
        ''' Defaults to Date.MinValue (the first day of year 1) when never assigned, because Date is
        ''' a value type.
        ''' </summary>
        Friend _TransactionDate As Date
        Public Overridable Property TransactionDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.TransactionDate
            Get
                Return _TransactionDate
            End Get
            Set(Value As Date)
                _TransactionDate = Value
            End Set
        End Property

        Friend _TransactionQuantity As Decimal
        ''' <summary>
        ''' Decimal, whereas ProcuredQuantity and AvailableQuantity are Long. A transaction quantity
        ''' of 2.5 is kept as is here, but converting it with CLng gives 2, because VB rounds halves
        ''' to the even number.
        ''' </summary>
        Public Overridable Property TransactionQuantity() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.TransactionQuantity
            Get
                Return _TransactionQuantity
            End Get
            Set(Value As Decimal)
                _TransactionQuantity = Value
            End Set
        End Property

        Friend _ReceiptQuantity As Decimal
        ''' <summary>
        ''' Also Decimal, so the same rounding applies if it is later compared with or copied into a
        ''' Long quantity.
        ''' </summary>
        Public Overridable Property ReceiptQuantity() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ReceiptQuantity
            Get
                Return _ReceiptQuantity
            End Get
            Set(Value As Decimal)
                _ReceiptQuantity = Value
            End Set
        End Property

        ''' <summary>
        ''' AdjustmentReasonCodeValue is a plain string, not an ICode object like the status and
        ''' type codes. No lookup or validation happens on assignment.
        ''' </summary>
        Friend _AdjustmentReasonCodeValue As String = String.Empty
        Public Overridable Property AdjustmentReasonCodeValue() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AdjustmentReasonCodeValue
            Get
                Return _AdjustmentReasonCodeValue
            End Get
            Set(Value As String)
                _AdjustmentReasonCodeValue = Value
            End Set
        End Property

        Friend _AdjustmentComment As String = String.Empty
        Public Overridable Property AdjustmentComment() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AdjustmentComment
            Get
                Return _AdjustmentComment
            End Get
            Set(Value As String)
                _AdjustmentComment = Value
            End Set
        End Property

        ''' <summary>
        ''' AutoCreateReceipt is a Friend Boolean that defaults to False. It is read only through
        ''' this property here; no shown code acts on it.
        ''' </summary>
        Friend _AutoCreateReceipt As Boolean
        Public Overridable Property AutoCreateReceipt() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AutoCreateReceipt
            Get
                Return _AutoCreateReceipt
            End Get
            Set(Value As Boolean)
                _AutoCreateReceipt = Value
            End Set
        End Property

        Friend _TotalValue As Double
        ''' <summary>
        ''' Double, unlike the Decimal credit fields below. Sums mixing the two need a conversion,
        ''' and Double may not hold currency amounts exactly.
        ''' </summary>
        Public Overridable ReadOnly Property TotalValue() As Double Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.TotalValue
            Get
                Return _TotalValue
            End Get
        End Property

        Friend _AllocatedCreditPercent As Decimal
        ''' <summary>
        ''' The four credit values are read-only Decimals that default to 0. Their only writers are
        ''' assignments to the Friend fields from within the assembly.
        ''' </summary>
        Public Overridable ReadOnly Property AllocatedCreditPercent() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AllocatedCreditPercent
            Get
                Return _AllocatedCreditPercent
            End Get
        End Property

        Friend _AvailableCreditPercent As Decimal
        Public Overridable ReadOnly Property AvailableCreditPercent() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AvailableCreditPercent
            Get
                Return _AvailableCreditPercent
            End Get
        End Property

        Friend _AllocatedCreditAmount As Decimal
        Public Overridable ReadOnly Property AllocatedCreditAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AllocatedCreditAmount
            Get
                Return _AllocatedCreditAmount
            End Get
        End Property

        Friend _AvailableCreditAmount As Decimal
        Public Overridable ReadOnly Property AvailableCreditAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.AvailableCreditAmount
            Get
                Return _AvailableCreditAmount
            End Get
        End Property

        Public Overridable Property ApprovedFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ApprovedFlag
            Get
                Return Getter("ApprovedFlag")
            End Get
            Set(Value As Boolean)
                Setter("ApprovedFlag", Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ActiveFlag
            Get
                Return Getter("ActiveFlag")
            End Get
            Set(Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable Property PrimarySearchGroup() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.PrimarySearchGroup
            Get
                Return Getter("PrimarySearchGroup")
            End Get
            Set(Value As String)
                Setter("PrimarySearchGroup", Value)
            End Set
        End Property

        ''' <summary>
        ''' ProcurementCredits returns the collection stored under the "ProcurementCredits" key. It
        ''' has no setter, so the collection object itself cannot be replaced through this property.
        ''' </summary>
        Public Overridable ReadOnly Property ProcurementCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredits Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ProcurementCredits
            Get
                Return Getter("ProcurementCredits")
            End Get
        End Property

        Public Overridable Property FundRaisingEventMasterId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.FundRaisingEventMasterId
            Get
                Return Getter("FundRaisingEventMasterId")
            End Get
            Set(Value As Long)
                Setter("FundRaisingEventMasterId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property EventMasterInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.EventMasterInfo
            Get
                Return Getter("EventMasterInfo")
            End Get
        End Property

        ''' <summary>
        ''' Holds an ICode object rather than text. The companion ProcurementStatusCodeString
        ''' property reads and writes the same key in string form.
        ''' </summary>
        Public Overridable Property ProcurementStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ProcurementStatusCode
            Get
                Return Getter("ProcurementStatusCode")
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("ProcurementStatusCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Not Overridable and not part of the interface, so it is reachable only through this
        ''' class type. It is also absent from PropertyDescriptors.
        ''' </summary>
        Public Property ProcurementStatusCodeString() As String
            Get
                ' Calls the Getter overload that takes True for the same "ProcurementStatusCode"
                ' key; its result is returned as this property's String.
                Return Getter("ProcurementStatusCode", True)
            End Get
            Set(Value As String)
                ' Looks up Value through List on the code object currently held, converts the
                ' match with ToCodeObject, and assigns it through ProcurementStatusCode, so the
                ' write still goes through Setter.
                ProcurementStatusCode = ProcurementStatusCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property PromisedDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.PromisedDate
            Get
                Return Getter("PromisedDate")
            End Get
            Set(Value As Date)
                Setter("PromisedDate", Value)
            End Set
        End Property

        Public Overridable Property ProcurementTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.ProcurementTypeCode
            Get
                Return Getter("ProcurementTypeCode")
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("ProcurementTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String companion of ProcurementTypeCode, built the same way as
        ''' ProcurementStatusCodeString and likewise missing from the interface and descriptor list.
        ''' </summary>
        Public Property ProcurementTypeCodeString() As String
            Get
                Return Getter("ProcurementTypeCode", True)
            End Get
            Set(Value As String)
                ' Reads the current ProcurementTypeCode first, so the lookup of Value starts from
                ' the code object stored at the moment of assignment.
                ProcurementTypeCode = ProcurementTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Function GetProcurementLocations() As ArrayList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.GetProcurementLocations
            ' Calling this implementation always throws NotImplementedException. Because the
            ' method is Overridable, working behavior has to come from an override.
            Throw New NotImplementedException(" GetProcurementLocations is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateReceipt(IsReceiptAfterTransfer As Boolean) As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.CreateReceipt
            ' The IsReceiptAfterTransfer argument is never read here; the call throws before
            ' anything else happens.
            Throw New NotImplementedException(" CreateReceipt is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateAdjustment() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.CreateAdjustment
            ' Throws on every call; nothing in this class reads AdjustmentLocation,
            ' AdjustmentReasonCodeValue or AdjustmentComment.
            Throw New NotImplementedException(" CreateAdjustment is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateTransfer() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.CreateTransfer
            ' Throws on every call; nothing in this class reads SourceTransferLocation or
            ' DestinationTransferLocation.
            Throw New NotImplementedException(" CreateTransfer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CopyProcurement(SourceProcurementId As Long) As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.CopyProcurement
            ' SourceProcurementId is never used here; the call throws before reaching any copy
            ' logic.
            Throw New NotImplementedException(" CopyProcurement is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub RefreshAllocatedCredit() Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement.RefreshAllocatedCredit
            ' Throws, so in this class the allocated and available credit fields are never
            ' recomputed and keep whatever values were assigned to them.
            Throw New NotImplementedException(" RefreshAllocatedCredit is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Builds descriptors for data binding, ordered by the names below. It is Shared, so
        ''' callers need no instance, and Overloads lets it sit beside any base member of the same
        ''' name.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Dim ar(28) makes 29 slots (indexes 0 to 28), one for each Getter-backed scalar
            ' property. Adding a property here means raising the bound; writing ar(29) without
            ' doing so throws IndexOutOfRangeException.
            Dim ar(28) As String
            ar(0) = "FundRaisingProcurementId"
            ar(1) = "OrganizationId"
            ar(2) = "OrganizationUnitId"
            ar(3) = "ProcurementName"
            ar(4) = "Description"
            ar(5) = "Restriction"
            ar(6) = "FairMarketValue"
            ar(7) = "ProcuredQuantity"
            ar(8) = "AvailableQuantity"
            ar(9) = "CertificateFlag"
            ar(10) = "CreateCertificateFlag"
            ar(11) = "CertificateExpirationDate"
            ar(12) = "ImageUrl"
            ar(13) = "AddedBy"
            ar(14) = "AddedOn"
            ar(15) = "ChangedBy"
            ar(16) = "ChangedOn"
            ar(17) = "ConcurrencyId"
            ar(18) = "PromisedQuantity"
            ar(19) = "FundRaisingEventTaskId"
            ar(20) = "TangibleFlag"
            ar(21) = "FundRaisingEventDetailId"
            ar(22) = "ApprovedFlag"
            ar(23) = "ActiveFlag"
            ar(24) = "PrimarySearchGroup"
            ar(25) = "FundRaisingEventMasterId"
            ar(26) = "ProcurementStatusCode"
            ar(27) = "PromisedDate"
            ar(28) = "ProcurementTypeCode"
            ' A single-element filter array holding BindableAttribute(True), passed along with the
            ' type when properties are fetched.
            Dim at(0) As Attribute
            at(0) = New System.ComponentModel.BindableAttribute(True)
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection
            ' Descriptors come from the type that GetAPITypeForInterface returns for
            ' IFundRaisingProcurement, not from GetType(FundRaisingProcurement). TypeCache then
            ' performs the lookup with the attribute filter.
            pdc = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement)), at)
            ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
            ' first, in array order, and the rest after them in alphabetical order. A name with no
            ' matching descriptor is skipped.
            Return pdc.Sort(ar)
        End Function

    End Class
End Namespace
