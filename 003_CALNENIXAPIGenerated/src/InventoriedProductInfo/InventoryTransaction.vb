' Wraps one inventory transaction record as a business object whose values are read and written by
' field name through the inherited Getter and Setter, so each property is a thin accessor over
' that shared store. Code-typed fields (transaction type, adjustment, ship via) each have a second
' text property that reads the same field and, on assignment, turns text into a code object before
' storing it. Audit, concurrency and related-record properties are read-only here. The new total
' quantity is the one value kept in a plain field outside the store. PropertyDescriptors returns
' the bindable properties in a fixed display order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.Enumerations

Namespace InventoriedProductInfo
    '''<summary>
    '''Inventory Transaction
    '''</summary>
    <Serializable, ComponentModel.Description("Inventory Transaction")>
    Public Class InventoryTransaction : Inherits BusinessObject : Implements IInventoryTransaction

#Region "Constructors"

        ''' <summary>
        ''' Parameterless form that leaves all setup to BusinessObject, for creation outside any
        ''' collection.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an item that belongs to a collection but has no data row yet: Nothing is passed
        ''' as the row, so values come only from later Setter calls or the base defaults.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the item to an existing DataRow in its collection, so Getter reads the loaded
        ''' column values instead of starting empty.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema directly rather than from a containing collection.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, called by .NET serialization with the saved state, which is
        ''' handed to the base class to restore.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Private Declarations"

        ''' <summary>
        ''' Kept outside the Getter/Setter store, so it is not one of the named values; Friend lets
        ''' other code in this assembly assign it, and NewTotalInventoryQuantity only reads it back.
        ''' </summary>
        Friend _NewTotalInventoryQuantity As Long

#End Region

#Region "Public properties"
        ''' <summary>
        ''' Tells the framework which collection type holds these objects, here
        ''' InventoryTransactions.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(InventoryTransactions)
            End Get
        End Property

#End Region

#Region "Property Accessors"

        ''' <summary>
        ''' Every accessor below follows the same pattern: the string passed to Getter and Setter
        ''' must match the field name the base class uses, and renaming one side alone breaks the
        ''' mapping.
        ''' </summary>
        Public Overridable Property InventoryTransactionNumber As Long Implements IInventoryTransaction.InventoryTransactionNumber
            Get
                Return Getter("InventoryTransactionNumber")
            End Get
            Set(Value As Long)
                Setter("InventoryTransactionNumber", Value)
            End Set
        End Property

        Public Overridable Property ProductId As Long Implements IInventoryTransaction.ProductId
            Get
                Return Getter("ProductId")
            End Get
            Set(Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property ParentProduct As String Implements IInventoryTransaction.ParentProduct
            Get
                Return Getter("ParentProduct")
            End Get
            Set(Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

        Public Overridable Property ProductCode As String Implements IInventoryTransaction.ProductCode
            Get
                Return Getter("ProductCode")
            End Get
            Set(Value As String)
                Setter("ProductCode", Value)
            End Set
        End Property

        Public Overridable Property TransactionDate As Date Implements IInventoryTransaction.TransactionDate
            Get
                Return Getter("TransactionDate")
            End Get
            Set(Value As Date)
                Setter("TransactionDate", Value)
            End Set
        End Property

        Public Overridable Property TransactionTypeCode As ICode Implements IInventoryTransaction.TransactionTypeCode
            Get
                Return Getter("TransactionTypeCode")
            End Get
            Set(Value As ICode)
                Setter("TransactionTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Reads through the two-argument Getter on the same TransactionTypeCode field, so this and
        ''' TransactionTypeCode always share one stored value.
        ''' </summary>
        Property TransactionTypeCodeString As String Implements IInventoryTransaction.TransactionTypeCodeString
            Get
                Return Getter("TransactionTypeCode", True)
            End Get
            Set(Value As String)
                ' Looks the text up in the List of the current TransactionTypeCode object, turns
                ' the match into a code object and assigns it through the ICode property, so the
                ' change goes through the same Setter call as a direct assignment.
                TransactionTypeCode = TransactionTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property AdjustmentCode As ICode Implements IInventoryTransaction.AdjustmentCode
            Get
                Return Getter("AdjustmentCode")
            End Get
            Set(Value As ICode)
                Setter("AdjustmentCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Text form of AdjustmentCode; it shares that field through the two-argument Getter.
        ''' </summary>
        Property AdjustmentCodeString As String Implements IInventoryTransaction.AdjustmentCodeString
            Get
                Return Getter("AdjustmentCode", True)
            End Get
            Set(Value As String)
                ' Resolves the text through the List of the current AdjustmentCode object and
                ' stores the resulting code through the ICode property.
                AdjustmentCode = AdjustmentCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property VendorMasterCustomer As String Implements IInventoryTransaction.VendorMasterCustomer
            Get
                Return Getter("VendorMasterCustomer")
            End Get
            Set(Value As String)
                Setter("VendorMasterCustomer", Value)
            End Set
        End Property

        Public Overridable Property VendorSubCustomer As Integer Implements IInventoryTransaction.VendorSubCustomer
            Get
                Return Getter("VendorSubCustomer")
            End Get
            Set(Value As Integer)
                Setter("VendorSubCustomer", Value)
            End Set
        End Property

        Public Overridable Property VendorReferenceNumber As String Implements IInventoryTransaction.VendorReferenceNumber
            Get
                Return Getter("VendorReferenceNumber")
            End Get
            Set(Value As String)
                Setter("VendorReferenceNumber", Value)
            End Set
        End Property

        Public Overridable Property PONumber As String Implements IInventoryTransaction.PONumber
            Get
                Return Getter("PONumber")
            End Get
            Set(Value As String)
                Setter("PONumber", Value)
            End Set
        End Property

        Public Overridable Property OrderNumber As String Implements IInventoryTransaction.OrderNumber
            Get
                Return Getter("OrderNumber")
            End Get
            Set(Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property ShipViaCode As ICode Implements IInventoryTransaction.ShipViaCode
            Get
                Return Getter("ShipViaCode")
            End Get
            Set(Value As ICode)
                Setter("ShipViaCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Text form of ShipViaCode; reading and writing both go to the ShipViaCode field.
        ''' </summary>
        Property ShipViaCodeString As String Implements IInventoryTransaction.ShipViaCodeString
            Get
                Return Getter("ShipViaCode", True)
            End Get
            Set(Value As String)
                ' Resolves the text through the List of the current ShipViaCode object and assigns
                ' the resulting code object through ShipViaCode.
                ShipViaCode = ShipViaCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property TransactionQuantity As Long Implements IInventoryTransaction.TransactionQuantity
            Get
                Return Getter("TransactionQuantity")
            End Get
            Set(Value As Long)
                Setter("TransactionQuantity", Value)
            End Set
        End Property

        Public Overridable Property UnitCost As Decimal Implements IInventoryTransaction.UnitCost
            Get
                Return Getter("UnitCost")
            End Get
            Set(Value As Decimal)
                Setter("UnitCost", Value)
            End Set
        End Property

        Public Overridable Property TotalCost As Decimal Implements IInventoryTransaction.TotalCost
            Get
                Return Getter("TotalCost")
            End Get
            Set(Value As Decimal)
                Setter("TotalCost", Value)
            End Set
        End Property

        Public Overridable Property CurrentAverageCost As Decimal Implements IInventoryTransaction.CurrentAverageCost
            Get
                Return Getter("CurrentAverageCost")
            End Get
            Set(Value As Decimal)
                Setter("CurrentAverageCost", Value)
            End Set
        End Property

        Public Overridable Property CurrentTotalInventoryQuantity As Long Implements IInventoryTransaction.CurrentTotalInventoryQuantity
            Get
                Return Getter("CurrentTotalInventoryQuantity")
            End Get
            Set(Value As Long)
                Setter("CurrentTotalInventoryQuantity", Value)
            End Set
        End Property

        Public Overridable Property NewAverageCost As Decimal Implements IInventoryTransaction.NewAverageCost
            Get
                Return Getter("NewAverageCost")
            End Get
            Set(Value As Decimal)
                Setter("NewAverageCost", Value)
            End Set
        End Property

        Public Overridable Property Comments As String Implements IInventoryTransaction.Comments
            Get
                Return Getter("Comments")
            End Get
            Set(Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId As String Implements IInventoryTransaction.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements IInventoryTransaction.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency values from here to ConcurrencyId have no setter, so callers
        ''' can only read them, and they are filled only through the base field store.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IInventoryTransaction.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IInventoryTransaction.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IInventoryTransaction.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IInventoryTransaction.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IInventoryTransaction.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        Public Overridable Property OrderLineNumber As Integer Implements IInventoryTransaction.OrderLineNumber
            Get
                Return Getter("OrderLineNumber")
            End Get
            Set(Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property BinLocation As String Implements IInventoryTransaction.BinLocation
            Get
                Return Getter("BinLocation")
            End Get
            Set(Value As String)
                Setter("BinLocation", Value)
            End Set
        End Property

        Public Overridable Property WarehouseId As String Implements IInventoryTransaction.WarehouseId
            Get
                Return Getter("WarehouseId")
            End Get
            Set(Value As String)
                Setter("WarehouseId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The related-record properties through OrderLineInfo are read-only lookups by name
        ''' through Getter, and none of them is in the PropertyDescriptors name list.
        ''' </summary>
        Public Overridable ReadOnly Property WarehouseInfo As API.ProductInfo.IProductWarehouse Implements IInventoryTransaction.WarehouseInfo
            Get
                Return Getter("WarehouseInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property BinLocationInfo As API.ProductInfo.IProductWarehouseBin Implements IInventoryTransaction.BinLocationInfo
            Get
                Return Getter("BinLocationInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property VendorInfo As API.CustomerInfo.ICustomer Implements IInventoryTransaction.VendorInfo
            Get
                Return Getter("VendorInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property ProductInfo As API.ProductInfo.IProduct Implements IInventoryTransaction.ProductInfo
            Get
                Return Getter("ProductInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderLineInfo As API.OrderInfo.IOrderDetail Implements IInventoryTransaction.OrderLineInfo
            Get
                Return Getter("OrderLineInfo")
            End Get
        End Property

        ''' <summary>
        ''' Unlike every other property, this one skips Getter and returns the Friend field
        ''' directly, so it shows 0 until code in the assembly sets it.
        ''' </summary>
        Public Overridable ReadOnly Property NewTotalInventoryQuantity As Long Implements IInventoryTransaction.NewTotalInventoryQuantity
            Get
                Return _NewTotalInventoryQuantity
            End Get
        End Property

#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' Builds the descriptor collection used for binding: only properties marked Bindable(True)
        ''' on the API type mapped to IInventoryTransaction are fetched, then sorted into the order
        ''' given by the name array.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' Must equal the number of names assigned below, 30 (indexes 0 to 29); adding a name
            ' without raising it overflows the array.
            Const propCount As Integer = 30

            Dim propertyNames(propCount - 1) As String
            ' One-element filter array, so GetProperties keeps only properties that carry a
            ' matching BindableAttribute.
            Dim propertyFilter(0) As Attribute

            ' Array position sets display order, so InventoryTransactionNumber comes first and
            ' WarehouseId last. The text properties, related-record properties and
            ' NewTotalInventoryQuantity are not listed.
            propertyNames(0) = "InventoryTransactionNumber"
            propertyNames(1) = "ProductId"
            propertyNames(2) = "ParentProduct"
            propertyNames(3) = "ProductCode"
            propertyNames(4) = "TransactionDate"
            propertyNames(5) = "TransactionTypeCode"
            propertyNames(6) = "AdjustmentCode"
            propertyNames(7) = "VendorMasterCustomer"
            propertyNames(8) = "VendorSubCustomer"
            propertyNames(9) = "VendorReferenceNumber"
            propertyNames(10) = "PONumber"
            propertyNames(11) = "OrderNumber"
            propertyNames(12) = "ShipViaCode"
            propertyNames(13) = "TransactionQuantity"
            propertyNames(14) = "UnitCost"
            propertyNames(15) = "TotalCost"
            propertyNames(16) = "CurrentAverageCost"
            propertyNames(17) = "CurrentTotalInventoryQuantity"
            propertyNames(18) = "NewAverageCost"
            propertyNames(19) = "Comments"
            propertyNames(20) = "OrganizationId"
            propertyNames(21) = "OrganizationUnitId"
            propertyNames(22) = "AddedBy"
            propertyNames(23) = "AddedOn"
            propertyNames(24) = "ChangedBy"
            propertyNames(25) = "ChangedOn"
            propertyNames(26) = "ConcurrencyId"
            propertyNames(27) = "OrderLineNumber"
            propertyNames(28) = "BinLocation"
            propertyNames(29) = "WarehouseId"

            propertyFilter(0) = New ComponentModel.BindableAttribute(True)

            ' Resolves the concrete API type for the interface through App, so any registered
            ' subclass of this class supplies the descriptors, and reads them through the shared
            ' type cache.
            Dim pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IInventoryTransaction)), propertyFilter)

            ' PropertyDescriptorCollection.Sort with a name array puts the named descriptors first
            ' in array order, and any other descriptors that passed the filter follow after them.
            Return pdc.Sort(propertyNames)

        End Function

#End Region

    End Class
End Namespace
