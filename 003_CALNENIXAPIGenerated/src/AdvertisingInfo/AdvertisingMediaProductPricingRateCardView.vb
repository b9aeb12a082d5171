' Exposes one advertising rate-card record as a read-only object whose typed properties each fetch
' a value by name through the inherited Getter and cast it to String, Integer, Decimal or ICode.
' The constructors only forward their container, row, schema or serialization arguments to the
' base class, so this class keeps no state of its own. Each of the five ICode-typed properties has
' a companion String property that calls Getter with an extra True argument. PropertyDescriptors
' builds the bindable property set for the type resolved from the interface, ordered to match the
' declaration order of the interface properties here.
Namespace AdvertisingInfo

''' <summary>
''' A read-only view. Every property has only a getter, which reads through Getter by property name,
''' so nothing can be set through this class.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("Advertising Media Product Pricing Rate Card View")> _
Public Class AdvertisingMediaProductPricingRateCardView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView

    '----------------------------------------------------------------------------------------------
    '	Constructors
    '----------------------------------------------------------------------------------------------
    Public Sub New()
        ' Passes nothing on, so the starting state is whatever the parameterless base constructor
        ' sets up.
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' No row is supplied, so the base constructor receives Nothing for it.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Forwards both the owning collection and the DataRow unchanged to the base; no check is made
    ''' here on either being Nothing.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row, again only by forwarding to
    ''' the base.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Has the signature .NET serialization uses to rebuild a Serializable object from
    ''' SerializationInfo, and does nothing beyond the base call, so any restored state comes from
    ''' the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    '----------------------------------------------------------------------------------------------
    '	ContainerType
    '----------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Overrides the base member to name the list class as this view's collection type;
            ' moving the view to another list class means changing this return.
            Return GetType(AdvertisingMediaProductPricingRateCardViewList)
        End Get
    End Property

    '----------------------------------------------------------------------------------------------
    '	Properties
    '----------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.OrganizationId
        Get
            ' Each String property casts Getter's result with CType, so a Nothing result comes
            ' back as Nothing; every getter passes its own property name to Getter, so renaming a
            ' property means changing the string too.
            Return CType(Getter("OrganizationId"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property MediaDescription() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.MediaDescription
        Get
            Return CType(Getter("MediaDescription"), String)
        End Get

    End Property

    ''' <summary>
    ''' ICode properties cast Getter's result to the interface, so Nothing passes through while an
    ''' object that does not implement ICode raises InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property MediaTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.MediaTypeCode
        Get
            Return CType(Getter("MediaTypeCode"), CALNENIX.API.Core.ICode)
        End Get

    End Property

    Public ReadOnly Property MediaTypeCodeString() As String
        Get
            ' The True argument is the only difference from MediaTypeCode, and the result is cast
            ' to String instead of ICode. This property is neither Overridable nor part of the
            ' interface.
            Return CType(Getter("MediaTypeCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ReportSortOrder() As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.ReportSortOrder
        Get
            ' CType turns Nothing into 0 here, while DBNull.Value would throw
            ' InvalidCastException. RateCodeDisplayOrder and Price behave the same way.
            Return CType(Getter("ReportSortOrder"), Integer)
        End Get

    End Property

    Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.ProductCode
        Get
            Return CType(Getter("ProductCode"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.ProductTypeCode
        Get
            Return CType(Getter("ProductTypeCode"), CALNENIX.API.Core.ICode)
        End Get

    End Property

    ''' <summary>
    ''' Like MediaTypeCodeString, this companion is not Overridable and is not part of the
    ''' interface, so code holding the object through IAdvertisingMediaProductPricingRateCardView
    ''' cannot reach it.
    ''' </summary>
    Public ReadOnly Property ProductTypeCodeString() As String
        Get
            Return CType(Getter("ProductTypeCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AdTypeCode() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.AdTypeCode
        Get
            Return CType(Getter("AdTypeCode"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property AdSizeCode() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.AdSizeCode
        Get
            Return CType(Getter("AdSizeCode"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property AdColorWebmediaCode() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.AdColorWebmediaCode
        Get
            Return CType(Getter("AdColorWebmediaCode"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property AdPremiumPositionCode() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.AdPremiumPositionCode
        Get
            Return CType(Getter("AdPremiumPositionCode"), String)
        End Get

    End Property

    ''' <summary>
    ''' Unlike ReportSortOrder and RateCodeDisplayOrder, which are Integer, this sort order is typed
    ''' as an ICode.
    ''' </summary>
    Public Overridable ReadOnly Property RateStructureSortOrder() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.RateStructureSortOrder
        Get
            Return CType(Getter("RateStructureSortOrder"), CALNENIX.API.Core.ICode)
        End Get

    End Property

    Public ReadOnly Property RateStructureSortOrderString() As String
        Get
            Return CType(Getter("RateStructureSortOrder", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.RateStructure
        Get
            Return CType(Getter("RateStructure"), CALNENIX.API.Core.ICode)
        End Get

    End Property

    Public ReadOnly Property RateStructureString() As String
        Get
            Return CType(Getter("RateStructure", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property RateCodeDisplayOrder() As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.RateCodeDisplayOrder
        Get
            Return CType(Getter("RateCodeDisplayOrder"), Integer)
        End Get

    End Property

    Public Overridable ReadOnly Property RateCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.RateCode
        Get
            Return CType(Getter("RateCode"), CALNENIX.API.Core.ICode)
        End Get

    End Property

    Public ReadOnly Property RateCodeString() As String
        Get
            Return CType(Getter("RateCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Price() As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.Price
        Get
            Return CType(Getter("Price"), Decimal)
        End Get

    End Property

    Public Overridable ReadOnly Property MediaCode() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.MediaCode
        Get
            Return CType(Getter("MediaCode"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.CurrencyCode
        Get
            Return CType(Getter("CurrencyCode"), String)
        End Get

    End Property

    Public Overridable ReadOnly Property RateCardYear() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView.RateCardYear
        Get
            ' The year is held as a String, not a number.
            Return CType(Getter("RateCardYear"), String)
        End Get

    End Property


    '----------------------------------------------------------------------------------------------
    '	PropertyDescriptors
    '----------------------------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' attrs carries the attribute filter, and p holds the unsorted descriptors until Sort is
        ' applied at the end.
        Dim attrs() As Attribute
        Dim p As System.ComponentModel.PropertyDescriptorCollection
        ' VB array sizes give the upper bound, so this array holds 19 names at indexes 0 to 18.
        ' Adding a property means raising the bound and adding an entry below.
        Dim propertyList(18) As String

        ' The bound 0 gives a one-element array, which is exactly the room needed for the single
        ' filter attribute assigned below.
        attrs = New Attribute(0) {}

        ' Names must match property names exactly, and their order here becomes the order of the
        ' returned collection; it mirrors the order in which the properties are declared above.
        propertyList(0) = "OrganizationId"
        propertyList(1) = "OrganizationUnitId"
        propertyList(2) = "MediaDescription"
        propertyList(3) = "MediaTypeCode"
        propertyList(4) = "ReportSortOrder"
        propertyList(5) = "ProductCode"
        propertyList(6) = "ProductTypeCode"
        propertyList(7) = "AdTypeCode"
        propertyList(8) = "AdSizeCode"
        propertyList(9) = "AdColorWebmediaCode"
        propertyList(10) = "AdPremiumPositionCode"
        propertyList(11) = "RateStructureSortOrder"
        propertyList(12) = "RateStructure"
        propertyList(13) = "RateCodeDisplayOrder"
        propertyList(14) = "RateCode"
        propertyList(15) = "Price"
        propertyList(16) = "MediaCode"
        propertyList(17) = "CurrencyCode"
        propertyList(18) = "RateCardYear"

        ' This single Bindable(True) attribute is the filter passed with the type when the
        ' properties are fetched below.
        attrs(0) = New System.ComponentModel.BindableAttribute(True)
        ' The type is resolved from the interface through App.GetAPITypeForInterface rather than
        ' named directly, and App.TypeCache supplies its properties filtered by attrs.
        p = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMediaProductPricingRateCardView)), attrs)
        ' PropertyDescriptorCollection.Sort puts the listed names first, in this order, and places
        ' any other descriptors after them alphabetically. The *String properties are not in the
        ' list.
        Return p.Sort(propertyList)

    End Function

End Class

End Namespace
