' Presents one record of an order's asynchronous processing details as a business object, with
' each property reading a named value through Getter and converting it with CLng, CStr, CInt,
' CDate, CBool, CDec or CType to the type the API.OrderInfo interface declares. An item can be
' created on its own, inside a container collection with or without a DataRow, from a schema, or
' by deserialization, and ContainerType reports the list type that holds such items. Most
' properties are read-only; the bill customer name, product code, order number, reject reason and
' recurring gift fields also write back through Setter under the same key their getter reads. Each
' code-valued field has a String companion that calls Getter with a second argument of True.
' PropertyDescriptors returns the bindable properties of the interface's API type in a fixed
' display order.
Imports System.ComponentModel

Namespace OrderInfo
''' <summary>
''' Serializable lets the runtime serialize instances, and the Description text is what
''' component-model tools show for the class.
''' </summary>
<Serializable()> <Description("Order Master Async Details View")> Public Class OrderMasterAsyncDetailsView
    Inherits Core.BusinessObject
    Implements API.OrderInfo.IOrderMasterAsyncDetailsView

    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Returned to any caller of the overridable ContainerType, naming
            ' OrderMasterAsyncDetailsViewList as the collection type for items of this class.
            Return GetType(OrderMasterAsyncDetailsViewList)
        End Get
    End Property

    Public Sub New()

        ' Creates an item tied to no container, row or schema.
        MyBase.New()

    End Sub

    Public Sub New(Container As Core.IBusinessObjectCollection)

        ' Passing Nothing as the row attaches the item to a container without an existing DataRow
        ' behind it.
        MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)

        ' Attaches the item to a container together with the DataRow that backs it.
        MyBase.New(Container, Row)

    End Sub


    Public Sub New(Schema As Core.ISchema)

        ' Builds the item from a schema instead of from a container.
        MyBase.New(Schema)

    End Sub

#Region " Serialization "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Formatters that honour ISerializable look for exactly this (SerializationInfo,
        ' StreamingContext) signature when rebuilding an object; without it, deserializing this
        ' class through the base constructor would fail.
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"

#Region "OrderMasterAsyncId Property"

    <Description("Order Master Async Id")>
    Public Overridable ReadOnly Property OrderMasterAsyncId As Long Implements API.OrderInfo.IOrderMasterAsyncDetailsView.OrderMasterAsyncId
        Get
            ' If Getter returns Nothing, CLng yields 0; a DBNull value instead raises
            ' InvalidCastException. Numeric strings convert, so "42" becomes 42.
            Return CLng(Getter("OrderMasterAsyncId"))
        End Get
    End Property

#End Region

#Region "Batch Property"

    <Description("Batch")>
    Public Overridable ReadOnly Property Batch As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.Batch
        Get
            ' CStr(Nothing) is Nothing, so callers may receive Nothing here rather than a string.
            Return CStr(Getter("Batch"))
        End Get
    End Property

#End Region

#Region "OrganizationId Property"

    <Description("Organization Id")>
    Public Overridable ReadOnly Property OrganizationId As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
    End Property

#End Region

#Region "OrganizationUnitId Property"

    <Description("Organization Unit Id")>
    Public Overridable ReadOnly Property OrganizationUnitId As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
    End Property

#End Region

#Region "BillMasterCustomerId Property"

    <Description("Bill Master Customer Id")>
    Public Overridable ReadOnly Property BillMasterCustomerId As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.BillMasterCustomerId
        Get
            Return CStr(Getter("BillMasterCustomerId"))
        End Get
    End Property

#End Region

#Region "BillSubCustomerId Property"

    <Description("Bill Sub Customer Id")>
    Public Overridable ReadOnly Property BillSubCustomerId As Integer Implements API.OrderInfo.IOrderMasterAsyncDetailsView.BillSubCustomerId
        Get
            ' CInt rounds fractional values to the nearest even integer, so 2.5 becomes 2 and 3.5
            ' becomes 4, and a value outside the Integer range raises OverflowException.
            Return CInt(Getter("BillSubCustomerId"))
        End Get
    End Property

#End Region

#Region "ShipMasterCustomerId Property"

    <Description("Ship Master Customer Id")>
    Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ShipMasterCustomerId
        Get
            Return CStr(Getter("ShipMasterCustomerId"))
        End Get
    End Property

#End Region

#Region "ShipSubCustomerId Property"

    <Description("Ship Sub Customer Id")>
    Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ShipSubCustomerId
        Get
            Return CInt(Getter("ShipSubCustomerId"))
        End Get
    End Property

#End Region

#Region "OrderDate Property"

    <Description("Order Date")>
    Public Overridable ReadOnly Property OrderDate As Date Implements API.OrderInfo.IOrderMasterAsyncDetailsView.OrderDate
        Get
            ' Date is a value type, so a Nothing from Getter comes back as Date.MinValue rather
            ' than as a missing value.
            Return CDate(Getter("OrderDate"))
        End Get
    End Property

#End Region

#Region "ProcessedToProductionFlag Property"

    <Description("Processed To Production Flag")>
    Public Overridable ReadOnly Property ProcessedToProductionFlag As Boolean Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ProcessedToProductionFlag
        Get
            ' CBool maps any nonzero number to True and 0 to False, and parses the strings "True"
            ' and "False"; Nothing gives False.
            Return CBool(Getter("ProcessedToProductionFlag"))
        End Get
    End Property

#End Region

#Region "ProcessedToProductionDate Property"

    <Description("Processed To Production Date")>
    Public Overridable ReadOnly Property ProcessedToProductionDate As Date Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ProcessedToProductionDate
        Get
            ' As with OrderDate, this Date cannot express a missing value, so a Nothing from
            ' Getter is returned as Date.MinValue.
            Return CDate(Getter("ProcessedToProductionDate"))
        End Get
    End Property

#End Region

#Region "ReceiptTypeCode Property"

    <Description("Receipt Type Code")>
    Public Overridable ReadOnly Property ReceiptTypeCode As Core.ICode Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ReceiptTypeCode
        Get
            ' CType passes Nothing through unchanged, and throws InvalidCastException if the
            ' stored object does not implement Core.ICode.
            Return CType(Getter("ReceiptTypeCode"), Core.ICode)
        End Get
    End Property

    <Description("Receipt Type Code")>
    Public ReadOnly Property ReceiptTypeCodeString As String
        Get
            ' Reads the same key as ReceiptTypeCode but passes True as the second argument and
            ' converts the result with CStr, giving callers a String form of the code; this
            ' companion is not part of the interface.
            Return CStr(Getter("ReceiptTypeCode", True))
        End Get
    End Property

#End Region

#Region "CheckReference Property"

    <Description("Check Reference")>
    Public Overridable ReadOnly Property CheckReference As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.CheckReference
        Get
            Return CStr(Getter("CheckReference"))
        End Get
    End Property

#End Region

#Region "CCTransactionId Property"

    <Description("CC Transaction Id")>
    Public Overridable ReadOnly Property CCTransactionId As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.CCTransactionId
        Get
            Return CStr(Getter("CCTransactionId"))
        End Get
    End Property

#End Region

#Region "PayorMasterCustomerId Property"

    <Description("Payor Master Customer Id")>
    Public Overridable ReadOnly Property PayorMasterCustomerId As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.PayorMasterCustomerId
        Get
            Return CStr(Getter("PayorMasterCustomerId"))
        End Get
    End Property

#End Region

#Region "PayorSubCustomerId Property"

    <Description("Payor Sub Customer Id")>
    Public Overridable ReadOnly Property PayorSubCustomerId As Integer Implements API.OrderInfo.IOrderMasterAsyncDetailsView.PayorSubCustomerId
        Get
            ' Converted like BillSubCustomerId, so a Nothing value reads as 0 rather than as an
            ' absent payor.
            Return CInt(Getter("PayorSubCustomerId"))
        End Get
    End Property

#End Region

#Region "ProcessingStatusCode Property"

    <Description("Processing Status Code")>
    Public Overridable ReadOnly Property ProcessingStatusCode As Core.ICode Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ProcessingStatusCode
        Get
            Return CType(Getter("ProcessingStatusCode"), Core.ICode)
        End Get
    End Property

    <Description("Processing Status Code")>
    Public ReadOnly Property ProcessingStatusCodeString As String
        Get
            ' String companion of ProcessingStatusCode, built the same way as
            ' ReceiptTypeCodeString.
            Return CStr(Getter("ProcessingStatusCode", True))
        End Get
    End Property

#End Region

#Region "ProductId Property"

    <Description("Product Id")>
    Public Overridable ReadOnly Property ProductId As Long Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ProductId
        Get
            ' Same CLng rules as OrderMasterAsyncId: Nothing reads as 0.
            Return CLng(Getter("ProductId"))
        End Get
    End Property

#End Region

#Region "Description Property"

    <Description("Description")>
    Public Overridable ReadOnly Property Description As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.Description
        Get
            Return CStr(Getter("Description"))
        End Get
    End Property

#End Region

#Region "Amount Property"

    <Description("Amount")>
    Public Overridable ReadOnly Property Amount As Decimal Implements API.OrderInfo.IOrderMasterAsyncDetailsView.Amount
        Get
            ' CDec keeps the value in Decimal, so "19.99" becomes exactly 19.99D with no binary
            ' floating-point rounding in later sums; Nothing gives 0D.
            Return CDec(Getter("Amount"))
        End Get
    End Property

#End Region

#Region "ReceivedAtSiteFlag Property"

    <Description("Received At Site Flag")>
    Public Overridable ReadOnly Property ReceivedAtSiteFlag As Boolean Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ReceivedAtSiteFlag
        Get
            ' Same CBool rules as ProcessedToProductionFlag, so a Nothing value reads as False.
            Return CBool(Getter("ReceivedAtSiteFlag"))
        End Get
    End Property

#End Region

#Region "Comments Property"

    <Description("Comments")>
    Public Overridable ReadOnly Property Comments As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
    End Property

#End Region

#Region "MarketCode Property"

    <Description("Market Code")>
    Public Overridable ReadOnly Property MarketCode As Core.ICode Implements API.OrderInfo.IOrderMasterAsyncDetailsView.MarketCode
        Get
            Return CType(Getter("MarketCode"), Core.ICode)
        End Get
    End Property

    <Description("Market Code")>
    Public ReadOnly Property MarketCodeString As String
        Get
            ' String companion of MarketCode; ListCodeString and KeyCodeString below follow the
            ' same pattern.
            Return CStr(Getter("MarketCode", True))
        End Get
    End Property

#End Region

#Region "ListCode Property"

    <Description("List Code")>
    Public Overridable ReadOnly Property ListCode As Core.ICode Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ListCode
        Get
            Return CType(Getter("ListCode"), Core.ICode)
        End Get
    End Property

    <Description("List Code")>
    Public ReadOnly Property ListCodeString As String
        Get
            Return CStr(Getter("ListCode", True))
        End Get
    End Property

#End Region

#Region "KeyCode Property"

    <Description("Key Code")>
    Public Overridable ReadOnly Property KeyCode As Core.ICode Implements API.OrderInfo.IOrderMasterAsyncDetailsView.KeyCode
        Get
            Return CType(Getter("KeyCode"), Core.ICode)
        End Get
    End Property

    <Description("Key Code")>
    Public ReadOnly Property KeyCodeString As String
        Get
            Return CStr(Getter("KeyCode", True))
        End Get
    End Property

#End Region

#Region "Campaign Property"

    <Description("Campaign")>
    Public Overridable ReadOnly Property Campaign As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.Campaign
        Get
            Return CStr(Getter("Campaign"))
        End Get
    End Property

#End Region

#Region "Fund Property"

    <Description("Fund")>
    Public Overridable ReadOnly Property Fund As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.Fund
        Get
            Return CStr(Getter("Fund"))
        End Get
    End Property

#End Region

#Region "Appeal Property"

    <Description("Appeal")>
    Public Overridable ReadOnly Property Appeal As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.Appeal
        Get
            Return CStr(Getter("Appeal"))
        End Get
    End Property

#End Region

#Region "FundRaisingEventId Property"

    <Description("Fund Raising Event Id")>
    Public Overridable ReadOnly Property FundRaisingEventId As Long Implements API.OrderInfo.IOrderMasterAsyncDetailsView.FundRaisingEventId
        Get
            ' FundRaisingEventId and FundRaisingEventDetailId both go through CLng, so each reads
            ' 0 when Getter returns Nothing.
            Return CLng(Getter("FundRaisingEventId"))
        End Get
    End Property

#End Region

#Region "FundRaisingEventDetailId Property"

    <Description("Fund Raising Event Detail Id")>
    Public Overridable ReadOnly Property FundRaisingEventDetailId As Long Implements API.OrderInfo.IOrderMasterAsyncDetailsView.FundRaisingEventDetailId
        Get
            Return CLng(Getter("FundRaisingEventDetailId"))
        End Get
    End Property

#End Region

#Region "ShipCustomerInfo Property"

    <Description("Ship Customer Info")>
    Public Overridable ReadOnly Property ShipCustomerInfo As API.CustomerInfo.ICustomers Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ShipCustomerInfo
        Get
            ' ShipCustomerInfo, BillCustomerInfo and PayorInfo share the ICustomers type but each
            ' reads its own key, so the three can refer to different customers.
            Return CType(Getter("ShipCustomerInfo"), API.CustomerInfo.ICustomers)
        End Get
    End Property

#End Region

#Region "BillCustomerInfo Property"

    <Description("Bill Customer Info")>
    Public Overridable ReadOnly Property BillCustomerInfo As API.CustomerInfo.ICustomers Implements API.OrderInfo.IOrderMasterAsyncDetailsView.BillCustomerInfo
        Get
            Return CType(Getter("BillCustomerInfo"), API.CustomerInfo.ICustomers)
        End Get
    End Property

#End Region

#Region "PayorInfo Property"

    <Description("Payor Info")>
    Public Overridable ReadOnly Property PayorInfo As API.CustomerInfo.ICustomers Implements API.OrderInfo.IOrderMasterAsyncDetailsView.PayorInfo
        Get
            Return CType(Getter("PayorInfo"), API.CustomerInfo.ICustomers)
        End Get
    End Property

#End Region

#Region "BillCustomerName Property"

    <Description("Bill Customer Name")>
    Public Overridable Property BillCustomerName As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.BillCustomerName
        Get
            ' First of the writable properties; the getter and the setter use the same key,
            ' "BillCustomerName".
            Return CStr(Getter("BillCustomerName"))
        End Get
        Set(Value As String)
            ' Writes go through Setter rather than a field, so the stored value lives wherever
            ' Getter reads from.
            Setter("BillCustomerName", Value)
        End Set
    End Property

#End Region

#Region "OnsiteOrderLineNo Property"

    <Description("Onsite Order Line No")>
    Public Overridable ReadOnly Property OnsiteOrderLineNo As Integer Implements API.OrderInfo.IOrderMasterAsyncDetailsView.OnsiteOrderLineNo
        Get
            ' Read-only, unlike the properties around it; Nothing reads as 0.
            Return CInt(Getter("OnsiteOrderLineNo"))
        End Get
    End Property

#End Region

#Region "ProductCode Property"

    <Description("Product Code")>
    Public Overridable Property ProductCode As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.ProductCode
        Get
            Return CStr(Getter("ProductCode"))
        End Get
        Set(Value As String)
            ' ProductCode is writable here, while ProductId above stays read-only.
            Setter("ProductCode", Value)
        End Set
    End Property

#End Region

#Region "OrderNumber Property"

    <Description("Order Number")>
    Public Overridable Property OrderNumber As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
        Set(Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

#End Region

#Region "OrderRejectReason Property"

    <Description("Order Reject Reason")>
    Public Overridable Property OrderRejectReason As String Implements API.OrderInfo.IOrderMasterAsyncDetailsView.OrderRejectReason
        Get
            Return CStr(Getter("OrderRejectReason"))
        End Get
        Set(Value As String)
            ' Writable, so code handling a rejected record can store its reason on the item.
            Setter("OrderRejectReason", Value)
        End Set
    End Property

#End Region

#Region "RecurringGiftFlag Property"

    <Description("Recurring Gift Flag")>
    Public Overridable Property RecurringGiftFlag As Boolean Implements API.OrderInfo.IOrderMasterAsyncDetailsView.RecurringGiftFlag
        Get
            Return CBool(Getter("RecurringGiftFlag"))
        End Get
        Set(Value As Boolean)
            ' Boolean value types are stored as-is; reading back uses CBool with the rules given
            ' for ProcessedToProductionFlag.
            Setter("RecurringGiftFlag", Value)
        End Set
    End Property

#End Region

#Region "NextRecurringGiftDate Property"

    <Description("Next Recurring Gift Date")>
    Public Overridable Property NextRecurringGiftDate As Date Implements API.OrderInfo.IOrderMasterAsyncDetailsView.NextRecurringGiftDate
        Get
            Return CDate(Getter("NextRecurringGiftDate"))
        End Get
        Set(Value As Date)
            ' A Date passed in is stored unchanged; if a Nothing is read back later, CDate turns
            ' it into Date.MinValue.
            Setter("NextRecurringGiftDate", Value)
        End Set
    End Property

#End Region

#Region "RecurringGiftStatusCode Property"

    <Description("Recurring Gift Status Code")>
    Public Overridable Property RecurringGiftStatusCode As Core.ICode Implements API.OrderInfo.IOrderMasterAsyncDetailsView.RecurringGiftStatusCode
        Get
            Return CType(Getter("RecurringGiftStatusCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            ' Stores the ICode object itself; the String companion below also ends up here.
            Setter("RecurringGiftStatusCode", Value)
        End Set
    End Property

    <Description("Recurring Gift Status Code")>
    Public Property RecurringGiftStatusCodeString As String
        Get
            Return CStr(Getter("RecurringGiftStatusCode", True))
        End Get
        Set(Value As String)
            ' Calls List on the current RecurringGiftStatusCode object to look up Value, turns the
            ' match into a code object with ToCodeObject, and assigns it through the ICode
            ' property, so the existing code object must be non-Nothing before a string is
            ' assigned.
            RecurringGiftStatusCode = RecurringGiftStatusCode.List(Value).ToCodeObject
        End Set
    End Property

#End Region

#Region "GiftFrequencyCode Property"

    <Description("Gift Frequency Code")>
    Public Overridable Property GiftFrequencyCode As Core.ICode Implements API.OrderInfo.IOrderMasterAsyncDetailsView.GiftFrequencyCode
        Get
            Return CType(Getter("GiftFrequencyCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            ' Stores the ICode object; GiftFrequencyCodeString routes its writes through this
            ' setter.
            Setter("GiftFrequencyCode", Value)
        End Set
    End Property

    <Description("Gift Frequency Code")>
    Public Property GiftFrequencyCodeString As String
        Get
            Return CStr(Getter("GiftFrequencyCode", True))
        End Get
        Set(Value As String)
            ' Same lookup as RecurringGiftStatusCodeString: the current GiftFrequencyCode object
            ' supplies List, so it must already be set before a string is assigned.
            GiftFrequencyCode = GiftFrequencyCode.List(Value).ToCodeObject
        End Set
    End Property

#End Region

#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Shared Shadows hides any base member of the same name; the version that runs depends on the
    ''' type named in the call, so calling through Core.BusinessObject does not reach this one.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        Dim Properties As ComponentModel.PropertyDescriptorCollection
        ' BindableAttribute(True) is the filter passed to GetProperties, so only properties
        ' matching it are requested.
        Dim Attributes As Attribute() = {New ComponentModel.BindableAttribute(True)}
        ' Descriptors come from the type App.GetAPITypeForInterface returns for the interface, not
        ' from GetType of this class, so the properties listed are those of that type.
        Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderMasterAsyncDetailsView)), Attributes)

        ' Names must match property names exactly; a name that matches no descriptor has no
        ' effect. ShipCustomerInfo, BillCustomerInfo, PayorInfo and the six String companions are
        ' absent from the 39 names listed.
        Dim order As String() = {
                "OrderMasterAsyncId",
                "Batch",
                "OrganizationId",
                "OrganizationUnitId",
                "BillMasterCustomerId",
                "BillSubCustomerId",
                "ShipMasterCustomerId",
                "ShipSubCustomerId",
                "OrderDate",
                "ProcessedToProductionFlag",
                "ProcessedToProductionDate",
                "ReceiptTypeCode",
                "CheckReference",
                "CCTransactionId",
                "PayorMasterCustomerId",
                "PayorSubCustomerId",
                "ProcessingStatusCode",
                "ProductId",
                "Description",
                "Amount",
                "ReceivedAtSiteFlag",
                "Comments",
                "MarketCode",
                "ListCode",
                "KeyCode",
                "Campaign",
                "Fund",
                "Appeal",
                "FundRaisingEventId",
                "FundRaisingEventDetailId",
                "BillCustomerName",
                "OnsiteOrderLineNo",
                "ProductCode",
                "OrderNumber",
                "OrderRejectReason",
                "RecurringGiftFlag",
                "NextRecurringGiftDate",
                "RecurringGiftStatusCode",
                "GiftFrequencyCode"
                }

        ' PropertyDescriptorCollection.Sort returns a new collection: listed names come first in
        ' list order, and the rest follow in the default alphabetical order, so if
        ' BillCustomerInfo and ShipCustomerInfo are present they come after GiftFrequencyCode,
        ' BillCustomerInfo first.
        Return Properties.Sort(order)

    End Function

#End Region

End Class
End Namespace
