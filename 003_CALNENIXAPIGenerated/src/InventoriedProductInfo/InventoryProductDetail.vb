' Holds one inventory-detail record whose stored values (product, organization, warehouse and bin
' keys, quantity counters, backorder date, audit stamps and flags) are read and written through
' the BusinessObject base's Getter and Setter, keyed by property name. The constructors hand every
' argument straight to the base, so the object can start empty, attached to a collection, bound to
' a DataRow, built from a schema or deserialized. A few values (CanSkipUpdateCheck, WarehouseList,
' TotalCommitted, NetAvailableQuantity, OrganizationInfo) are kept in Friend fields instead and
' never go through Setter. PropertyDescriptors gives data-binding code the bindable properties in
' a fixed display order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.ProductInfo
Namespace InventoriedProductInfo
    ''' <summary>
    ''' Serializable works together with the (info, context) constructor below; the formatter needs
    ''' both to rebuild an instance.
    ''' </summary>
    <Serializable()>
    <Description("Inventory Product Detail")>
    Public Class InventoryProductDetail
        Inherits BusinessObject
        Implements IInventoryProductDetail

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the item belongs to the collection but gets no row data
        ''' from the caller.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the item to an existing DataRow and its owning collection; both go to the base
        ''' unchanged.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub


        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Deserialization constructor; restoring state is left to the base, and this class adds no
        ''' handling for its own Friend fields.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Names InventoryProductDetails as the collection type that holds these items.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(InventoryProductDetails)
            End Get
        End Property
        ''' <summary>
        ''' Resolves the concrete API type registered for IInventoryProductDetail, keeps only its
        ''' properties marked Bindable(True), then orders them by the name list below.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' A VB array bound of 0 gives exactly one element.
            Dim attrs(0) As Attribute
            attrs(0) = New BindableAttribute(True)
            Dim ps As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IInventoryProductDetail)), attrs)

            ' A bound of 21 gives 22 slots, indexes 0 to 21; adding a name means raising the bound
            ' or the new index is out of range.
            Dim propertyNames(21) As String
            propertyNames(0) = "ProductId"
            propertyNames(1) = "PrioritySeq"
            propertyNames(2) = "OrganizationId"
            propertyNames(3) = "OrganizationUnitId"
            propertyNames(4) = "OnBooksQuantity"
            propertyNames(5) = "ShippedNumberInventoryQuantity"
            propertyNames(6) = "OnShelfQuantity"
            propertyNames(7) = "CommittedQtyWithPackingSlip"
            propertyNames(8) = "CommittedQtyWithNoPackingSlip"
            propertyNames(9) = "AvailableQuantity"
            propertyNames(10) = "BackorderedQuantity"
            propertyNames(11) = "AdjustedQuantity"
            propertyNames(12) = "BackorderDate"
            propertyNames(13) = "AddedBy"
            propertyNames(14) = "AddedOn"
            propertyNames(15) = "ChangedBy"
            propertyNames(16) = "ChangedOn"
            propertyNames(17) = "ConcurrencyId"
            propertyNames(18) = "ActiveFlag"
            propertyNames(19) = "WarehouseId"
            propertyNames(20) = "BinLocation"
            propertyNames(21) = "IncludeOnPackingSlipFlag"
            ' PropertyDescriptorCollection.Sort puts the named properties first in list order and
            ' the rest alphabetically after them; names with no matching descriptor are skipped.
            ' For example, a bindable Transactions, which is not listed, would come after
            ' IncludeOnPackingSlipFlag.
            Return ps.Sort(propertyNames)
        End Function

        ''' <summary>
        ''' The string key must match the name the base stores the value under. A Nothing from
        ''' Getter becomes 0 under CType, and any value that cannot convert to Long throws
        ''' InvalidCastException.
        ''' </summary>
        Public Overridable Property [ProductId] As Long Implements IInventoryProductDetail.ProductId
            Get
                Return CType((Getter("ProductId")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("ProductId", value)
            End Set
        End Property

        Public Overridable Property [PrioritySeq] As Integer Implements IInventoryProductDetail.PrioritySeq
            Get
                Return CType((Getter("PrioritySeq")), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("PrioritySeq", value)
            End Set
        End Property

        ''' <summary>
        ''' For String, CType lets Nothing pass through as Nothing, not an empty string.
        ''' </summary>
        Public Overridable Property [OrganizationId] As String Implements IInventoryProductDetail.OrganizationId
            Get
                Return CType((Getter("OrganizationId")), String)
            End Get
            Set(ByVal value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        Public Overridable Property [OrganizationUnitId] As String Implements IInventoryProductDetail.OrganizationUnitId
            Get
                Return CType((Getter("OrganizationUnitId")), String)
            End Get
            Set(ByVal value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

        Public Overridable Property [OnBooksQuantity] As Long Implements IInventoryProductDetail.OnBooksQuantity
            Get
                Return CType((Getter("OnBooksQuantity")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("OnBooksQuantity", value)
            End Set
        End Property

        Public Overridable Property [ShippedNumberInventoryQuantity] As Long Implements IInventoryProductDetail.ShippedNumberInventoryQuantity
            Get
                Return CType((Getter("ShippedNumberInventoryQuantity")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("ShippedNumberInventoryQuantity", value)
            End Set
        End Property

        Public Overridable Property [OnShelfQuantity] As Long Implements IInventoryProductDetail.OnShelfQuantity
            Get
                Return CType((Getter("OnShelfQuantity")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("OnShelfQuantity", value)
            End Set
        End Property

        Public Overridable Property [CommittedQtyWithPackingSlip] As Long Implements IInventoryProductDetail.CommittedQtyWithPackingSlip
            Get
                Return CType((Getter("CommittedQtyWithPackingSlip")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("CommittedQtyWithPackingSlip", value)
            End Set
        End Property

        Public Overridable Property [CommittedQtyWithNoPackingSlip] As Long Implements IInventoryProductDetail.CommittedQtyWithNoPackingSlip
            Get
                Return CType((Getter("CommittedQtyWithNoPackingSlip")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("CommittedQtyWithNoPackingSlip", value)
            End Set
        End Property

        Public Overridable Property [AvailableQuantity] As Long Implements IInventoryProductDetail.AvailableQuantity
            Get
                Return CType((Getter("AvailableQuantity")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("AvailableQuantity", value)
            End Set
        End Property

        Public Overridable Property [BackorderedQuantity] As Long Implements IInventoryProductDetail.BackorderedQuantity
            Get
                Return CType((Getter("BackorderedQuantity")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("BackorderedQuantity", value)
            End Set
        End Property

        Public Overridable Property [AdjustedQuantity] As Long Implements IInventoryProductDetail.AdjustedQuantity
            Get
                Return CType((Getter("AdjustedQuantity")), Long)
            End Get
            Set(ByVal value As Long)
                Setter("AdjustedQuantity", value)
            End Set
        End Property

        ''' <summary>
        ''' If Getter returns Nothing, CType yields Date.MinValue, not an error.
        ''' </summary>
        Public Overridable Property [BackorderDate] As Date Implements IInventoryProductDetail.BackorderDate
            Get
                Return CType((Getter("BackorderDate")), Date)
            End Get
            Set(ByVal value As Date)
                Setter("BackorderDate", value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties have no Set, so their values can only come through the base, never
        ''' from callers of this class.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedBy] As String Implements IInventoryProductDetail.AddedBy
            Get
                Return CType((Getter("AddedBy")), String)
            End Get
        End Property

        Public Overridable ReadOnly Property [AddedOn] As Date Implements IInventoryProductDetail.AddedOn
            Get
                Return CType((Getter("AddedOn")), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property [ChangedBy] As String Implements IInventoryProductDetail.ChangedBy
            Get
                Return CType((Getter("ChangedBy")), String)
            End Get
        End Property

        Public Overridable ReadOnly Property [ChangedOn] As Date Implements IInventoryProductDetail.ChangedOn
            Get
                Return CType((Getter("ChangedOn")), Date)
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is read-only here; any change to it is left to the base.
        ''' </summary>
        Public Overridable ReadOnly Property [ConcurrencyId] As Long Implements IInventoryProductDetail.ConcurrencyId
            Get
                Return CType((Getter("ConcurrencyId")), Long)
            End Get
        End Property

        ''' <summary>
        ''' Returns the child transaction collection from Getter; it is not in the
        ''' PropertyDescriptors order list.
        ''' </summary>
        Public Overridable ReadOnly Property [Transactions] As IInventoryTransactions Implements IInventoryProductDetail.Transactions
            Get
                Return CType((Getter("Transactions")), IInventoryTransactions)
            End Get
        End Property

        Public Overridable Property [ActiveFlag] As Boolean Implements IInventoryProductDetail.ActiveFlag
            Get
                Return CType((Getter("ActiveFlag")), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("ActiveFlag", value)
            End Set
        End Property

        Public Overridable Property [WarehouseId] As String Implements IInventoryProductDetail.WarehouseId
            Get
                Return CType((Getter("WarehouseId")), String)
            End Get
            Set(ByVal value As String)
                Setter("WarehouseId", value)
            End Set
        End Property

        Public Overridable Property [BinLocation] As String Implements IInventoryProductDetail.BinLocation
            Get
                Return CType((Getter("BinLocation")), String)
            End Get
            Set(ByVal value As String)
                Setter("BinLocation", value)
            End Set
        End Property

        ''' <summary>
        ''' Read separately from the BinLocation string; nothing in this class updates it when
        ''' BinLocation is set.
        ''' </summary>
        Public Overridable ReadOnly Property [BinLocationInfo] As IProductWarehouseBin Implements IInventoryProductDetail.BinLocationInfo
            Get
                Return CType((Getter("BinLocationInfo")), IProductWarehouseBin)
            End Get
        End Property

        ''' <summary>
        ''' Read separately from WarehouseId; setting WarehouseId does not refresh it here.
        ''' </summary>
        Public Overridable ReadOnly Property [WarehouseInfo] As IProductWarehouse Implements IInventoryProductDetail.WarehouseInfo
            Get
                Return CType((Getter("WarehouseInfo")), IProductWarehouse)
            End Get
        End Property


        ''' <summary>
        ''' Plain field, not passed through Setter, so any change handling the base does for Setter
        ''' values does not apply to it.
        ''' </summary>
        Friend _CanSkipUpdateCheck As Boolean
        Public Overridable Property [CanSkipUpdateCheck] As Boolean Implements IInventoryProductDetail.CanSkipUpdateCheck
            Get
                Return _CanSkipUpdateCheck
            End Get
            Set(value As Boolean)
                _CanSkipUpdateCheck = value
            End Set
        End Property


        ''' <summary>
        ''' Held only in memory on this instance; Setter never sees it.
        ''' </summary>
        Friend _WarehouseList As ICodeList
        Public Overridable Property [WarehouseList] As ICodeList Implements IInventoryProductDetail.WarehouseList
            Get
                Return _WarehouseList
            End Get
            Set(value As ICodeList)
                _WarehouseList = value
            End Set
        End Property


        ''' <summary>
        ''' No code here computes this from the committed quantities; it stays 0 until code in the
        ''' same assembly writes _TotalCommitted.
        ''' </summary>
        Friend _TotalCommitted As Long
        Public Overridable ReadOnly Property [TotalCommitted] As Long Implements IInventoryProductDetail.TotalCommitted
            Get
                Return _TotalCommitted
            End Get
        End Property


        ''' <summary>
        ''' Also stays 0 until assembly code assigns _NetAvailableQuantity; AvailableQuantity and
        ''' the other counters are not consulted here.
        ''' </summary>
        Friend _NetAvailableQuantity As Long
        Public Overridable ReadOnly Property [NetAvailableQuantity] As Long Implements IInventoryProductDetail.NetAvailableQuantity
            Get
                Return _NetAvailableQuantity
            End Get
        End Property


        ''' <summary>
        ''' Nothing until assembly code assigns _OrganizationInfo; setting OrganizationId or
        ''' OrganizationUnitId does not fill it.
        ''' </summary>
        Friend _OrganizationInfo As IApplicationOrganizationUnit
        Public Overridable ReadOnly Property [OrganizationInfo] As IApplicationOrganizationUnit Implements IInventoryProductDetail.OrganizationInfo
            Get
                Return _OrganizationInfo
            End Get
        End Property

        ''' <summary>
        ''' Last entry in the PropertyDescriptors order list, though declared after the field-backed
        ''' properties.
        ''' </summary>
        Public Overridable Property [IncludeOnPackingSlipFlag] As Boolean Implements IInventoryProductDetail.IncludeOnPackingSlipFlag
            Get
                Return CType((Getter("IncludeOnPackingSlipFlag")), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("IncludeOnPackingSlipFlag", value)
            End Set
        End Property


    End Class
End Namespace
