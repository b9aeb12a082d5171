' Wraps one advertising-detail record as a typed business object, and is compiled only when the
' REPORTGEN symbol is not defined. Most properties are typed views over named fields held by the
' BusinessObject base. Getters pass the field name to Getter and convert the result with CStr,
' CDec, CLng, CDate, CBool or CType, and setters hand the value to Setter under the same name.
' Each ICode field has a String companion that reads the same field with Getter's second argument
' set to True and writes by resolving the text through the code's List. A few values live in
' Friend fields instead of the base store. The shared PropertyDescriptors returns the bindable
' properties in a fixed column order.
#If Not REPORTGEN Then

Imports System.ComponentModel
Imports CALNENIX.Shared
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Generated.OrderInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo

Namespace OrderInfo

    ''' <summary>
    ''' The Serializable attribute works with the serialization constructor below so that instances
    ''' can pass through a formatter. The Description attribute gives component-model consumers the
    ''' display text "Order Advertising Detail". ContainerType ties the class to the
    ''' OrderAdvertisingDetails collection type.
    ''' </summary>
    <Serializable()> <Description("Order Advertising Detail")> Public Class OrderAdvertisingDetail

        Inherits BusinessObject
        Implements IOrderAdvertisingDetail

        ''' <summary>
        ''' These Friend fields are assigned by other code in the same assembly rather than through
        ''' Setter, so they sit outside the base field store. OrderDate, ProductCodeString,
        ''' ProductTypeCodeString, IsParentUpdate and AllowAdDateSet read them. None of those five
        ''' property names appears in the PropertyDescriptors column list.
        ''' </summary>
        Friend _OrderDate As Date
        ''' <summary>
        ''' Both code strings start as String.Empty rather than Nothing, so their read-only
        ''' properties return an empty string until assembly code assigns them. _OrderDate starts at
        ''' the default Date value.
        ''' </summary>
        Friend _ProductCodeString As String = String.Empty
        Friend _ProductTypeCodeString As String = String.Empty
        Friend _IsParentUpdate As Boolean
        Friend _AllowAdDateSet As Boolean

#Region "Constructors"

        ''' <summary>
        ''' The parameterless form relies entirely on the base constructor's defaults and supplies
        ''' no container, row or schema.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' This overload passes Nothing as the row, so the object is tied to its collection without
        ''' a DataRow being handed to the base.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New( Container, Nothing )
        End Sub

        ''' <summary>
        ''' The collection and DataRow are handed to the base unchanged. How Getter and Setter then
        ''' reach the row's values is decided by the base.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New( Container, Row )
        End Sub

        ''' <summary>
        ''' This overload builds against a schema instead of a collection or row. What the schema
        ''' supplies is up to the base.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the deserialization signature that the runtime formatter calls when the base
        ''' implements ISerializable. It forwards the stored state to the base untouched, so
        ''' removing it would stop such instances from deserializing.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Overrides the base member so the container type reported for this class is
        ''' OrderAdvertisingDetails rather than whatever the base would give.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(OrderAdvertisingDetails)
            End Get
        End Property

#End Region

#Region " Variables and Properties "

        ''' <summary>
        ''' This is the pattern for every field property below. The string literal passed to Getter
        ''' and Setter must match the field name the base knows, and the property name must match
        ''' its entry in the PropertyDescriptors column list, or the property drops out of the fixed
        ''' ordering.
        ''' </summary>
        Public Overridable Property OrderNumber() As String Implements IOrderAdvertisingDetail.OrderNumber
            Get
                Return CStr(Getter("OrderNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' CDec turns a Nothing result into 0, while an object that cannot convert to Decimal
        ''' raises InvalidCastException. The line number is therefore a Decimal, not an integer
        ''' type.
        ''' </summary>
        Public Overridable Property OrderLineNumber() As Decimal Implements IOrderAdvertisingDetail.OrderLineNumber
            Get
                Return CDec(Getter("OrderLineNumber"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements IOrderAdvertisingDetail.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IOrderAdvertisingDetail.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' AdTypeCode, AdSizeCode and the next two ad codes are plain strings, unlike the
        ''' ICode-typed fields. They have no String companion and no List lookup.
        ''' </summary>
        Public Overridable Property AdTypeCode() As String Implements IOrderAdvertisingDetail.AdTypeCode
            Get
                Return CStr(Getter("AdTypeCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AdTypeCode", Value)
            End Set
        End Property

        Public Overridable Property AdSizeCode() As String Implements IOrderAdvertisingDetail.AdSizeCode
            Get
                Return CStr(Getter("AdSizeCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AdSizeCode", Value)
            End Set
        End Property

        Public Overridable Property AdColorWebmediaCode() As String Implements IOrderAdvertisingDetail.AdColorWebmediaCode
            Get
                Return CStr(Getter("AdColorWebmediaCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AdColorWebmediaCode", Value)
            End Set
        End Property

        Public Overridable Property AdPremiumPositionCode() As String Implements IOrderAdvertisingDetail.AdPremiumPositionCode
            Get
                Return CStr(Getter("AdPremiumPositionCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AdPremiumPositionCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' CBool turns a Nothing result into False, so an unset flag reads as False rather than
        ''' failing. The same holds for PsaAdFlag, CreditsFulfillFreqFlag and MasterProductFlag.
        ''' </summary>
        Public Overridable Property HouseAdFlag() As Boolean Implements IOrderAdvertisingDetail.HouseAdFlag
            Get
                Return CBool(Getter("HouseAdFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("HouseAdFlag", Value)
            End Set
        End Property

        Public Overridable Property PsaAdFlag() As Boolean Implements IOrderAdvertisingDetail.PsaAdFlag
            Get
                Return CBool(Getter("PsaAdFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("PsaAdFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' CLng turns Nothing into 0 and rounds fractions with banker's rounding. For example, a
        ''' stored 2.5 reads as 2 and 3.5 reads as 4. SupplementSeq, LinkedProductId and the other
        ''' Long fields behave the same way.
        ''' </summary>
        Public Overridable Property IssueSeq() As Long Implements IOrderAdvertisingDetail.IssueSeq
            Get
                Return CLng(Getter("IssueSeq"))
            End Get
            Set(ByVal Value As Long)
                Setter("IssueSeq", Value)
            End Set
        End Property

        Public Overridable Property SupplementSeq() As Long Implements IOrderAdvertisingDetail.SupplementSeq
            Get
                Return CLng(Getter("SupplementSeq"))
            End Get
            Set(ByVal Value As Long)
                Setter("SupplementSeq", Value)
            End Set
        End Property

        Public Overridable Property IssueDescription() As String Implements IOrderAdvertisingDetail.IssueDescription
            Get
                Return CStr(Getter("IssueDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("IssueDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' CDate maps a Nothing result to Date.MinValue. Code that tests whether a date is unset
        ''' therefore has to compare against that value, not against Nothing.
        ''' </summary>
        Public Overridable Property IssueDate() As Date Implements IOrderAdvertisingDetail.IssueDate
            Get
                Return CDate(Getter("IssueDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("IssueDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' LinkedProductId through LinkedProductTypeCode describe a linked product as separate
        ''' fields. LinkedProductInfo, further down, reads an IProduct under its own field name, and
        ''' this class does nothing to keep the two in step.
        ''' </summary>
        Public Overridable Property LinkedProductId() As Long Implements IOrderAdvertisingDetail.LinkedProductId
            Get
                Return CLng(Getter("LinkedProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("LinkedProductId", Value)
            End Set
        End Property

        Public Overridable Property LinkedProductSubsystem() As String Implements IOrderAdvertisingDetail.LinkedProductSubsystem
            Get
                Return CStr(Getter("LinkedProductSubsystem"))
            End Get
            Set(ByVal Value As String)
                Setter("LinkedProductSubsystem", Value)
            End Set
        End Property

        Public Overridable Property LinkedParentProduct() As String Implements IOrderAdvertisingDetail.LinkedParentProduct
            Get
                Return CStr(Getter("LinkedParentProduct"))
            End Get
            Set(ByVal Value As String)
                Setter("LinkedParentProduct", Value)
            End Set
        End Property

        Public Overridable Property LinkedProductCode() As String Implements IOrderAdvertisingDetail.LinkedProductCode
            Get
                Return CStr(Getter("LinkedProductCode"))
            End Get
            Set(ByVal Value As String)
                Setter("LinkedProductCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the first ICode-typed field. CType passes Nothing through unchanged but raises
        ''' InvalidCastException if Getter returns an object that does not implement ICode.
        ''' </summary>
        Public Overridable Property LinkedProductTypeCode() As ICode Implements IOrderAdvertisingDetail.LinkedProductTypeCode
            Get
                Return CType(Getter("LinkedProductTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("LinkedProductTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The getter reads the same field as LinkedProductTypeCode, but with Getter's second
        ''' argument True, and casts with CStr. The setter reads the current code, looks Value up
        ''' through its List, converts the match with ToCodeObject, and assigns the result through
        ''' the ICode property so the write still reaches Setter. Because it calls the Overridable
        ''' property, a subclass override of LinkedProductTypeCode also changes where this setter
        ''' writes.
        ''' </summary>
        Public Property LinkedProductTypeCodeString() As String Implements IOrderAdvertisingDetail.LinkedProductTypeCodeString
            Get
                Return CStr(Getter("LinkedProductTypeCode", True))
            End Get
            Set(ByVal Value As String)
                LinkedProductTypeCode = LinkedProductTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property PositionRequest() As String Implements IOrderAdvertisingDetail.PositionRequest
            Get
                Return CStr(Getter("PositionRequest"))
            End Get
            Set(ByVal Value As String)
                Setter("PositionRequest", Value)
            End Set
        End Property

        Public Overridable Property SpecialInstructions() As String Implements IOrderAdvertisingDetail.SpecialInstructions
            Get
                Return CStr(Getter("SpecialInstructions"))
            End Get
            Set(ByVal Value As String)
                Setter("SpecialInstructions", Value)
            End Set
        End Property

        Public Overridable Property SectionCode() As ICode Implements IOrderAdvertisingDetail.SectionCode
            Get
                Return CType(Getter("SectionCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("SectionCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This follows the same text-to-code round trip as LinkedProductTypeCodeString. The text
        ''' is resolved against the List of the SectionCode object read just before the assignment,
        ''' not by any lookup in this class.
        ''' </summary>
        Public Property SectionCodeString() As String Implements IOrderAdvertisingDetail.SectionCodeString
            Get
                Return CStr(Getter("SectionCode", True))
            End Get
            Set(ByVal Value As String)
                SectionCode = SectionCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property ReaderServiceCardNumber() As String Implements IOrderAdvertisingDetail.ReaderServiceCardNumber
            Get
                Return CStr(Getter("ReaderServiceCardNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("ReaderServiceCardNumber", Value)
            End Set
        End Property

        Public Overridable Property BoothNumber() As String Implements IOrderAdvertisingDetail.BoothNumber
            Get
                Return CStr(Getter("BoothNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("BoothNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' The percentage is stored as a Decimal with no range check here, so any limits come from
        ''' the base store or from callers.
        ''' </summary>
        Public Overridable Property EarnedPagePercent() As Decimal Implements IOrderAdvertisingDetail.EarnedPagePercent
            Get
                Return CDec(Getter("EarnedPagePercent"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("EarnedPagePercent", Value)
            End Set
        End Property

        Public Overridable Property BleedInstructions() As String Implements IOrderAdvertisingDetail.BleedInstructions
            Get
                Return CStr(Getter("BleedInstructions"))
            End Get
            Set(ByVal Value As String)
                Setter("BleedInstructions", Value)
            End Set
        End Property

        ''' <summary>
        ''' The advertisement id is a Long field. Advertisement, further down, reads an
        ''' IAdvertisement under a separate field name, and this class does not derive one from the
        ''' other.
        ''' </summary>
        Public Overridable Property AdvertisementId() As Long Implements IOrderAdvertisingDetail.AdvertisementId
            Get
                Return CLng(Getter("AdvertisementId"))
            End Get
            Set(ByVal Value As Long)
                Setter("AdvertisementId", Value)
            End Set
        End Property

        Public Overridable Property WebDeliveryMethodCode() As ICode Implements IOrderAdvertisingDetail.WebDeliveryMethodCode
            Get
                Return CType(Getter("WebDeliveryMethodCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("WebDeliveryMethodCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' A text value must resolve through WebDeliveryMethodCode.List for ToCodeObject to produce
        ''' the code that is stored. The companion getter uses the second Getter argument like the
        ''' others.
        ''' </summary>
        Public Property WebDeliveryMethodCodeString() As String Implements IOrderAdvertisingDetail.WebDeliveryMethodCodeString
            Get
                Return CStr(Getter("WebDeliveryMethodCode", True))
            End Get
            Set(ByVal Value As String)
                WebDeliveryMethodCode = WebDeliveryMethodCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property RedirectUrl() As String Implements IOrderAdvertisingDetail.RedirectUrl
            Get
                Return CStr(Getter("RedirectUrl"))
            End Get
            Set(ByVal Value As String)
                Setter("RedirectUrl", Value)
            End Set
        End Property

        Public Overridable Property AdvertisementText() As String Implements IOrderAdvertisingDetail.AdvertisementText
            Get
                Return CStr(Getter("AdvertisementText"))
            End Get
            Set(ByVal Value As String)
                Setter("AdvertisementText", Value)
            End Set
        End Property

        Public Overridable Property AdvertisementStatusCode() As ICode Implements IOrderAdvertisingDetail.AdvertisementStatusCode
            Get
                Return CType(Getter("AdvertisementStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AdvertisementStatusCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Setting this companion always routes through AdvertisementStatusCode, so the same Setter
        ''' call and field name apply whether a caller assigns text or an ICode.
        ''' </summary>
        Public Property AdvertisementStatusCodeString() As String Implements IOrderAdvertisingDetail.AdvertisementStatusCodeString
            Get
                Return CStr(Getter("AdvertisementStatusCode", True))
            End Get
            Set(ByVal Value As String)
                AdvertisementStatusCode = AdvertisementStatusCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property NewReuseCode() As ICode Implements IOrderAdvertisingDetail.NewReuseCode
            Get
                Return CType(Getter("NewReuseCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("NewReuseCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The same companion pattern applies to NewReuseCode: text in, code object out through the
        ''' code's List.
        ''' </summary>
        Public Property NewReuseCodeString() As String Implements IOrderAdvertisingDetail.NewReuseCodeString
            Get
                Return CStr(Getter("NewReuseCode", True))
            End Get
            Set(ByVal Value As String)
                NewReuseCode = NewReuseCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' SignatureDate and the art, copy and camera-ready dates that follow each map to their own
        ''' field. This class does no ordering check between due and received dates, so a received
        ''' date before its due date is stored as given.
        ''' </summary>
        Public Overridable Property SignatureDate() As Date Implements IOrderAdvertisingDetail.SignatureDate
            Get
                Return CDate(Getter("SignatureDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("SignatureDate", Value)
            End Set
        End Property

        Public Overridable Property ArtDueDate() As Date Implements IOrderAdvertisingDetail.ArtDueDate
            Get
                Return CDate(Getter("ArtDueDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("ArtDueDate", Value)
            End Set
        End Property

        Public Overridable Property ArtReceivedDate() As Date Implements IOrderAdvertisingDetail.ArtReceivedDate
            Get
                Return CDate(Getter("ArtReceivedDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("ArtReceivedDate", Value)
            End Set
        End Property

        Public Overridable Property CopyDueDate() As Date Implements IOrderAdvertisingDetail.CopyDueDate
            Get
                Return CDate(Getter("CopyDueDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("CopyDueDate", Value)
            End Set
        End Property

        Public Overridable Property CameraReadyDueDate() As Date Implements IOrderAdvertisingDetail.CameraReadyDueDate
            Get
                Return CDate(Getter("CameraReadyDueDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("CameraReadyDueDate", Value)
            End Set
        End Property

        Public Overridable Property CameraReadyReceivedDate() As Date Implements IOrderAdvertisingDetail.CameraReadyReceivedDate
            Get
                Return CDate(Getter("CameraReadyReceivedDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("CameraReadyReceivedDate", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IOrderAdvertisingDetail.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        Public Overridable Property ProofSheetSentDate() As Date Implements IOrderAdvertisingDetail.ProofSheetSentDate
            Get
                Return CDate(Getter("ProofSheetSentDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("ProofSheetSentDate", Value)
            End Set
        End Property

        Public Overridable Property TearSheetSentDate() As Date Implements IOrderAdvertisingDetail.TearSheetSentDate
            Get
                Return CDate(Getter("TearSheetSentDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("TearSheetSentDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Tear sheet quantities are Decimal rather than whole numbers, so a fractional value
        ''' passes through unchanged. CDec turns Nothing into 0.
        ''' </summary>
        Public Overridable Property AdvertiserTearSheetQuantity() As Decimal Implements IOrderAdvertisingDetail.AdvertiserTearSheetQuantity
            Get
                Return CDec(Getter("AdvertiserTearSheetQuantity"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("AdvertiserTearSheetQuantity", Value)
            End Set
        End Property

        Public Overridable Property AgencyTearSheetQuantity() As Decimal Implements IOrderAdvertisingDetail.AgencyTearSheetQuantity
            Get
                Return CDec(Getter("AgencyTearSheetQuantity"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("AgencyTearSheetQuantity", Value)
            End Set
        End Property

        Public Overridable Property InvoiceRuleCode() As ICode Implements IOrderAdvertisingDetail.InvoiceRuleCode
            Get
                Return CType(Getter("InvoiceRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("InvoiceRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The invoice rule text is resolved through InvoiceRuleCode.List like the other
        ''' companions. AvailableToInvoiceDate, below, is a separate plain Date field.
        ''' </summary>
        Public Property InvoiceRuleCodeString() As String Implements IOrderAdvertisingDetail.InvoiceRuleCodeString
            Get
                Return CStr(Getter("InvoiceRuleCode", True))
            End Get
            Set(ByVal Value As String)
                InvoiceRuleCode = InvoiceRuleCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property AvailableToInvoiceDate() As Date Implements IOrderAdvertisingDetail.AvailableToInvoiceDate
            Get
                Return CDate(Getter("AvailableToInvoiceDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("AvailableToInvoiceDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields from AddedBy through ConcurrencyId have no setter and never call
        ''' Setter, so their values only arrive through the base store. Callers cannot change them
        ''' through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IOrderAdvertisingDetail.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderAdvertisingDetail.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderAdvertisingDetail.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderAdvertisingDetail.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is exposed read-only as a Long. This class never writes it and leaves its
        ''' upkeep to the base store.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderAdvertisingDetail.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overridable Property AdvertisementTypeCode() As ICode Implements IOrderAdvertisingDetail.AdvertisementTypeCode
            Get
                Return CType(Getter("AdvertisementTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AdvertisementTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the companion for AdvertisementTypeCode. As with the others, the setter reads
        ''' the current code object before assigning the converted one.
        ''' </summary>
        Public Property AdvertisementTypeCodeString() As String Implements IOrderAdvertisingDetail.AdvertisementTypeCodeString
            Get
                Return CStr(Getter("AdvertisementTypeCode", True))
            End Get
            Set(ByVal Value As String)
                AdvertisementTypeCode = AdvertisementTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property CreditsFulfillFreqFlag() As Boolean Implements IOrderAdvertisingDetail.CreditsFulfillFreqFlag
            Get
                Return CBool(Getter("CreditsFulfillFreqFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CreditsFulfillFreqFlag", Value)
            End Set
        End Property

        Public Overridable Property InsertionOrderNumber() As String Implements IOrderAdvertisingDetail.InsertionOrderNumber
            Get
                Return CStr(Getter("InsertionOrderNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("InsertionOrderNumber", Value)
            End Set
        End Property

        Public Overridable Property DigitalFileReceivedDate() As Date Implements IOrderAdvertisingDetail.DigitalFileReceivedDate
            Get
                Return CDate(Getter("DigitalFileReceivedDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("DigitalFileReceivedDate", Value)
            End Set
        End Property

        Public Overridable Property CopyReceivedDate() As Date Implements IOrderAdvertisingDetail.CopyReceivedDate
            Get
                Return CDate(Getter("CopyReceivedDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("CopyReceivedDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' AgencyMasterCustomerID is a String while AgencySubCustomerID is an Integer.
        ''' AgencyCustomerInfo reads a related ICustomer under a separate field name.
        ''' </summary>
        Public Overridable Property AgencyMasterCustomerID() As String Implements IOrderAdvertisingDetail.AgencyMasterCustomerID
            Get
                Return CStr(Getter("AgencyMasterCustomerID"))
            End Get
            Set(ByVal Value As String)
                Setter("AgencyMasterCustomerID", Value)
            End Set
        End Property

        ''' <summary>
        ''' CInt raises OverflowException if the stored value falls outside the Integer range. For
        ''' example, 3000000000 fails here even though a Long property would accept it. Fractions
        ''' round as with CLng.
        ''' </summary>
        Public Overridable Property AgencySubCustomerID() As Integer Implements IOrderAdvertisingDetail.AgencySubCustomerID
            Get
                Return CInt(Getter("AgencySubCustomerID"))
            End Get
            Set(ByVal Value As Integer)
                Setter("AgencySubCustomerID", Value)
            End Set
        End Property

        ''' <summary>
        ''' This returns the Friend field rather than a base field. The value is therefore untouched
        ''' by Setter or by the row, and is only as current as the last assignment from assembly
        ''' code.
        ''' </summary>
        Public Overridable ReadOnly Property OrderDate() As Date Implements IOrderAdvertisingDetail.OrderDate
            Get
                Return _OrderDate
            End Get
        End Property

        ''' <summary>
        ''' This returns the Friend string, which stays String.Empty until assigned.
        ''' ProductTypeCodeString below behaves the same way, and neither has a setter.
        ''' </summary>
        Public Overridable ReadOnly Property ProductCodeString() As String Implements IOrderAdvertisingDetail.ProductCodeString
            Get
                Return _ProductCodeString
            End Get
        End Property

        Public Overridable ReadOnly Property ProductTypeCodeString() As String Implements IOrderAdvertisingDetail.ProductTypeCodeString
            Get
                Return _ProductTypeCodeString
            End Get
        End Property

        ''' <summary>
        ''' FrequencyCreditQuantity is a Long, so a fractional stored value rounds under CLng's
        ''' banker's rounding when read.
        ''' </summary>
        Public Overridable Property FrequencyCreditQuantity() As Long Implements IOrderAdvertisingDetail.FrequencyCreditQuantity
            Get
                Return CLng(Getter("FrequencyCreditQuantity"))
            End Get
            Set(ByVal Value As Long)
                Setter("FrequencyCreditQuantity", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is a read-only related object. Getter is asked for the AdvertisingAdSize field and
        ''' the result is cast to IAdvertisingAdSize, so a wrong type raises InvalidCastException
        ''' while Nothing is returned as is.
        ''' </summary>
        Public Overridable ReadOnly Property AdvertisingAdSize() As IAdvertisingAdSize Implements IOrderAdvertisingDetail.AdvertisingAdSize
            Get
                Return CType(Getter("AdvertisingAdSize"), IAdvertisingAdSize)
            End Get
        End Property

        Public Overridable Property DirectoryName() As String Implements IOrderAdvertisingDetail.DirectoryName
            Get
                Return CStr(Getter("DirectoryName"))
            End Get
            Set(ByVal Value As String)
                Setter("DirectoryName", Value)
            End Set
        End Property

        Public Overridable Property DigitalFileDueDate() As Date Implements IOrderAdvertisingDetail.DigitalFileDueDate
            Get
                Return CDate(Getter("DigitalFileDueDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("DigitalFileDueDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' AdSizePercent is a Decimal field. This class does not tie it to AdSizeCode or
        ''' AdvertisingAdSize.
        ''' </summary>
        Public Overridable Property AdSizePercent() As Decimal Implements IOrderAdvertisingDetail.AdSizePercent
            Get
                Return CDec(Getter("AdSizePercent"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("AdSizePercent", Value)
            End Set
        End Property

        ''' <summary>
        ''' This uses the same related-object pattern as AdvertisingAdSize. The cast fails with
        ''' InvalidCastException if Getter returns something that is not an IAdvertisement.
        ''' </summary>
        Public Overridable ReadOnly Property Advertisement() As IAdvertisement Implements IOrderAdvertisingDetail.Advertisement
            Get
                Return CType(Getter("Advertisement"), IAdvertisement)
            End Get
        End Property

        ''' <summary>
        ''' This is an in-memory flag backed by _IsParentUpdate. Setting it calls no Setter, so the
        ''' change does not go through the base field store.
        ''' </summary>
        Public Overridable Property IsParentUpdate() As Boolean Implements IOrderAdvertisingDetail.IsParentUpdate
            Get
                Return _IsParentUpdate
            End Get
            Set(ByVal Value As Boolean)
                _IsParentUpdate = Value
            End Set
        End Property

        ''' <summary>
        ''' AdDate writes straight through Setter. AllowAdDateSet, below, is only a stored flag, and
        ''' this setter does not consult it.
        ''' </summary>
        Public Overridable Property AdDate() As Date Implements IOrderAdvertisingDetail.AdDate
            Get
                Return CDate(Getter("AdDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("AdDate", Value)
            End Set
        End Property

        Public Overridable Property PageOrientationCode() As ICode Implements IOrderAdvertisingDetail.PageOrientationCode
            Get
                Return CType(Getter("PageOrientationCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("PageOrientationCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Text for the page orientation is resolved through PageOrientationCode.List, and the code
        ''' object is then stored via the ICode property.
        ''' </summary>
        Public Property PageOrientationCodeString() As String Implements IOrderAdvertisingDetail.PageOrientationCodeString
            Get
                Return CStr(Getter("PageOrientationCode", True))
            End Get
            Set(ByVal Value As String)
                PageOrientationCode = PageOrientationCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property PagePositionCode() As ICode Implements IOrderAdvertisingDetail.PagePositionCode
            Get
                Return CType(Getter("PagePositionCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("PagePositionCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' PagePositionCodeString follows the same pattern, resolving its text through
        ''' PagePositionCode.List.
        ''' </summary>
        Public Property PagePositionCodeString() As String Implements IOrderAdvertisingDetail.PagePositionCodeString
            Get
                Return CStr(Getter("PagePositionCode", True))
            End Get
            Set(ByVal Value As String)
                PagePositionCode = PagePositionCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property AdvertisingRateCardYearCode() As ICode Implements IOrderAdvertisingDetail.AdvertisingRateCardYearCode
            Get
                Return CType(Getter("AdvertisingRateCardYearCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AdvertisingRateCardYearCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The rate card year is an ICode like the other code fields, so a year written as text
        ''' still has to resolve through AdvertisingRateCardYearCode.List.
        ''' </summary>
        Public Property AdvertisingRateCardYearCodeString() As String Implements IOrderAdvertisingDetail.AdvertisingRateCardYearCodeString
            Get
                Return CStr(Getter("AdvertisingRateCardYearCode", True))
            End Get
            Set(ByVal Value As String)
                AdvertisingRateCardYearCode = AdvertisingRateCardYearCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' This is backed by _AllowAdDateSet, like IsParentUpdate. Nothing in this class reads it,
        ''' so any effect comes from other code that inspects the property.
        ''' </summary>
        Public Overridable Property AllowAdDateSet() As Boolean Implements IOrderAdvertisingDetail.AllowAdDateSet
            Get
                Return _AllowAdDateSet
            End Get
            Set(ByVal Value As Boolean)
                _AllowAdDateSet = Value
            End Set
        End Property

        Public Overridable Property DirectoryDescription() As String Implements IOrderAdvertisingDetail.DirectoryDescription
            Get
                Return CStr(Getter("DirectoryDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("DirectoryDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' AssociatedProductTypeCode is a plain String, unlike the ICode-typed fields, so no List
        ''' lookup applies to it.
        ''' </summary>
        Public Overridable Property AssociatedProductTypeCode() As String Implements IOrderAdvertisingDetail.AssociatedProductTypeCode
            Get
                Return CStr(Getter("AssociatedProductTypeCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AssociatedProductTypeCode", Value)
            End Set
        End Property

        Public Overridable Property MasterProductFlag() As Boolean Implements IOrderAdvertisingDetail.MasterProductFlag
            Get
                Return CBool(Getter("MasterProductFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("MasterProductFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' StartPage and EndPage are strings, so page values are neither parsed nor compared with
        ''' each other here.
        ''' </summary>
        Public Overridable Property StartPage() As String Implements IOrderAdvertisingDetail.StartPage
            Get
                Return CStr(Getter("StartPage"))
            End Get
            Set(ByVal Value As String)
                Setter("StartPage", Value)
            End Set
        End Property

        Public Overridable Property EndPage() As String Implements IOrderAdvertisingDetail.EndPage
            Get
                Return CStr(Getter("EndPage"))
            End Get
            Set(ByVal Value As String)
                Setter("EndPage", Value)
            End Set
        End Property

        ''' <summary>
        ''' AgencyCustomerInfo is read-only. Getter supplies the object and the result is cast to
        ''' ICustomer.
        ''' </summary>
        Public Overridable ReadOnly Property AgencyCustomerInfo() As ICustomer Implements IOrderAdvertisingDetail.AgencyCustomerInfo
            Get
                Return CType(Getter("AgencyCustomerInfo"), ICustomer)
            End Get
        End Property

        Public Overridable Property WordCount() As Long Implements IOrderAdvertisingDetail.WordCount
            Get
                Return CLng(Getter("WordCount"))
            End Get
            Set(ByVal Value As Long)
                Setter("WordCount", Value)
            End Set
        End Property

        Public Overridable Property ExhibitionCode() As String Implements IOrderAdvertisingDetail.ExhibitionCode
            Get
                Return CStr(Getter("ExhibitionCode"))
            End Get
            Set(ByVal Value As String)
                Setter("ExhibitionCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' ExhibitionCode holds the code string, while ExhibitionInfo reads an IProduct under its
        ''' own field name. This class does not keep the two in step.
        ''' </summary>
        Public Overridable ReadOnly Property ExhibitionInfo() As IProduct Implements IOrderAdvertisingDetail.ExhibitionInfo
            Get
                Return CType(Getter("ExhibitionInfo"), IProduct)
            End Get
        End Property

        ''' <summary>
        ''' LinkedProductInfo uses the same related-object pattern, cast to IProduct. It is
        ''' independent of the LinkedProductId and LinkedProductCode fields above.
        ''' </summary>
        Public Overridable ReadOnly Property LinkedProductInfo() As IProduct Implements IOrderAdvertisingDetail.LinkedProductInfo
            Get
                Return CType(Getter("LinkedProductInfo"), IProduct)
            End Get
        End Property

        Public Overridable Property AdvertisementDescription() As String Implements IOrderAdvertisingDetail.AdvertisementDescription
            Get
                Return CStr(Getter("AdvertisementDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("AdvertisementDescription", Value)
            End Set
        End Property

        Public Overridable Property LinkedSubProductId() As Long Implements IOrderAdvertisingDetail.LinkedSubProductId
            Get
                Return CLng(Getter("LinkedSubProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("LinkedSubProductId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is a shared overload that gives binding code a fixed column order. It asks
        ''' App.TypeCache for the properties of the API type registered for IOrderAdvertisingDetail,
        ''' keeps only those marked Bindable(True), and then sorts them by the names in columns.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The type is resolved through App.GetAPITypeForInterface rather than
            ' GetType(OrderAdvertisingDetail). The descriptors therefore come from whatever class
            ' App maps the interface to, which may be a subclass.
            Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderAdvertisingDetail)), New Attribute() { New BindableAttribute(True)})
            ' These are property names in display order. The ICode entries name the code
            ' properties rather than their String companions. OrderDate, IsParentUpdate,
            ' AllowAdDateSet and the related-object properties are not in this list.
            Dim columns As String() = { "OrderNumber", "OrderLineNumber", "OrganizationId", "OrganizationUnitId", "AdTypeCode", "AdSizeCode", "AdColorWebmediaCode", "AdPremiumPositionCode", "HouseAdFlag", "PsaAdFlag", "IssueSeq", "SupplementSeq", "IssueDescription", "IssueDate", "LinkedProductId", "LinkedProductSubsystem", "LinkedParentProduct", "LinkedProductCode", "LinkedProductTypeCode", "PositionRequest", "SpecialInstructions", "SectionCode", "ReaderServiceCardNumber", "BoothNumber", "EarnedPagePercent", "BleedInstructions", "AdvertisementId", "WebDeliveryMethodCode", "RedirectUrl", "AdvertisementText", "AdvertisementStatusCode", "NewReuseCode", "SignatureDate", "ArtDueDate", "ArtReceivedDate", "CopyDueDate", "CameraReadyDueDate", "CameraReadyReceivedDate", "Comments", "ProofSheetSentDate", "TearSheetSentDate", "AdvertiserTearSheetQuantity", "AgencyTearSheetQuantity", "InvoiceRuleCode", "AvailableToInvoiceDate", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "AdvertisementTypeCode", "CreditsFulfillFreqFlag", "InsertionOrderNumber", "DigitalFileReceivedDate", "CopyReceivedDate", "AgencyMasterCustomerID", "AgencySubCustomerID", "FrequencyCreditQuantity", "DirectoryName", "DigitalFileDueDate", "AdSizePercent", "AdDate", "PageOrientationCode", "PagePositionCode", "AdvertisingRateCardYearCode", "DirectoryDescription", "AssociatedProductTypeCode", "MasterProductFlag", "StartPage", "EndPage", "WordCount", "ExhibitionCode", "AdvertisementDescription", "LinkedSubProductId" }
            ' PropertyDescriptorCollection.Sort puts the descriptors named in columns first, in
            ' the array's order, and then any remaining descriptors in the default sort. For
            ' example, a bindable AdvertisingAdSize would land after LinkedSubProductId. A listed
            ' name with no matching descriptor adds nothing.
            Return props.Sort(columns)
        End Function

#End Region

    End Class

End Namespace

#End If
