' Exposes one membership order-line record as a read-only business object. Every value comes from
' the base BusinessObject through Getter, keyed by field name, and is converted with a VB cast
' function to the type IMembershipInfoView declares. Each code-valued field appears twice: an
' overridable ICode property that implements the interface, and a String companion that calls
' Getter with a second argument of True. CurrencyCode is the only field that can be written, and
' it writes back through Setter. The shared PropertyDescriptors function builds the data-binding
' descriptor set for the interface and orders it to match the field sequence used here, while
' ContainerType ties instances to MembershipInfoViewList.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated.Base
Imports System.Runtime.Serialization
Imports CALNENIX.API.MembershipInfo
Imports System.ComponentModel

Namespace MembershipInfo
''' <summary>
''' Serializable marks the type for runtime serialization, and the constructor taking
''' SerializationInfo and StreamingContext supplies the matching deserialization path. The
''' Description text is the display name that component-model tools read for the class.
''' </summary>
<Serializable()> _
<Description("Membership Info View")> _
Public Class MembershipInfoView
    Inherits BusinessObject
    Implements IMembershipInfoView

#Region "Constructors"
    ''' <summary>
    ''' The parameterless form lets code and tools create an instance without a container, row or
    ''' schema; all setup is left to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Nothing is passed for the row, so this is the three-argument form with no DataRow: the
    ''' object joins a collection but gets no row from this call.
    ''' </summary>
    Public Sub New(Container as IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands both the owning collection and a DataRow to the base class; this constructor reads no
    ''' field itself, so values are fetched only when a property calls Getter.
    ''' </summary>
    Public Sub New(Container as IBusinessObjectCollection, Row as System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from an ISchema alone, with no container or row, and leaves the handling
    ''' of the schema to the base class.
    ''' </summary>
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' This is the signature the runtime calls when deserializing an ISerializable type. Restoring
    ''' state is delegated entirely to BusinessObject, and this class declares no fields of its own
    ''' that would need restoring.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Object Container"

    ''' <summary>
    ''' Reports MembershipInfoViewList as the collection type for this object. Whatever the base
    ''' class builds or checks from ContainerType depends on this value, so it must stay consistent
    ''' with the list class that holds these views.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(MembershipInfoViewList)
        End Get
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Every ReadOnly property below follows one pattern: fetch the raw value by field name through
    ''' Getter, then convert it with a VB cast function. The name string has to match both the name
    ''' the base class stores and the entry in PropertyDescriptors. Otherwise value lookup and
    ''' binding order drift apart. CStr passes a Nothing result through as Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IMembershipInfoView.ShipMasterCustomerId
        Get
            Return CStr(Getter("ShipMasterCustomerId"))
        End Get
    End Property

    ''' <summary>
    ''' CInt turns a Nothing result into 0, so a missing value reads the same as sub-customer 0. A
    ''' DBNull value would make CInt throw InvalidCastException rather than return a default.
    ''' </summary>
    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IMembershipInfoView.ShipSubCustomerId
        Get
            Return CInt(Getter("ShipSubCustomerId"))
        End Get
    End Property

    Public Overridable ReadOnly Property OrderNumber() As String Implements IMembershipInfoView.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
    End Property

    ''' <summary>
    ''' CDec keeps the fractional part of the line number: a stored 1.5 comes back as 1.5D, whereas
    ''' CInt would have rounded it to 2.
    ''' </summary>
    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements IMembershipInfoView.OrderLineNumber
        Get
            Return CDec(Getter("OrderLineNumber"))
        End Get
    End Property

    ''' <summary>
    ''' CDate turns a Nothing result into Date.MinValue, and callers should treat that value as no
    ''' date. The same applies to every Date property in this class.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDate() As Date Implements IMembershipInfoView.OrderDate
        Get
            Return CDate(Getter("OrderDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property Batch() As String Implements IMembershipInfoView.Batch
        Get
            Return CStr(Getter("Batch"))
        End Get
    End Property

    Public Overridable ReadOnly Property InitialBeginDate() As Date Implements IMembershipInfoView.InitialBeginDate
        Get
            Return CDate(Getter("InitialBeginDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property CycleBeginDate() As Date Implements IMembershipInfoView.CycleBeginDate
        Get
            Return CDate(Getter("CycleBeginDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property CycleEndDate() As Date Implements IMembershipInfoView.CycleEndDate
        Get
            Return CDate(Getter("CycleEndDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property GraceDate() As Date Implements IMembershipInfoView.GraceDate
        Get
            Return CDate(Getter("GraceDate"))
        End Get
    End Property

    ''' <summary>
    ''' RenewalDateThisOrder, RenewalDateNextOrder and RenewalDate are three separate fields, each
    ''' read on its own. None is computed from another here, so keeping them consistent is up to the
    ''' source data.
    ''' </summary>
    Public Overridable ReadOnly Property RenewalDateThisOrder() As Date Implements IMembershipInfoView.RenewalDateThisOrder
        Get
            Return CDate(Getter("RenewalDateThisOrder"))
        End Get
    End Property

    Public Overridable ReadOnly Property RenewalDateNextOrder() As Date Implements IMembershipInfoView.RenewalDateNextOrder
        Get
            Return CDate(Getter("RenewalDateNextOrder"))
        End Get
    End Property

    Public Overridable ReadOnly Property RenewalDate() As Date Implements IMembershipInfoView.RenewalDate
        Get
            Return CDate(Getter("RenewalDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property InvoiceNumber() As String Implements IMembershipInfoView.InvoiceNumber
        Get
            Return CStr(Getter("InvoiceNumber"))
        End Get
    End Property

    Public Overridable ReadOnly Property InvoiceDate() As Date Implements IMembershipInfoView.InvoiceDate
        Get
            Return CDate(Getter("InvoiceDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property DueDate() As Date Implements IMembershipInfoView.DueDate
        Get
            Return CDate(Getter("DueDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String Implements IMembershipInfoView.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IMembershipInfoView.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
    End Property

    ''' <summary>
    ''' Flags like this one stay as raw text through CStr instead of Boolean, so whatever characters
    ''' the source stores are returned unchanged and cannot fail a Boolean conversion.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryMemberGroupFlag() As String Implements IMembershipInfoView.PrimaryMemberGroupFlag
        Get
            Return CStr(Getter("PrimaryMemberGroupFlag"))
        End Get
    End Property

    ''' <summary>
    ''' Code fields come back as ICode. CType throws InvalidCastException if Getter returns an
    ''' object that does not implement ICode, while a Nothing result passes through unchanged.
    ''' </summary>
    Public Overridable ReadOnly Property MemberGroup() As ICode Implements IMembershipInfoView.MemberGroup
        Get
            Return CType(Getter("MemberGroup"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' String companion of MemberGroup: it calls the two-argument Getter with True and converts the
    ''' result with CStr. It is neither Overridable nor part of IMembershipInfoView, so it is
    ''' reachable only through this class, and its name is absent from the ordering list in
    ''' PropertyDescriptors. Each other ...String property below follows this same pattern for its
    ''' own code field.
    ''' </summary>
    Public ReadOnly Property MemberGroupString() As String
        Get
            Return CStr(Getter("MemberGroup", True))
        End Get
    End Property

    Public Overridable ReadOnly Property MembershipGroupDescription() As String Implements IMembershipInfoView.MembershipGroupDescription
        Get
            Return CStr(Getter("MembershipGroupDescription"))
        End Get
    End Property

    Public Overridable ReadOnly Property Subsystem() As String Implements IMembershipInfoView.Subsystem
        Get
            Return CStr(Getter("Subsystem"))
        End Get
    End Property

    Public Overridable ReadOnly Property RecordTypeCode() As ICode Implements IMembershipInfoView.RecordTypeCode
        Get
            Return CType(Getter("RecordTypeCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property RecordTypeCodeString() As String
        Get
            Return CStr(Getter("RecordTypeCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryLevel1Flag() As String Implements IMembershipInfoView.PrimaryLevel1Flag
        Get
            Return CStr(Getter("PrimaryLevel1Flag"))
        End Get
    End Property

    Public Overridable ReadOnly Property ActiveLevel1Flag() As String Implements IMembershipInfoView.ActiveLevel1Flag
        Get
            Return CStr(Getter("ActiveLevel1Flag"))
        End Get
    End Property

    Public Overridable ReadOnly Property Level1() As String Implements IMembershipInfoView.Level1
        Get
            Return CStr(Getter("Level1"))
        End Get
    End Property

    Public Overridable ReadOnly Property Level1Description() As String Implements IMembershipInfoView.Level1Description
        Get
            Return CStr(Getter("Level1Description"))
        End Get
    End Property

    Public Overridable ReadOnly Property Level2() As String Implements IMembershipInfoView.Level2
        Get
            Return CStr(Getter("Level2"))
        End Get
    End Property

    Public Overridable ReadOnly Property Level3() As String Implements IMembershipInfoView.Level3
        Get
            Return CStr(Getter("Level3"))
        End Get
    End Property

    Public Overridable ReadOnly Property SubgroupMasterCustomer() As String Implements IMembershipInfoView.SubgroupMasterCustomer
        Get
            Return CStr(Getter("SubgroupMasterCustomer"))
        End Get
    End Property

    ''' <summary>
    ''' Like ShipSubCustomerId, this is read with CInt, so a Nothing value becomes 0 and a DBNull
    ''' value throws.
    ''' </summary>
    Public Overridable ReadOnly Property SubgroupSubCustomer() As Integer Implements IMembershipInfoView.SubgroupSubCustomer
        Get
            Return CInt(Getter("SubgroupSubCustomer"))
        End Get
    End Property

    Public Overridable ReadOnly Property FulfillStatusCode() As ICode Implements IMembershipInfoView.FulfillStatusCode
        Get
            Return CType(Getter("FulfillStatusCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property FulfillStatusCodeString() As String
        Get
            Return CStr(Getter("FulfillStatusCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property FulfillDate() As Date Implements IMembershipInfoView.FulfillDate
        Get
            Return CDate(Getter("FulfillDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property LineStatusCode() As ICode Implements IMembershipInfoView.LineStatusCode
        Get
            Return CType(Getter("LineStatusCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property LineStatusCodeString() As String
        Get
            Return CStr(Getter("LineStatusCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property LineStatusDate() As Date Implements IMembershipInfoView.LineStatusDate
        Get
            Return CDate(Getter("LineStatusDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property LineStatusReasonCode() As ICode Implements IMembershipInfoView.LineStatusReasonCode
        Get
            Return CType(Getter("LineStatusReasonCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property LineStatusReasonCodeString() As String
        Get
            Return CStr(Getter("LineStatusReasonCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property LineTypeCode() As ICode Implements IMembershipInfoView.LineTypeCode
        Get
            Return CType(Getter("LineTypeCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property LineTypeCodeString() As String
        Get
            Return CStr(Getter("LineTypeCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property OriginalOrderNumber() As String Implements IMembershipInfoView.OriginalOrderNumber
        Get
            Return CStr(Getter("OriginalOrderNumber"))
        End Get
    End Property

    Public Overridable ReadOnly Property OriginalOrderLineNumber() As Decimal Implements IMembershipInfoView.OriginalOrderLineNumber
        Get
            Return CDec(Getter("OriginalOrderLineNumber"))
        End Get
    End Property

    ''' <summary>
    ''' CBool turns Nothing into False. If Getter returned text such as a one-letter flag, CBool
    ''' would throw InvalidCastException, unlike the String-typed flag properties above, which pass
    ''' text through unchanged.
    ''' </summary>
    Public Overridable ReadOnly Property PackageFlag() As Boolean Implements IMembershipInfoView.PackageFlag
        Get
            Return CBool(Getter("PackageFlag"))
        End Get
    End Property

    ''' <summary>
    ''' CLng gives a 64-bit result, so identifiers beyond Integer range survive. A fractional
    ''' Decimal or Double is rounded to the nearest even number, so 2.5 becomes 2.
    ''' </summary>
    Public Overridable ReadOnly Property PackageProductId() As Long Implements IMembershipInfoView.PackageProductId
        Get
            Return CLng(Getter("PackageProductId"))
        End Get
    End Property

    Public Overridable ReadOnly Property RateStructure() As ICode Implements IMembershipInfoView.RateStructure
        Get
            Return CType(Getter("RateStructure"), ICode)
        End Get
    End Property

    Public ReadOnly Property RateStructureString() As String
        Get
            Return CStr(Getter("RateStructure", True))
        End Get
    End Property

    Public Overridable ReadOnly Property RateCode() As ICode Implements IMembershipInfoView.RateCode
        Get
            Return CType(Getter("RateCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property RateCodeString() As String
        Get
            Return CStr(Getter("RateCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property PricingCurrencyCode() As String Implements IMembershipInfoView.PricingCurrencyCode
        Get
            Return CStr(Getter("PricingCurrencyCode"))
        End Get
    End Property

    Public Overridable ReadOnly Property PriceBeginDate() As Date Implements IMembershipInfoView.PriceBeginDate
        Get
            Return CDate(Getter("PriceBeginDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property MarketCode() As ICode Implements IMembershipInfoView.MarketCode
        Get
            Return CType(Getter("MarketCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property MarketCodeString() As String
        Get
            Return CStr(Getter("MarketCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property ListCode() As ICode Implements IMembershipInfoView.ListCode
        Get
            Return CType(Getter("ListCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property ListCodeString() As String
        Get
            Return CStr(Getter("ListCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property KeyCode() As ICode Implements IMembershipInfoView.KeyCode
        Get
            Return CType(Getter("KeyCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property KeyCodeString() As String
        Get
            Return CStr(Getter("KeyCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductCode() As String Implements IMembershipInfoView.ProductCode
        Get
            Return CStr(Getter("ProductCode"))
        End Get
    End Property

    Public Overridable ReadOnly Property ParentProduct() As String Implements IMembershipInfoView.ParentProduct
        Get
            Return CStr(Getter("ParentProduct"))
        End Get
    End Property

    ''' <summary>
    ''' Read as Long, like PackageProductId, so the two identifiers can be compared directly without
    ''' another conversion.
    ''' </summary>
    Public Overridable ReadOnly Property ProductId() As Long Implements IMembershipInfoView.ProductId
        Get
            Return CLng(Getter("ProductId"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductShortName() As String Implements IMembershipInfoView.ProductShortName
        Get
            Return CStr(Getter("ProductShortName"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductLongName() As String Implements IMembershipInfoView.ProductLongName
        Get
            Return CStr(Getter("ProductLongName"))
        End Get
    End Property

    Public Overridable ReadOnly Property MasterProductFlag() As Boolean Implements IMembershipInfoView.MasterProductFlag
        Get
            Return CBool(Getter("MasterProductFlag"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductTypeCode() As ICode Implements IMembershipInfoView.ProductTypeCode
        Get
            Return CType(Getter("ProductTypeCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property ProductTypeCodeString() As String
        Get
            Return CStr(Getter("ProductTypeCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property PricingMethodCode() As ICode Implements IMembershipInfoView.PricingMethodCode
        Get
            Return CType(Getter("PricingMethodCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property PricingMethodCodeString() As String
        Get
            Return CStr(Getter("PricingMethodCode", True))
        End Get
    End Property

    ''' <summary>
    ''' Returned as Decimal so a value such as 12.5 keeps its fraction exactly. No scaling is
    ''' applied here, so the stored value alone decides what the number means.
    ''' </summary>
    Public Overridable ReadOnly Property PackageDiscountPercent() As Decimal Implements IMembershipInfoView.PackageDiscountPercent
        Get
            Return CDec(Getter("PackageDiscountPercent"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductClassCode() As ICode Implements IMembershipInfoView.ProductClassCode
        Get
            Return CType(Getter("ProductClassCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property ProductClassCodeString() As String
        Get
            Return CStr(Getter("ProductClassCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductStatusCode() As ICode Implements IMembershipInfoView.ProductStatusCode
        Get
            Return CType(Getter("ProductStatusCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property ProductStatusCodeString() As String
        Get
            Return CStr(Getter("ProductStatusCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductStatusDate() As Date Implements IMembershipInfoView.ProductStatusDate
        Get
            Return CDate(Getter("ProductStatusDate"))
        End Get
    End Property

    ''' <summary>
    ''' CurrencyCode is the only property in this class with a setter. The getter reads like the
    ''' others, and the setter forwards the new text to Setter under the same field name. That name
    ''' must stay identical in both accessors and in PropertyDescriptors.
    ''' </summary>
    Public Overridable Property CurrencyCode() As String Implements IMembershipInfoView.CurrencyCode
        Get
            Return CStr(Getter("CurrencyCode"))
        End Get
        Set(ByVal Value As String)
            ' Any validation, change tracking or row update belongs to the base Setter; this
            ' property adds none of its own.
            Setter("CurrencyCode", Value)
        End Set
    End Property

#End Region

#Region "Custom Properties"

#End Region

#Region "Custom Methods"

#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Builds the data-binding descriptor list for IMembershipInfoView. It resolves the API type
    ''' registered for the interface, asks the type cache for that type's properties filtered by
    ''' BindableAttribute(True), then reorders the result to follow the names in props.
    ''' PropertyDescriptorCollection.Sort applies the given order first. Any descriptor whose name
    ''' is not listed comes after those, in the collection's default order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
	    ' New String(60) {} gives 61 slots, indices 0 through 60, one for each name assigned
	    ' below. Adding a property means raising this upper bound and appending an index;
	    ' otherwise the new assignment throws IndexOutOfRangeException.
	    Dim props() As String = New String(60) {}
	    ' A single-slot attribute array; once it is filled below, it restricts the property lookup
	    ' to members that match that attribute.
	    Dim attrs() As Attribute = New Attribute(0){}
	    Dim pds As PropertyDescriptorCollection
	    
        ' These assignments set the order in which fields appear when bound. It mirrors the
        ' declaration order of the properties above, with the ...String companions left out.
        props(0) = "ShipMasterCustomerId"
        props(1) = "ShipSubCustomerId"
        props(2) = "OrderNumber"
        props(3) = "OrderLineNumber"
        props(4) = "OrderDate"
        props(5) = "Batch"
        props(6) = "InitialBeginDate"
        props(7) = "CycleBeginDate"
        props(8) = "CycleEndDate"
        props(9) = "GraceDate"
        props(10) = "RenewalDateThisOrder"
        props(11) = "RenewalDateNextOrder"
        props(12) = "RenewalDate"
        props(13) = "InvoiceNumber"
        props(14) = "InvoiceDate"
        props(15) = "DueDate"
        props(16) = "OrganizationId"
        props(17) = "OrganizationUnitId"
        props(18) = "PrimaryMemberGroupFlag"
        props(19) = "MemberGroup"
        props(20) = "MembershipGroupDescription"
        props(21) = "Subsystem"
        props(22) = "RecordTypeCode"
        props(23) = "PrimaryLevel1Flag"
        props(24) = "ActiveLevel1Flag"
        props(25) = "Level1"
        props(26) = "Level1Description"
        props(27) = "Level2"
        props(28) = "Level3"
        props(29) = "SubgroupMasterCustomer"
        props(30) = "SubgroupSubCustomer"
        props(31) = "FulfillStatusCode"
        props(32) = "FulfillDate"
        props(33) = "LineStatusCode"
        props(34) = "LineStatusDate"
        props(35) = "LineStatusReasonCode"
        props(36) = "LineTypeCode"
        props(37) = "OriginalOrderNumber"
        props(38) = "OriginalOrderLineNumber"
        props(39) = "PackageFlag"
        props(40) = "PackageProductId"
        props(41) = "RateStructure"
        props(42) = "RateCode"
        props(43) = "PricingCurrencyCode"
        props(44) = "PriceBeginDate"
        props(45) = "MarketCode"
        props(46) = "ListCode"
        props(47) = "KeyCode"
        props(48) = "ProductCode"
        props(49) = "ParentProduct"
        props(50) = "ProductId"
        props(51) = "ProductShortName"
        props(52) = "ProductLongName"
        props(53) = "MasterProductFlag"
        props(54) = "ProductTypeCode"
        props(55) = "PricingMethodCode"
        props(56) = "PackageDiscountPercent"
        props(57) = "ProductClassCode"
        props(58) = "ProductStatusCode"
        props(59) = "ProductStatusDate"
        props(60) = "CurrencyCode"
        ' The only filter value, so the lookup selects by bindability alone.
        attrs(0) = New BindableAttribute(True)
	    ' GetAPITypeForInterface maps the interface to the type whose properties are described, so
	    ' the descriptors come from that resolved type and not necessarily from MembershipInfoView
	    ' itself. TypeCache.GetProperties then applies the attrs filter.
	    pds = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMembershipInfoView)), attrs)
	    ' Sort returns a new ordered collection and leaves pds unchanged. If the lookup returns a
	    ' bindable descriptor named MemberGroupString, for example, it is not in props, so it
	    ' would follow CurrencyCode.
	    Return pds.Sort(props)
    End Function
    
#End Region
End Class
End Namespace
