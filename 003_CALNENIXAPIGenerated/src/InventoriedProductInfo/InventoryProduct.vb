' Defines the inventory-side business object for a product, which keeps the stock settings for one
' product record and exposes its computed stock and cost totals. Stored settings go through the
' base class's named Getter and Setter, keyed by a field name string, while the totals, pre-order
' state and adjustment code list sit in Friend fields that this class only reads. The String
' companions of the code-typed properties turn text into a code object through the current code's
' list and assign it back through the typed property. The stock operations throw here and are
' Overridable, so working behavior has to come from an overriding type. A shared helper returns
' the bindable property descriptors in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo

Namespace InventoriedProductInfo
''' <summary>
''' Inventory Product
''' </summary>
<Serializable()>
<Description("Inventory Product")>
Public Class InventoryProduct
    Inherits BusinessObject
    Implements IInventoryProduct

    ''' <summary>
    ''' The Friend fields below are not stored through Getter and Setter, and nothing in this class
    ''' assigns them. They keep their type defaults (False, 0, 0D, Nothing) until other code in the
    ''' same assembly fills them, and the read-only properties further down return them as they are.
    ''' </summary>
    Friend _IsValidForTransaction As Boolean
    Friend _TotalBackorderedQuantity As Long
    Friend _TotalOnBooksQuantity As Long
    Friend _TotalOnShelfQuantity As Long
    Friend _TotalCommittedQtyWithNoPackingSlip As Long
    Friend _TotalCommittedQtyWithPackingSlip As Long
    ''' <summary>
    ''' Available and backordered quantities are kept twice, once over all stock and once without
    ''' the POS portion. The POS portion has its own pair of fields, so code that fills these must
    ''' keep the pairs consistent with each other.
    ''' </summary>
    Friend _TotalAvailableQuantity As Long
    Friend _TotalAvailableQuantityExceptPOS As Long
    Friend _TotalBackorderedQuantityExceptPOS As Long
    Friend _POSQuantity As Long
    Friend _POSBackorderedQuantity As Long
    Friend _TotalInventoryValue As Decimal
    ''' <summary>
    ''' The three New* fields hold projected values, such as the average cost and totals after a
    ''' pending receipt. They are separate from the stored AverageUnitCost, so reading them never
    ''' changes the persisted cost.
    ''' </summary>
    Friend _NewAverageCost As Decimal
    Friend _NewTotalInventoryQuantity As Long
    Friend _NewTotalInventoryValue As Decimal
    Friend _TotalCommittedQty As Long
    ''' <summary>
    ''' The adjustment code list is exposed read-only and is Nothing until assembly code sets it.
    ''' Callers listing adjustment types should expect a null list on a fresh object.
    ''' </summary>
    Friend _AdjustmentCodeList As ICodeList
    Friend _TotalInventoryValueOnBooks As Decimal
    Friend _IsPreOrder As Boolean


#Region "Constructors"

    ''' <summary>
    ''' Builds an object with no container and no data row, leaving setup to the base class's
    ''' parameterless constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection with no backing row. Nothing is passed explicitly, so
    ''' the base class receives the same two-argument call that the row overload makes.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow inside its collection, which is the path used when
    ''' materializing rows loaded from storage.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, without a container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor paired with the Serializable attribute. The formatter calls it
    ''' with the stored SerializationInfo, and the base class restores the state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Names the collection type that holds this object, so base-class code can tell which
    ''' container class goes with an InventoryProduct.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type Implements IBusinessObject.ContainerType
        Get
            Return GetType(InventoryProducts)
        End Get
    End Property

    ''' <summary>
    ''' Product Id
    ''' </summary>
    Public Overridable Property ProductId As Long Implements IInventoryProduct.ProductId
        Get
            ' Reads the value stored under the field name "ProductId". Every stored property below
            ' follows this pattern, so the string passed here must match the underlying field name
            ' exactly or the read targets a different field.
            Return Me.Getter("ProductId")
        End Get
        Set(ByVal Value As Long)
            ' Writes through the base class by field name rather than to a private field, so
            ' change tracking and storage stay with BusinessObject.
            Me.Setter("ProductId", Value)
        End Set
    End Property

    ''' <summary>
    ''' ISBN 
    ''' </summary>
    Public Overridable Property ISBN As String Implements IInventoryProduct.ISBN
        Get
            Return Me.Getter("ISBN")
        End Get
        Set(ByVal Value As String)
            Me.Setter("ISBN", Value)
        End Set
    End Property

    ''' <summary>
    ''' may be inventoried, may not
    ''' </summary>
    Public Overridable Property InventoriedFlag As Boolean Implements IInventoryProduct.InventoriedFlag
        Get
            Return Me.Getter("InventoriedFlag")
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("InventoriedFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' allows backordering, orders not filled ship when available
    ''' </summary>
    Public Overridable Property AllowBackordersFlag As Boolean Implements IInventoryProduct.AllowBackordersFlag
        Get
            Return Me.Getter("AllowBackordersFlag")
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("AllowBackordersFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' weight of one unit 
    ''' </summary>
    Public Overridable Property UnitWeight As Decimal Implements IInventoryProduct.UnitWeight
        Get
            Return Me.Getter("UnitWeight")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("UnitWeight", Value)
        End Set
    End Property

    ''' <summary>
    ''' stores the inventory costing method 
    ''' </summary>
    Public Overridable Property CostMethodCode As ICode Implements IInventoryProduct.CostMethodCode
        Get
            Return Me.Getter("CostMethodCode")
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("CostMethodCode", Value)
        End Set
    End Property
    Public Property CostMethodCodeString As String Implements IInventoryProduct.CostMethodCodeString
        Get
            ' Reads the same field name as CostMethodCode, but passes True to Getter to select its
            ' alternate form, and that result is returned as this String.
            Return Me.Getter("CostMethodCode", True)
        End Get
        Set(value As String)
            ' Looks the text up in the list that belongs to the current code value, then assigns
            ' the resulting code object through the typed property so the write still goes through
            ' Setter. It therefore depends on CostMethodCode already holding a code object whose
            ' list can resolve the text.
            CostMethodCode = CostMethodCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' average unit cost 
    ''' </summary>
    Public Overridable Property AverageUnitCost As Decimal Implements IInventoryProduct.AverageUnitCost
        Get
            Return Me.Getter("AverageUnitCost")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("AverageUnitCost", Value)
        End Set
    End Property

    ''' <summary>
    ''' cost date
    ''' </summary>
    Public Overridable Property CostDate As Date Implements IInventoryProduct.CostDate
        Get
            Return Me.Getter("CostDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("CostDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' quantity level at which to automatically create purchase order 
    ''' </summary>
    Public Overridable Property ReorderLevel As Long Implements IInventoryProduct.ReorderLevel
        Get
            Return Me.Getter("ReorderLevel")
        End Get
        Set(ByVal Value As Long)
            Me.Setter("ReorderLevel", Value)
        End Set
    End Property

    ''' <summary>
    ''' quantity to reorder each time 
    ''' </summary>
    Public Overridable Property ReorderQuantity As Long Implements IInventoryProduct.ReorderQuantity
        Get
            Return Me.Getter("ReorderQuantity")
        End Get
        Set(ByVal Value As Long)
            Me.Setter("ReorderQuantity", Value)
        End Set
    End Property

    ''' <summary>
    ''' used in receiving to check for a default vendor 
    ''' </summary>
    Public Overridable Property VendorMasterCustomer As String Implements IInventoryProduct.VendorMasterCustomer
        Get
            Return Me.Getter("VendorMasterCustomer")
        End Get
        Set(ByVal Value As String)
            Me.Setter("VendorMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' used in receiving to check for a default vendor 
    ''' </summary>
    Public Overridable Property VendorSubCustomer As Integer Implements IInventoryProduct.VendorSubCustomer
        Get
            Return Me.Getter("VendorSubCustomer")
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("VendorSubCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' Added By User
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IInventoryProduct.AddedBy
        Get
            ' The audit properties (AddedBy, AddedOn, ChangedBy, ChangedOn) and ConcurrencyId have
            ' getters only, so callers cannot change them through this type, while their values
            ' remain readable from the stored row.
            Return Me.Getter("AddedBy")
        End Get
    End Property

    ''' <summary>
    ''' Added On Date
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements IInventoryProduct.AddedOn
        Get
            Return Me.Getter("AddedOn")
        End Get
    End Property

    ''' <summary>
    ''' Changed By User
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements IInventoryProduct.ChangedBy
        Get
            Return Me.Getter("ChangedBy")
        End Get
    End Property

    ''' <summary>
    ''' Changed On Date
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements IInventoryProduct.ChangedOn
        Get
            Return Me.Getter("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' Concurrency Id
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IInventoryProduct.ConcurrencyId
        Get
            ' The concurrency value is exposed read-only, so only code below this API can change
            ' it. Callers can read it, for example to compare row versions, but cannot set it.
            Return Me.Getter("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    ''' the next date receipts will be accepted
    ''' </summary>
    Public Overridable Property NextInventoryReceiptDate As Date Implements IInventoryProduct.NextInventoryReceiptDate
        Get
            Return Me.Getter("NextInventoryReceiptDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("NextInventoryReceiptDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' details
    ''' </summary>
    Public Overridable ReadOnly Property Details As IInventoryProductDetails Implements IInventoryProduct.Details
        Get
            ' The related collections and objects (Details, Product, Transactions, VendorInfo) are
            ' fetched through Getter by name like scalar fields and have no setter. Callers work
            ' with the returned objects instead of replacing them.
            Return Me.Getter("Details")
        End Get
    End Property

    ''' <summary>
    ''' product linked to inventory product
    ''' </summary>
    Public Overridable ReadOnly Property Product As IProduct Implements IInventoryProduct.Product
        Get
            Return Me.Getter("Product")
        End Get
    End Property

    ''' <summary>
    ''' transactions
    ''' </summary>
    Public Overridable ReadOnly Property Transactions As IInventoryTransactions Implements IInventoryProduct.Transactions
        Get
            Return Me.Getter("Transactions")
        End Get
    End Property

    ''' <summary>
    ''' Vendor
    ''' </summary>
    Public Overridable ReadOnly Property VendorInfo As ICustomer Implements IInventoryProduct.VendorInfo
        Get
            Return Me.Getter("VendorInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property IsValidForTransaction As Boolean Implements IInventoryProduct.IsValidForTransaction
        Get
            ' This flag comes from the Friend field, not from stored data. It reads False until
            ' assembly code sets it, so a fresh object always reports itself as not valid for a
            ' transaction.
            Return _IsValidForTransaction
        End Get
    End Property

    Public Overridable ReadOnly Property TotalBackorderedQuantity As Long Implements IInventoryProduct.TotalBackorderedQuantity
        Get
            Return _TotalBackorderedQuantity
        End Get
    End Property

    Public Overridable ReadOnly Property TotalOnBooksQuantity As Long Implements IInventoryProduct.TotalOnBooksQuantity
        Get
            ' The on-books and on-shelf quantities are separate fields with no relation enforced
            ' here. Any rule linking them to the committed quantities depends on the code that
            ' fills the fields.
            Return _TotalOnBooksQuantity
        End Get
    End Property

    Public Overridable ReadOnly Property TotalOnShelfQuantity As Long Implements IInventoryProduct.TotalOnShelfQuantity
        Get
            Return _TotalOnShelfQuantity
        End Get
    End Property

    Public Overridable ReadOnly Property TotalCommittedQtyWithNoPackingSlip As Long Implements IInventoryProduct.TotalCommittedQtyWithNoPackingSlip
        Get
            ' Committed quantity is split by whether a packing slip exists, and TotalCommittedQty
            ' is held in its own field. This class does not check that the two parts add up to
            ' that total.
            Return _TotalCommittedQtyWithNoPackingSlip
        End Get
    End Property

    Public Overridable ReadOnly Property TotalCommittedQtyWithPackingSlip As Long Implements IInventoryProduct.TotalCommittedQtyWithPackingSlip
        Get
            Return _TotalCommittedQtyWithPackingSlip
        End Get
    End Property

    Public Overridable ReadOnly Property TotalAvailableQuantity As Long Implements IInventoryProduct.TotalAvailableQuantity
        Get
            Return _TotalAvailableQuantity
        End Get
    End Property

    Public Overridable ReadOnly Property TotalAvailableQuantityExceptPOS As Long Implements IInventoryProduct.TotalAvailableQuantityExceptPOS
        Get
            Return _TotalAvailableQuantityExceptPOS
        End Get
    End Property

    Public Overridable ReadOnly Property TotalBackorderedQuantityExceptPOS As Long Implements IInventoryProduct.TotalBackorderedQuantityExceptPOS
        Get
            Return _TotalBackorderedQuantityExceptPOS
        End Get
    End Property

    Public Overridable ReadOnly Property POSQuantity As Long Implements IInventoryProduct.POSQuantity
        Get
            Return _POSQuantity
        End Get
    End Property

    Public Overridable ReadOnly Property POSBackorderedQuantity As Long Implements IInventoryProduct.POSBackorderedQuantity
        Get
            Return _POSBackorderedQuantity
        End Get
    End Property

    Public Overridable ReadOnly Property TotalInventoryValue As Decimal Implements IInventoryProduct.TotalInventoryValue
        Get
            Return _TotalInventoryValue
        End Get
    End Property

    Public Overridable ReadOnly Property NewAverageCost As Decimal Implements IInventoryProduct.NewAverageCost
        Get
            ' Returns the projected average cost from the Friend field, which differs from
            ' AverageUnitCost, the stored value read through Getter.
            Return _NewAverageCost
        End Get
    End Property

    Public Overridable ReadOnly Property NewTotalInventoryQuantity As Long Implements IInventoryProduct.NewTotalInventoryQuantity
        Get
            Return _NewTotalInventoryQuantity
        End Get
    End Property

    Public Overridable ReadOnly Property NewTotalInventoryValue As Decimal Implements IInventoryProduct.NewTotalInventoryValue
        Get
            Return _NewTotalInventoryValue
        End Get
    End Property

    Public Overridable Property CogsAccount As ICode Implements IInventoryProduct.CogsAccount
        Get
            Return Me.Getter("CogsAccount")
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("CogsAccount", Value)
        End Set
    End Property
    Public Property CogsAccountString As String Implements IInventoryProduct.CogsAccountString
        Get
            ' Same pattern as CostMethodCodeString, applied to the cost-of-goods-sold account
            ' code.
            Return Me.Getter("CogsAccount", True)
        End Get
        Set(value As String)
            ' The lookup uses the list attached to the current CogsAccount value, so the property
            ' needs an existing code object before text can be assigned.
            CogsAccount = CogsAccount.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property InventoryAccount As ICode Implements IInventoryProduct.InventoryAccount
        Get
            Return Me.Getter("InventoryAccount")
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("InventoryAccount", Value)
        End Set
    End Property
    Public Property InventoryAccountString As String Implements IInventoryProduct.InventoryAccountString
        Get
            ' Same pattern as CostMethodCodeString, applied to the inventory account code.
            Return Me.Getter("InventoryAccount", True)
        End Get
        Set(value As String)
            ' The text is resolved against the current InventoryAccount's list, and the result is
            ' assigned through the typed property so the write goes through Setter.
            InventoryAccount = InventoryAccount.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable ReadOnly Property TotalCommittedQty As Long Implements IInventoryProduct.TotalCommittedQty
        Get
            Return _TotalCommittedQty
        End Get
    End Property

    Public Overridable ReadOnly Property AdjustmentCodeList As ICodeList Implements IInventoryProduct.AdjustmentCodeList
        Get
            Return _AdjustmentCodeList
        End Get
    End Property

    ''' <summary>
    ''' Total Inventory Value
    ''' </summary>
    Public Overridable Property AverageUnitCostExtended As Decimal Implements IInventoryProduct.AverageUnitCostExtended
        Get
            ' Although its summary describes it as the total inventory value, this property is
            ' stored and written by name like the other stored settings. TotalInventoryValue and
            ' TotalInventoryValueOnBooks, by contrast, come from Friend fields.
            Return Me.Getter("AverageUnitCostExtended")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("AverageUnitCostExtended", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property TotalInventoryValueOnBooks As Decimal Implements IInventoryProduct.TotalInventoryValueOnBooks
        Get
            Return _TotalInventoryValueOnBooks
        End Get
    End Property

    ''' <summary>
    ''' LimitedQuantityThreshold
    ''' </summary>
    Public Overridable Property LimitedQuantityThreshold As Integer Implements IInventoryProduct.LimitedQuantityThreshold
        Get
            ' Stored as an Integer, while the reorder and quantity totals are Long. Code comparing
            ' this threshold against those totals will widen it to Long.
            Return Me.Getter("LimitedQuantityThreshold")
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("LimitedQuantityThreshold", Value)
        End Set
    End Property

    ''' <summary>
    ''' WebDisplayOutOfStockFlag
    ''' </summary>
    Public Overridable Property WebDisplayOutOfStockFlag As Boolean Implements IInventoryProduct.WebDisplayOutOfStockFlag
        Get
            Return Me.Getter("WebDisplayOutOfStockFlag")
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("WebDisplayOutOfStockFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' PreorderAvailableDate
    ''' </summary>
    Public Overridable Property PreorderAvailableDate As Date Implements IInventoryProduct.PreorderAvailableDate
        Get
            Return Me.Getter("PreorderAvailableDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("PreorderAvailableDate", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property IsPreOrder As Boolean Implements IInventoryProduct.IsPreOrder
        Get
            ' The pre-order flag comes from a Friend field and is not derived from
            ' PreorderAvailableDate in this class. Setting the date alone leaves IsPreOrder
            ' unchanged.
            Return _IsPreOrder
        End Get
    End Property

    ''' <summary>
    ''' Every stock operation from here to GetCurrentAverageUnitCostExtended throws
    ''' NotImplementedException in this class. They are Overridable so that an overriding type can
    ''' supply the behavior, and calling them on a plain InventoryProduct always throws. The
    ''' optional parameters default to 0D, 0 or Nothing, so an override has to treat those values as
    ''' meaning not supplied.
    ''' </summary>
    Public Overridable Function ReceiveInventory(ByVal Warehouse As String, ByVal BinLocation As String, ByVal ReceiptDate As Date, ByVal Quantity As Long, Optional ByVal UnitCost As Decimal = 0D, Optional ByVal TotalCost As Decimal = 0D, Optional ByVal VendorMastCustID As String = Nothing, Optional ByVal VendorSubCustID As Integer = 0, Optional ByVal ShippedBy As String = Nothing, Optional ByVal PONumber As String = Nothing, Optional ByVal VendorReference As String = Nothing, Optional ByVal NewAverageCost As Decimal = 0D) As Boolean Implements IInventoryProduct.ReceiveInventory
        Throw New System.NotImplementedException(" ReceiveInventory is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' The adjustment type is a String here, so an override that accepts it has to match it against
    ''' the adjustment codes itself.
    ''' </summary>
    Public Overridable Function AdjustInventory(ByVal Warehouse As String, ByVal BinLocation As String, ByVal AdjustmentDate As Date, ByVal Quantity As Long, ByVal AdjustmentType As String, Optional ByVal Comments As String = Nothing) As Boolean Implements IInventoryProduct.AdjustInventory
        Throw New System.NotImplementedException(" AdjustInventory is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Takes the same warehouse, bin, quantity and type as AdjustInventory, apart from date and
    ''' comments, so an override can run it as a pre-check before adjusting.
    ''' </summary>
    Public Overridable Function ValidateInventory(ByVal Warehouse As String, ByVal BinLocation As String, ByVal Quantity As Long, ByVal AdjustmentType As String) As Boolean Implements IInventoryProduct.ValidateInventory
        Throw New System.NotImplementedException(" ValidateInventory is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' There are two transfer overloads, and this one takes no comments. Both throw here, so an
    ''' override has to replace each one on its own.
    ''' </summary>
    Public Overridable Function TransferInventory(ByVal WarehouseFrom As String, ByVal BinLocationFrom As String, ByVal WarehouseTo As String, ByVal BinLocationTo As String, ByVal TransferDate As Date, ByVal Quantity As Long) As Boolean Implements IInventoryProduct.TransferInventory
        Throw New System.NotImplementedException(" TransferInventory is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function TransferInventory(ByVal WarehouseFrom As String, ByVal BinLocationFrom As String, ByVal WarehouseTo As String, ByVal BinLocationTo As String, ByVal TransferDate As Date, ByVal Quantity As Long, ByVal Comments As String) As Boolean Implements IInventoryProduct.TransferInventory
        Throw New System.NotImplementedException(" TransferInventory is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetCurrentTotalInventoryQuantity() As Long Implements IInventoryProduct.GetCurrentTotalInventoryQuantity
        Throw New System.NotImplementedException(" GetCurrentTotalInventoryQuantity is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetCurrentAverageCost() As Decimal Implements IInventoryProduct.GetCurrentAverageCost
        Throw New System.NotImplementedException(" GetCurrentAverageCost is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' The optional NewAverageCost defaults to 0D, the same default that ReceiveInventory uses for
    ''' its parameter of that name.
    ''' </summary>
    Public Overridable Function GetNewAverageCost(ByVal CurrentTotalQty As Long, ByVal TxnQty As Long, ByVal NewUnitCost As Decimal, Optional ByVal NewAverageCost As Decimal = 0D) As Decimal Implements IInventoryProduct.GetNewAverageCost
        Throw New System.NotImplementedException(" GetNewAverageCost is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Both bin queries throw here. An override decides how a bin assigned elsewhere is detected.
    ''' </summary>
    Public Overridable Function IsBinAssignedToAnotherProduct(ByVal Warehouse As String, ByVal BinLocation As String) As Boolean Implements IInventoryProduct.IsBinAssignedToAnotherProduct
        Throw New System.NotImplementedException(" IsBinAssignedToAnotherProduct is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' The vendor is identified by a master String and a sub Integer, the same shape as
    ''' VendorMasterCustomer and VendorSubCustomer.
    ''' </summary>
    Public Overridable Function IsVendorValidForTransaction(ByVal VendorMasterCustId As String, ByVal VendorSubCustId As Integer) As Boolean Implements IInventoryProduct.IsVendorValidForTransaction
        Throw New System.NotImplementedException(" IsVendorValidForTransaction is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetCurrentTotalInventoryValue() As Decimal Implements IInventoryProduct.GetCurrentTotalInventoryValue
        Throw New System.NotImplementedException(" GetCurrentTotalInventoryValue is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetCurrentAverageUnitCostExtended() As Decimal Implements IInventoryProduct.GetCurrentAverageUnitCostExtended
        Throw New System.NotImplementedException(" GetCurrentAverageUnitCostExtended is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Helper function to generate the bindable property descriptors in a fixed order
    ''' </summary>
    ''' <returns>ComponentModel.PropertyDescriptorCollection with the sorted descriptors.</returns>
    Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' Filters to properties marked Bindable(true), so properties without that attribute are
        ' left out of the result.
        Dim Attributes As Attribute() = {New ComponentModel.BindableAttribute(True)}
        ' Gets the type from the mapping the application holds for IInventoryProduct, rather than
        ' using GetType(InventoryProduct). The descriptors therefore describe whichever concrete
        ' type is registered for the interface.
        Dim Properties As ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IInventoryProduct)), Attributes)
        ' Fixed display order covering the stored settings only. The String code variants and the
        ' Friend-backed totals are not named, so any of them that are bindable are placed after
        ' these by the sort.
        Dim Order = {"ProductId", "ISBN", "InventoriedFlag", "AllowBackordersFlag", "UnitWeight", "CostMethodCode", "AverageUnitCost", "CostDate", "ReorderLevel",
                                    "ReorderQuantity", "VendorMasterCustomer", "VendorSubCustomer", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId",
                                    "NextInventoryReceiptDate", "CogsAccount", "InventoryAccount", "AverageUnitCostExtended", "LimitedQuantityThreshold", "WebDisplayOutOfStockFlag", "PreorderAvailableDate"
                                    }
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection with the
        ' named properties first, in array order, and the rest sorted alphabetically after them.
        ' For example, bindable ISBN, Zeta and ProductId come back as ProductId, ISBN, Zeta.
        Return Properties.Sort(Order)
    End Function

End Class

End Namespace
