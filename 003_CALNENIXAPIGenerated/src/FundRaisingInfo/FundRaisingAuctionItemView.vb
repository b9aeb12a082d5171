Namespace FundRaisingInfo

    ''' <summary>
    ''' Read-only properties pull values from the underlying row by column name through Getter. The
    ''' New* properties are plain fields, so they hold edits in memory only and never touch the row.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.Description("Fund Raising Auction Item View")> _
    Public Class FundRaisingAuctionItemView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView

        ''' <summary>
        ''' Friend fields let code in this assembly set the proposed values directly, skipping the
        ''' property setters. Decimal fields start at 0, so an unedited percentage or amount reads
        ''' as 0, not as "no value".
        ''' </summary>
        Friend _NewBidPercentage As Decimal
        Friend _NewGtdBidPercentage As Decimal
        ''' <summary>
        ''' Initialised to String.Empty so an unedited catalog number or name reads as empty rather
        ''' than Nothing, unless Nothing is assigned later.
        ''' </summary>
        Friend _NewCatalogNumber As String = String.Empty
        Friend _NewCatalogName As String = String.Empty
        Friend _NewMinBidAmount As Decimal
        Friend _NewGtdBidAmount As Decimal

#Region " Constructors "

        ''' <summary>
        ''' Empty constructor.  May be used for binding.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Signature used by collection load routines.
        ''' </summary>
        ''' <param name="Container">The list that contains the business object.</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' No row is supplied, so the column-backed properties depend on what the base class
            ' does without a row.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Signature used by collection load routines.
        ''' </summary>
        ''' <param name="Container">The list that contains the business object.</param>
        ''' <param name="Row">The row in the list's table that contains field data.</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Signature used when loading schema.
        ''' </summary>
        ''' <param name="Schema"></param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Constructor allowing deep cloning.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The runtime finds this constructor by its exact (SerializationInfo,
            ' StreamingContext) parameter list, so the signature must stay as it is.
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Type of container required
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Objects of this type are expected to live in a FundRaisingAuctionItemViewList.
                ' Changing this type changes which collection the framework pairs with the object.
                Return GetType(FundRaisingAuctionItemViewList)
            End Get
        End Property

        ''' <summary>
        ''' Default organizationId
        ''' </summary>
        ''' <value>Value of OrganizationId column</value>
        Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.OrganizationId
            Get
                ' The string passed to Getter must match the column name exactly. Renaming the
                ' property without changing this string still reads the old column.
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Default organizationUnitId
        ''' </summary>
        ''' <value>Value of OrganizationUnitId column</value>
        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Auction Item Id
        ''' </summary>
        ''' <value>Value of AuctionItemId column</value>
        Public Overridable ReadOnly Property AuctionItemId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.AuctionItemId
            Get
                Return CType(Getter("AuctionItemId"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Event Detail Id
        ''' </summary>
        ''' <value>Value of EventDetailId column</value>
        Public Overridable ReadOnly Property EventDetailId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.EventDetailId
            Get
                Return CType(Getter("EventDetailId"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Procurement Map Category
        ''' </summary>
        ''' <value>Value of MapCategory column</value>
        Public Overridable ReadOnly Property MapCategory() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.MapCategory
            Get
                Return CType(Getter("MapCategory"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Procurement Map Type
        ''' </summary>
        ''' <value>Value of MapType column</value>
        Public Overridable ReadOnly Property MapType() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.MapType
            Get
                Return CType(Getter("MapType"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Map Procurement Item
        ''' </summary>
        ''' <value>Value of ProcurementItem column</value>
        Public Overridable ReadOnly Property ProcurementItem() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.ProcurementItem
            Get
                Return CType(Getter("ProcurementItem"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Map Catalog Name 
        ''' </summary>
        ''' <value>Value of CatalogName column</value>
        Public Overridable ReadOnly Property CatalogName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.CatalogName
            Get
                Return CType(Getter("CatalogName"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Map Catalog Number
        ''' </summary>
        ''' <value>Value of CatalogNumber column</value>
        Public Overridable ReadOnly Property CatalogNumber() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.CatalogNumber
            Get
                Return CType(Getter("CatalogNumber"), String)
            End Get
        End Property

        ''' <summary>
        ''' Approved Auction Type list
        ''' </summary>
        ''' <value>Value of AuctionTypeCode column</value>
        Public Overridable ReadOnly Property AuctionTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.AuctionTypeCode
            Get
                Return CType(Getter("AuctionTypeCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Auction Type Code code value.
        ''' </summary>
        ''' <value>Proxy to DB value for AuctionTypeCode column.</value>
        <System.Xml.Serialization.XmlIgnore()> _
        Public ReadOnly Property AuctionTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.AuctionTypeCodeString
            Get
                ' The extra True argument returns the stored code value as a String, not the ICode
                ' object that AuctionTypeCode returns from the same column.
                Return CType(Getter("AuctionTypeCode", True), String)
            End Get
        End Property

        ''' <summary>
        ''' Fund Raising Auction Item Starting Bid Amount
        ''' </summary>
        ''' <value>Value of StartingBidAmount column</value>
        Public Overridable ReadOnly Property StartingBidAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.StartingBidAmount
            Get
                ' In Visual Basic, CType of Nothing to Decimal yields 0, so a Nothing from Getter
                ' shows as a zero amount.
                Return CType(Getter("StartingBidAmount"), Decimal)
            End Get
        End Property

        ''' <summary>
        ''' Fund Raising Auction Item Minimum Bid Amount
        ''' </summary>
        ''' <value>Value of MinBidAmount column</value>
        Public Overridable ReadOnly Property MinBidAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.MinBidAmount
            Get
                Return CType(Getter("MinBidAmount"), Decimal)
            End Get
        End Property

        ''' <summary>
        ''' Fund Raising Auction Item Guaranteed Bid Amount
        ''' </summary>
        ''' <value>Value of GuaranteedBidAmount column</value>
        Public Overridable ReadOnly Property GuaranteedBidAmount() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.GuaranteedBidAmount
            Get
                ' This one is cast to String, unlike the Decimal amounts around it, so callers get
                ' text for this column.
                Return CType(Getter("GuaranteedBidAmount"), String)
            End Get
        End Property

        ''' <summary>
        ''' FundRaising Auction Item New Bid Percentage
        ''' </summary>
        ''' <value>Value of NewBidPercentage column</value>
        Public Overridable Property NewBidPercentage() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.NewBidPercentage
            Get
                Return _NewBidPercentage
            End Get
            Set
                _NewBidPercentage = Value
            End Set
        End Property

        ''' <summary>
        ''' FundRaising Auction Item New Guaranteed Bid Percentage
        ''' </summary>
        ''' <value>Value of NewGuaranteedBidPercentage column</value>
        Public Overridable Property NewGtdBidPercentage() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.NewGtdBidPercentage
            Get
                Return _NewGtdBidPercentage
            End Get
            Set
                _NewGtdBidPercentage = Value
            End Set
        End Property

        ''' <summary>
        ''' FundRaising Auction Item New Catalog Number
        ''' </summary>
        ''' <value>Value of NewCatalogNumber column</value>
        Public Overridable Property NewCatalogNumber() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.NewCatalogNumber
            Get
                Return _NewCatalogNumber
            End Get
            Set
                _NewCatalogNumber = Value
            End Set
        End Property

        ''' <summary>
        ''' FundRaising Auction Item New Catalog Name
        ''' </summary>
        ''' <value>Value of NewCatalogName column</value>
        Public Overridable Property NewCatalogName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.NewCatalogName
            Get
                Return _NewCatalogName
            End Get
            Set
                _NewCatalogName = Value
            End Set
        End Property

        ''' <summary>
        ''' FundRaising Auction Item New Min Bid Amount
        ''' </summary>
        ''' <value>Value of NewMinBidAmount column</value>
        Public Overridable Property NewMinBidAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.NewMinBidAmount
            Get
                Return _NewMinBidAmount
            End Get
            Set
                _NewMinBidAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' FundRaising Auction Item New Guaranteed Bid Amount
        ''' </summary>
        ''' <value>Value of NewGtdBidAmount column</value>
        Public Overridable Property NewGtdBidAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.NewGtdBidAmount
            Get
                Return _NewGtdBidAmount
            End Get
            Set
                _NewGtdBidAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Fund Raising Auction Item List
        ''' </summary>
        ''' <value>Value of AuctionItemList column</value>
        Public Overridable ReadOnly Property AuctionItemList() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView.AuctionItemList
            Get
                ' The same column-name rule applies here. The cast fails if Getter returns an
                ' object that does not implement IFundRaisingAuctionItems.
                Return CType(Getter("AuctionItemList"), CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems)
            End Get
        End Property


#Region " Shared Methods "

        ''' <summary>
        ''' Create a sorted collection of property descriptors
        ''' </summary>
        ''' <returns>PropertyDescriptorCollection</returns>
        ''' <remarks>This routine overrides and hides the base routine. Its visibility
        ''' will be affected by the scope of the type of container it is called from.</remarks>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' These names are placed first, in this order. Properties not listed, such as the New*
            ' values and AuctionTypeCodeString, come after them in the collection's default order,
            ' which is usually alphabetical. Adding a name here moves it into the fixed leading
            ' group.
            Dim sorted() As String = {"OrganizationId", "OrganizationUnitId", "AuctionItemId", "EventDetailId", "MapCategory", "MapType", "ProcurementItem", "Quantity", "CatalogName", "CatalogNumber", "AuctionTypeCode", "StartingBidAmount", "MinBidAmount", "GuaranteedBidAmount"}

            Dim atts(0) As Attribute
            ' Only properties that match Bindable(True) are requested, so a property without a
            ' matching Bindable attribute can drop out of the bound list.
            atts(0) = New System.ComponentModel.BindableAttribute(True)

            Dim props As System.ComponentModel.PropertyDescriptorCollection

            ' The type is resolved from the interface, so the descriptors describe whatever
            ' concrete type App maps to IFundRaisingAuctionItemView, which may not be this class.
            props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView)), atts)
            ' Sort returns a new collection and leaves props unchanged, so the sorted result must
            ' be the value returned.
            Return props.Sort(sorted)
        End Function

#End Region

    End Class

End Namespace
