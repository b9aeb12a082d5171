' Exposes one record of order history for a household as typed properties, each of which fetches a
' named field through the inherited Getter, so the data lives in whatever row or state the base
' class holds after construction. Fields typed ICode are paired with a String twin that reads the
' same field name with True as a second argument. CustomerHouseHoldId is the only writable
' property and the only member bound to the interface by an Implements clause. The shared
' PropertyDescriptors function supplies bindable descriptors in a fixed column order for grids and
' other data-bound consumers.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace OrderInfo
<Serializable, Description("Order Household History View")> _
Public Class OrderHouseholdHistoryView
        Inherits BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView

#Region "Constructors"

    ''' <summary>
    ''' Builds an object with no container and no row, leaving all field state to the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection while passing Nothing for the row, so any field values
    ''' come from the base class rather than from existing data.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow owned by the given collection; the property getters below read
    ''' from whatever the base class keeps for this row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema instead of a container.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor matching the Serializable attribute; it hands the stored state
    ''' straight to the base class so a deserialized object reads its fields the same way as a live
    ''' one.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Reports OrderHouseholdHistoryViewList as the collection type that goes with this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ContainerType = GetType(OrderHouseholdHistoryViewList)
        End Get
    End Property

    ''' <summary>
    ''' The result of Getter is converted implicitly to DateTime on assignment, so a stored value
    ''' that cannot convert raises an exception when the property is read.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDate() As System.DateTime
        Get
            OrderDate = Getter("OrderDate")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductId() As String
        Get
            ProductId = Getter("ProductId")
        End Get
    End Property

    Public Overridable ReadOnly Property ParentProduct() As String
        Get
            ParentProduct = Getter("ParentProduct")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductCode() As String
        Get
            ProductCode = Getter("ProductCode")
        End Get
    End Property

    Public Overridable ReadOnly Property Subsystem() As String
        Get
            Subsystem = Getter("Subsystem")
        End Get
    End Property

    Public Overridable ReadOnly Property ShortName() As String
        Get
            ShortName = Getter("ShortName")
        End Get
    End Property

    ''' <summary>
    ''' Returns the field as an ICode; OrderStatusCodeString below reads the same field name in its
    ''' String form.
    ''' </summary>
    Public Overridable ReadOnly Property OrderStatusCode() As ICode
        Get
            OrderStatusCode = Getter("OrderStatusCode")
        End Get
    End Property

    Public ReadOnly Property OrderStatusCodeString() As String
        Get
            ' Passing True as the second argument is the only difference from the ICode getter
            ' above; the same pattern repeats for LineStatusCode, FulfillStatusCode,
            ' RateStructure, RateCode and ProductTypeCode.
            OrderStatusCodeString = Getter("OrderStatusCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property LineStatusCode() As ICode
        Get
            LineStatusCode = Getter("LineStatusCode")
        End Get
    End Property

    Public ReadOnly Property LineStatusCodeString() As String
        Get
            LineStatusCodeString = Getter("LineStatusCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property OrderNumber() As String
        Get
            OrderNumber = Getter("OrderNumber")
        End Get
    End Property

    ''' <summary>
    ''' Line numbers are carried as Decimal, not Integer, so the value is converted from the field
    ''' without rounding to a whole number.
    ''' </summary>
    Public Overridable ReadOnly Property OrderLineNumber() As System.Decimal
        Get
            OrderLineNumber = Getter("OrderLineNumber")
        End Get
    End Property

    Public Overridable ReadOnly Property ActualTotalAmount() As System.Decimal
        Get
            ActualTotalAmount = Getter("ActualTotalAmount")
        End Get
    End Property

    Public Overridable ReadOnly Property FulfillStatusCode() As ICode
        Get
            FulfillStatusCode = Getter("FulfillStatusCode")
        End Get
    End Property

    Public ReadOnly Property FulfillStatusCodeString() As String
        Get
            FulfillStatusCodeString = Getter("FulfillStatusCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property OpenBalance() As System.Decimal
        Get
            OpenBalance = Getter("OpenBalance")
        End Get
    End Property

    Public Overridable ReadOnly Property BalLessDefinitionReceipt() As System.Decimal
        Get
            BalLessDefinitionReceipt = Getter("BalLessDefinitionReceipt")
        End Get
    End Property

    Public Overridable ReadOnly Property BillMasterCustomerId() As String
        Get
            BillMasterCustomerId = Getter("BillMasterCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property BillSubCustomerId() As String
        Get
            BillSubCustomerId = Getter("BillSubCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property ShipMasterCustomerId() As String
        Get
            ShipMasterCustomerId = Getter("ShipMasterCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property ShipSubCustomerId() As String
        Get
            ShipSubCustomerId = Getter("ShipSubCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property LineStatusDescription() As String
        Get
            LineStatusDescription = Getter("LineStatusDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property FulfillStatusDescription() As String
        Get
            FulfillStatusDescription = Getter("FulfillStatusDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property InvoiceNumber() As String
        Get
            InvoiceNumber = Getter("InvoiceNumber")
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String
        Get
            OrganizationId = Getter("OrganizationId")
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String
        Get
            OrganizationUnitId = Getter("OrganizationUnitId")
        End Get
    End Property

    Public Overridable ReadOnly Property CycleBeginDate() As System.DateTime
        Get
            CycleBeginDate = Getter("CycleBeginDate")
        End Get
    End Property

    Public Overridable ReadOnly Property RateStructure() As ICode
        Get
            RateStructure = Getter("RateStructure")
        End Get
    End Property

    Public ReadOnly Property RateStructureString() As String
        Get
            RateStructureString = Getter("RateStructure", True)
        End Get
    End Property

    Public Overridable ReadOnly Property RateCode() As ICode
        Get
            RateCode = Getter("RateCode")
        End Get
    End Property

    Public ReadOnly Property RateCodeString() As String
        Get
            RateCodeString = Getter("RateCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property LabelName() As String
        Get
            LabelName = Getter("LabelName")
        End Get
    End Property

    Public Overridable ReadOnly Property AdvertisingContractId() As String
        Get
            AdvertisingContractId = Getter("AdvertisingContractId")
        End Get
    End Property

    Public Overridable ReadOnly Property BillLabelName() As String
        Get
            BillLabelName = Getter("BillLabelName")
        End Get
    End Property

    Public Overridable ReadOnly Property DonationFlag() As String
        Get
            DonationFlag = Getter("DonationFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property IssuesArchivedFlag() As String
        Get
            IssuesArchivedFlag = Getter("IssuesArchivedFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductTypeCode() As ICode
        Get
            ProductTypeCode = Getter("ProductTypeCode")
        End Get
    End Property

    Public ReadOnly Property ProductTypeCodeString() As String
        Get
            ProductTypeCodeString = Getter("ProductTypeCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property ProductTypeDescription() As String
        Get
            ProductTypeDescription = Getter("ProductTypeDescription")
        End Get
    End Property

    ''' <summary>
    ''' Declared as String, so the quantity is returned as text rather than as a number.
    ''' </summary>
    Public Overridable ReadOnly Property OrderQuantity() As String
        Get
            OrderQuantity = Getter("OrderQuantity")
        End Get
    End Property

    ''' <summary>
    ''' Uses Return instead of assigning to the property name, and the value converts to DateTime
    ''' just as OrderDate does.
    ''' </summary>
    Public Overridable ReadOnly Property InvoiceDate() As System.DateTime
        Get
            Return Getter("InvoiceDate")
        End Get
    End Property

    ''' <summary>
    ''' The Implements clause ties only this property to the interface, and the Set block makes it
    ''' the one field a caller can change.
    ''' </summary>
    Public Overridable Property CustomerHouseHoldId() As String Implements CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView.CustomerHouseHoldId
        Get
            Return Getter("CustomerHouseHoldId")

        End Get
        Set(ByVal value As String)
            ' Writes through the inherited Setter under the same field name that the Get block
            ' reads, so a value set here is read back by the getter.
            Setter("CustomerHouseHoldId", value)
        End Set
    End Property


#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Shared, so callers can get descriptors without an instance, for example to set up grid
    ''' columns before any rows are loaded.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' One-element array holding the attribute filter passed to the type cache below.
        Dim Attributes(0) As Attribute
        Dim Properties As PropertyDescriptorCollection
        ' Display order for sorting; the String twins of the code fields are not named here, so
        ' any that the cache returns come after the listed names, in alphabetical order.
        Dim Col() As String = {"OrderDate", "ProductId", "ParentProduct", "ProductCode", "Subsystem", "ShortName", "OrderStatusCode", "LineStatusCode", "OrderNumber", "OrderLineNumber", "ActualTotalAmount", "FulfillStatusCode", "OpenBalance", "BalLessDefinitionReceipt", "BillMasterCustomerId", "BillSubCustomerId", "ShipMasterCustomerId", "ShipSubCustomerId", "LineStatusDescription", "FulfillStatusDescription", "InvoiceNumber", "OrganizationId", "OrganizationUnitId", "CycleBeginDate", "RateStructure", "RateCode", "LabelName", "AdvertisingContractId", "BillLabelName", "DonationFlag", "IssuesArchivedFlag", "ProductTypeCode", "ProductTypeDescription", "OrderQuantity", "InvoiceDate", "CustomerHouseHoldId"}
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Looks up the API type registered for the interface rather than using this class
        ' directly, then asks the type cache for its properties together with the Bindable(True)
        ' filter.
        Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView)), Attributes)
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection with
        ' OrderDate first, ProductId second and so on through CustomerHouseHoldId, and places
        ' every unnamed property after them alphabetically.
        PropertyDescriptors = Properties.Sort(Col)

    End Function


#End Region

End Class
End Namespace
