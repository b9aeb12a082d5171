' Represents one fund-raising event product as a business object, and its typed properties read
' and write values through the base class's Getter and Setter, keyed by a property-name string.
' The constructors pass a container collection, an optional DataRow, a schema or serialization
' data on to BusinessObject, and ContainerType names FundRaisingEventProducts as the collection
' that holds the object. Each code-valued field is exposed twice: as an ICode object and as a
' string that goes through the same key. Related objects (event detail, product map and two
' component collections) are fetched the same way. PropertyDescriptors gives data binding a fixed
' column order for the stored fields.
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    <System.Serializable()>
    <System.ComponentModel.Description("Fund Raising Event Product")>
    Public Class FundRaisingEventProduct
        Inherits BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct
        ''' <summary>
        ''' Backs ProductComponentsString and starts empty. It is Friend so code elsewhere in the
        ''' assembly can set it; this class only reads it, so the property returns an empty string
        ''' until it is assigned.
        ''' </summary>
        Friend _ProductComponentsString As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an object that belongs to a collection but has no row yet, by passing Nothing
        ''' for the row to the base constructor.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside its owning collection, so the property
        ''' getters read that row's values through the base class.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds a standalone object from a schema, without any owning collection.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the standard .NET signature; the base class rebuilds
        ''' all field state from info, so this class adds nothing here.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Returns the collection type rather than this item type, so base-class code that needs
        ''' the container knows to use FundRaisingEventProducts.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(FundRaisingEventProducts)
            End Get
        End Property

        <System.ComponentModel.Description("Unique id")>
        Public Overridable Property FundRaisingEventProductId As Long Implements IFundRaisingEventProduct.FundRaisingEventProductId
            Get
                ' The key string must be the same in both Getter and Setter and must match the
                ' name listed in PropertyDescriptors; a mismatch would read or write a different
                ' field. CType converts the Object that Getter returns to the declared type.
                Return CType(Getter("FundRaisingEventProductId"), Long)
            End Get
            Set
                Setter("FundRaisingEventProductId", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Associated event detail id")>
        Public Overridable Property FundRaisingEventDetailId As Long Implements IFundRaisingEventProduct.FundRaisingEventDetailId
            Get
                Return CType(Getter("FundRaisingEventDetailId"), Long)
            End Get
            Set
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Associated event product map id")>
        Public Overridable Property FundRaisingEventProductMapId As Long Implements IFundRaisingEventProduct.FundRaisingEventProductMapId
            Get
                Return CType(Getter("FundRaisingEventProductMapId"), Long)
            End Get
            Set
                Setter("FundRaisingEventProductMapId", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Productid")>
        Public Overridable Property ProductId As Long Implements IFundRaisingEventProduct.ProductId
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set
                Setter("ProductId", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Long description")>
        Public Overridable Property LongDescription As String Implements IFundRaisingEventProduct.LongDescription
            Get
                Return CType(Getter("LongDescription"), String)
            End Get
            Set
                Setter("LongDescription", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Is product component only")>
        Public Overridable Property ComponentOnlyFlag As Boolean Implements IFundRaisingEventProduct.ComponentOnlyFlag
            Get
                Return CType(Getter("ComponentOnlyFlag"), Boolean)
            End Get
            Set
                Setter("ComponentOnlyFlag", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Product taxable flag")>
        Public Overridable Property TaxableFlag As Boolean Implements IFundRaisingEventProduct.TaxableFlag
            Get
                Return CType(Getter("TaxableFlag"), Boolean)
            End Get
            Set
                Setter("TaxableFlag", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Special taxable flag")>
        Public Overridable Property SpecialTaxableFlag As Boolean Implements IFundRaisingEventProduct.SpecialTaxableFlag
            Get
                Return CType(Getter("SpecialTaxableFlag"), Boolean)
            End Get
            Set
                Setter("SpecialTaxableFlag", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Event product type code")>
        Public Overridable Property EventProductTypeCode As ICode Implements IFundRaisingEventProduct.EventProductTypeCode
            Get
                ' Holds the code as an ICode object; the String variant below reads and writes the
                ' same "EventProductTypeCode" key.
                Return CType(Getter("EventProductTypeCode"), ICode)
            End Get
            Set
                Setter("EventProductTypeCode", Value)
            End Set
        End Property
        '''<summary>
        '''Event product type code
        '''</summary>
        Public Property EventProductTypeCodeString As String Implements IFundRaisingEventProduct.EventProductTypeCodeString
            Get
                ' Passing True asks Getter for the string form of the same stored code, so both
                ' properties always reflect one value.
                Return CType(Getter("EventProductTypeCode", True), String)
            End Get
            Set
                ' Resolves the string through the code list reached from the current
                ' EventProductTypeCode value and converts the match to a code object, then assigns
                ' it through the ICode property so the write still goes through Setter with the
                ' "EventProductTypeCode" key.
                EventProductTypeCode = EventProductTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        <System.ComponentModel.Description("Fixed price flag")>
        Public Overridable Property FixedPriceFlag As Boolean Implements IFundRaisingEventProduct.FixedPriceFlag
            Get
                Return CType(Getter("FixedPriceFlag"), Boolean)
            End Get
            Set
                Setter("FixedPriceFlag", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Default price amount")>
        Public Overridable Property DefaultPriceAmount As Decimal Implements IFundRaisingEventProduct.DefaultPriceAmount
            Get
                Return CType(Getter("DefaultPriceAmount"), Decimal)
            End Get
            Set
                Setter("DefaultPriceAmount", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Fair market value")>
        Public Overridable Property FairMarketValueAmount As Decimal Implements IFundRaisingEventProduct.FairMarketValueAmount
            Get
                Return CType(Getter("FairMarketValueAmount"), Decimal)
            End Get
            Set
                Setter("FairMarketValueAmount", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Product name")>
        Public Overridable Property ProductName As String Implements IFundRaisingEventProduct.ProductName
            Get
                Return CType(Getter("ProductName"), String)
            End Get
            Set
                Setter("ProductName", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Display group name")>
        Public Overridable Property DisplayTypeCode As ICode Implements IFundRaisingEventProduct.DisplayTypeCode
            Get
                Return CType(Getter("DisplayTypeCode"), ICode)
            End Get
            Set
                Setter("DisplayTypeCode", Value)
            End Set
        End Property
        '''<summary>
        '''Display group name
        '''</summary>
        Public Property DisplayTypeCodeString As String Implements IFundRaisingEventProduct.DisplayTypeCodeString
            Get
                ' Same pattern as EventProductTypeCodeString: the True flag returns the code's
                ' string form for the "DisplayTypeCode" key.
                Return CType(Getter("DisplayTypeCode", True), String)
            End Get
            Set
                ' Looks the string up in the display code list and stores the result through
                ' DisplayTypeCode, so only values that resolve to a code object are written.
                DisplayTypeCode = DisplayTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        <System.ComponentModel.Description("Max quantity available")>
        Public Overridable Property MaxQuantity As Long Implements IFundRaisingEventProduct.MaxQuantity
            Get
                Return CType(Getter("MaxQuantity"), Long)
            End Get
            Set
                Setter("MaxQuantity", Value)
            End Set
        End Property

        <System.ComponentModel.Description("Can Purchase Online Flag")>
        Public Overridable Property CanPurchaseOnlineFlag As Boolean Implements IFundRaisingEventProduct.CanPurchaseOnlineFlag
            Get
                Return CType(Getter("CanPurchaseOnlineFlag"), Boolean)
            End Get
            Set
                Setter("CanPurchaseOnlineFlag", Value)
            End Set
        End Property
        <System.ComponentModel.Description("Record added by user")>
        Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingEventProduct.AddedBy
            Get
                ' Audit fields like this one have no setter, so their values come only from data
                ' the object was loaded with and cannot be changed through this class.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        <System.ComponentModel.Description("Record added date")>
        Public Overridable ReadOnly Property AddedOn As Date Implements IFundRaisingEventProduct.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
        <System.ComponentModel.Description("Record changed by user")>
        Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingEventProduct.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        <System.ComponentModel.Description("Record changed date")>
        Public Overridable ReadOnly Property ChangedOn As Date Implements IFundRaisingEventProduct.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
        <System.ComponentModel.Description("Concurrency id")>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingEventProduct.ConcurrencyId
            Get
                ' Read-only, and it is returned as loaded, so a caller cannot alter the
                ' concurrency value it will be saved with.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
        <System.ComponentModel.Description("Event detail info")>
        Public Overridable ReadOnly Property EventDetailInfo As IFundRaisingEventDetail Implements IFundRaisingEventProduct.EventDetailInfo
            Get
                ' The related event detail is resolved by Getter under its own key; this class
                ' holds no reference to it, and the result is only cast to the interface.
                Return CType(Getter("EventDetailInfo"), IFundRaisingEventDetail)
            End Get
        End Property

        <System.ComponentModel.Description("Event productmap info")>
        Public Overridable ReadOnly Property EventProductMapInfo As IFundRaisingEventProductMap Implements IFundRaisingEventProduct.EventProductMapInfo
            Get
                Return CType(Getter("EventProductMapInfo"), IFundRaisingEventProductMap)
            End Get
        End Property
        <System.ComponentModel.Description("Mapped fundraising event product components")>
        Public Overridable ReadOnly Property ProductComponents As IFundRaisingEventProductComponents Implements IFundRaisingEventProduct.ProductComponents
            Get
                ' Uses the "ProductComponents" key. FundRaisingEventProductComponents below
                ' returns the same interface type but uses a different key, so the two can hold
                ' different collections.
                Return CType(Getter("ProductComponents"), IFundRaisingEventProductComponents)
            End Get
        End Property

        ''' <summary>
        ''' Product Components
        ''' </summary>
        Public Overridable ReadOnly Property ProductComponentsString As String Implements IFundRaisingEventProduct.ProductComponentsString
            Get
                ' Unlike the other properties, this one skips Getter and returns the Friend field
                ' directly. It is therefore not part of the stored field set and does not appear
                ' in the sort list below.
                Return Me._ProductComponentsString
            End Get
        End Property
        <System.ComponentModel.Description("Fund Raising Event Product Components")>
        Public Overridable ReadOnly Property FundRaisingEventProductComponents As IFundRaisingEventProductComponents Implements IFundRaisingEventProduct.FundRaisingEventProductComponents
            Get
                Return CType(Getter("FundRaisingEventProductComponents"), IFundRaisingEventProductComponents)
            End Get
        End Property

        ''' <summary>
        ''' Builds the property descriptor list that binding controls use for this object's columns,
        ''' in a fixed order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' In VB, sort(20) sets the upper bound, so the array has 21 slots (0 to 20), and each
            ' is filled below; adding a field means raising this bound.
            Dim sort(20) As String
            Dim attr(0) As System.Attribute
            ' The names must match the property names exactly. Sort applies this order first, then
            ' places any remaining descriptors (such as the String code variants and related
            ' objects) after them in default order.
            sort(0) = "FundRaisingEventProductId"
            sort(1) = "FundRaisingEventDetailId"
            sort(2) = "FundRaisingEventProductMapId"
            sort(3) = "ProductId"
            sort(4) = "LongDescription"
            sort(5) = "ComponentOnlyFlag"
            sort(6) = "TaxableFlag"
            sort(7) = "SpecialTaxableFlag"
            sort(8) = "EventProductTypeCode"
            sort(9) = "FixedPriceFlag"
            sort(10) = "DefaultPriceAmount"
            sort(11) = "FairMarketValueAmount"
            sort(12) = "ProductName"
            sort(13) = "DisplayTypeCode"
            sort(14) = "MaxQuantity"
            sort(15) = "CanPurchaseOnlineFlag"
            sort(16) = "AddedBy"
            sort(17) = "AddedOn"
            sort(18) = "ChangedBy"
            sort(19) = "ChangedOn"
            sort(20) = "ConcurrencyId"
            ' Marks the descriptors as bindable by passing BindableAttribute(True) as the single
            ' attribute filter to GetProperties.
            attr(0) = New System.ComponentModel.BindableAttribute(True)

            ' Gets the concrete type from the application's mapping for IFundRaisingEventProduct
            ' rather than using this class directly, so the descriptors follow whatever type the
            ' application registers for the interface.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct)), attr).Sort(sort)

        End Function

    End Class

End Namespace
