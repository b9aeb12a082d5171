Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.ApplicationInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' Auction item business object. It validates bid amounts, limits auction types to those of the
    ''' event detail, and locks the starting bid unless the type is LIVE.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingAuctionItem
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAuctionItem

#Region "Private Variables"

        ''' <summary>
        ''' Derived from the auction type code by GetAuctionTypeIcon. It is empty when the code is
        ''' not found.
        ''' </summary>
        Private _AuctionTypeIcon As String = String.Empty

        Private _oAuctionItemDefault As IFundRaisingAuctionItemDefault

        Private _dblTotalFairMarketValue As Double

        Private _oTax1CategoryCode As ICode

        Private _oTax2CategoryCode As ICode

        Private _oMapCategoryCode As ICode

        Private _AuctionTypeCodeList As CodeList

        Private _AuctionTypeCodeValue As String = ""

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Deserialize a <see cref="FundRaisingAuctionItem">FundRaisingAuctionItem</see> instance.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAuctionItem">FundRaisingAuctionItem</see> without a collection.
        ''' </summary>
        ''' <remarks>This should only be used when creating an independently-tracked child object.</remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Creates a new instance of <see cref="FundRaisingAuctionItem">FundRaisingAuctionItem</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="IBusinessObjectCollection">collection</see> containing the object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAuctionItem">FundRaisingAuctionItem</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="IBusinessObjectCollection">collection</see> containing the object.</param>
        ''' <param name="Row">The <see cref="DataRow"/> containing the data for this object.</param>
        ''' <remarks>This constructor should only called when rehydrating objects from the database.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Summary of Fund_Rasing_Auction_Item property AuctionTypeIcon
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property AuctionTypeIcon() As String
            Get
                Return _AuctionTypeIcon
            End Get
        End Property

        ''' <summary>
        ''' Summary of Fund_Rasing_Auction_Item object AuctionItemDefault
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property AuctionItemDefault() As IFundRaisingAuctionItemDefault
            Get
                Return _oAuctionItemDefault
            End Get
        End Property

        ''' <summary>
        ''' Gets the list of auction types that are allowed for the donation of this item.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Bindable(True)> _
        Public Overrides ReadOnly Property AuctionTypeCodeList() As ICodeList
            Get

                Dim oDataset As DataSet = Nothing
                ' The list is built once and cached, and only when an event detail id above zero
                ' is set. If no rows come back it stays Nothing and the query runs again on the
                ' next read.
                If _AuctionTypeCodeList Is Nothing AndAlso Me.FundRaisingEventDetailId > 0 Then

                    ' The comma-separated AuctionTypes becomes a quoted IN list, and single quotes
                    ' are doubled first. For example, A,B becomes IN('A','B').
                    oDataset = FundRaisingCommon.ExecuteSQL(String.Format("Select CODE,DESCR From APP_CODE WHERE SUBSYSTEM='FND' AND TYPE='AUCTION_TYPE_CODE' AND CODE IN('{0}')", Me.EventDetailInfo.AuctionTypes.Replace("'", "''").Replace(",", "','")), "AuctionType")

                    If Not oDataset Is Nothing AndAlso oDataset.Tables.Count = 1 Then
                        For Each oRow As DataRow In oDataset.Tables(0).Rows
                            If _AuctionTypeCodeList Is Nothing Then _AuctionTypeCodeList = New CodeList
                            _AuctionTypeCodeList.Add(CStr(oRow(0)), CStr(oRow(1)))
                        Next
                    End If

                End If
                Return _AuctionTypeCodeList
            End Get

        End Property

        <Bindable(True)> _
        Public Overrides Property AuctionTypeCodeValue() As String
            Get
                ' Falls back to the code string of AuctionTypeCode until a value is set through
                ' this property. Assigning AuctionTypeCode or loading the row drops that value.
                If _AuctionTypeCodeValue.Length = 0 Then Return Me.AuctionTypeCodeString Else Return _AuctionTypeCodeValue
            End Get
            Set(value As String)
                ' This writes Code on the existing code object rather than going through the
                ' AuctionTypeCode setter, so the starting bid lock and the icon are not refreshed
                ' here.
                _AuctionTypeCodeValue = value : Me.AuctionTypeCode.Code = _AuctionTypeCodeValue
            End Set
        End Property

        ''' <summary>
        ''' When auction type changed, get the icon for new code, and 
        ''' if new auction type is not "LIVE" then set "StartingBidAmount" to zero
        ''' </summary>
        ''' <value>ICode</value>
        ''' <remarks></remarks>
        Public Overrides Property AuctionTypeCode As ICode
            Get
                Return MyBase.AuctionTypeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.AuctionTypeCode = value
                _AuctionTypeCodeValue = ""
                ' The lock is released before the reset, so the zero is not written into a field
                ' still locked from the previous type.
                [ReadOnly]("StartingBidAmount") = False
                ' Only a LIVE auction keeps a starting bid. Every other type resets it to zero.
                If CALNENIX.Common.Utilities.StringsEqual(AuctionTypeCodeString, "LIVE") = False Then
                    StartingBidAmount = 0D
                End If
                [ReadOnly]("StartingBidAmount") = CALNENIX.Common.Utilities.StringsEqual(AuctionTypeCodeString, "LIVE") = False
                GetAuctionTypeIcon()
            End Set
        End Property

        ''' <summary>
        ''' Gets the value list of values for Tax 1 category code
        ''' </summary>
        ''' <value>ICodeList</value>
        ''' <remarks></remarks>
        <Bindable(True)> _
        Public Overrides ReadOnly Property Tax1CategoryCodeList() As ICodeList
            Get
                ' The lookup is rebuilt on every read, so the list always reflects the item's
                ' current state.
                _oTax1CategoryCode = Nothing
                _oTax1CategoryCode = New TaxCategoryCodeLookup(Me)
                Return _oTax1CategoryCode.List
            End Get
        End Property

        ''' <summary>
        ''' Gets the value list of values for Tax 2 category code
        ''' </summary>
        ''' <value>ICodeList</value>
        ''' <remarks></remarks>
        <Bindable(True)> _
        Public Overrides ReadOnly Property Tax2CategoryCodeList() As ICodeList
            Get
                _oTax2CategoryCode = Nothing
                _oTax2CategoryCode = New TaxCategoryCodeLookup(Me)
                Return _oTax2CategoryCode.List
            End Get
        End Property

        ''' <summary>
        ''' Gets the value list of values for Map Category Code
        ''' </summary>
        ''' <value>ICodeList</value>
        ''' <remarks></remarks>
        <Bindable(True)> _
        Public Overrides ReadOnly Property MapCategoryCodeList() As ICodeList
            Get
                _oMapCategoryCode = Nothing
                ' Categories come from the current event detail and are rebuilt on every read, so
                ' a changed FundRaisingEventDetailId is picked up.
                _oMapCategoryCode = New EventDetailMapCategoriesLookUp(Me, Me.FundRaisingEventDetailId)
                Return _oMapCategoryCode.List
            End Get
        End Property

#End Region

#Region "Protected Methods"

        ''' <summary>
        ''' Set the id of new record
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' The cached auction type list is dropped, because a new row may belong to a different
            ' event detail.
            _AuctionTypeCodeList = Nothing
            ' Every new row draws the next FND_AUCTION_ITEM_ID from the number generator.
            Me.FundRaisingAuctionItemId = [Global].App.NextNumber("FND_AUCTION_ITEM", "FND_AUCTION_ITEM_ID")
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            _AuctionTypeCodeList = Nothing
            _AuctionTypeCodeValue = ""
            ' The starting bid lock and the icon are recomputed from the loaded auction type,
            ' using the same rule as the AuctionTypeCode setter.
            [ReadOnly]("StartingBidAmount") = CALNENIX.Common.Utilities.StringsEqual(AuctionTypeCodeString, "LIVE") = False
            GetAuctionTypeIcon()
        End Sub

#End Region

#Region "Overridden Property"

        ''' <summary>
        ''' Override FundraisingEventDetailId to optimize definition of the field according to data constraint
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property FundRaisingEventDetailId() As Long
            Get
                Return MyBase.FundRaisingEventDetailId
            End Get
            Set(value As Long)
                MyBase.FundRaisingEventDetailId = value
                _AuctionTypeCodeList = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Override the MapCategoryCode Property
        ''' </summary>
        ''' <value>ICode</value>
        ''' <returns>ICode</returns>
        ''' <remarks></remarks>
        Public Overrides Property MapCategoryCode() As ICode
            Get
                Return MyBase.MapCategoryCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.MapCategoryCode = Value
            End Set
        End Property

        ''' <summary>
        ''' Override the MapTypeCode Property
        ''' </summary>
        ''' <value>ICode</value>
        ''' <returns>ICode</returns>
        ''' <remarks></remarks>
        Public Overrides Property MapTypeCode() As ICode
            Get
                Return MyBase.MapTypeCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.MapTypeCode = Value
            End Set
        End Property

#End Region

#Region "Validation rules"

        ''' <summary>
        ''' Validate min bid amount and guaranteed bid amount
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            MyBase.Validate
            ' The minimum bid must be positive.
            InvalidMinimumBidAmountIssue.Assert( MinBidAmount <= 0D, Me )
            ' A guaranteed bid must be positive and above the minimum bid. With a minimum of 100,
            ' a guaranteed bid of 150 passes, while 100 or 0 is flagged.
            InvalidGuaranteedBidAmountIssue.Assert( GuaranteedBidAmount <= 0D OrElse GuaranteedBidAmount <= MinBidAmount, Me )
            ' The minimum raise amount must be positive.
            MinimumRaiseAmountIssue.Assert( MinRaiseAmount <= 0D, Me )
        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Calculate total fair market value for all of the components associated with the item
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ComputeTotalFairMarketValue()
            Dim oProcurementDetail As IFundRaisingAuctionItemComponent = Nothing
            ' The total is reset to zero first, so repeated calls do not accumulate. It stays zero
            ' when there are no components.
            _dblTotalFairMarketValue = 0
            For Each oProcurementDetail In Me.FundRaisingAuctionItemComponents
                _dblTotalFairMarketValue += oProcurementDetail.FundRaisingProcurementDetailInfo.ProcurementInfo.FairMarketValue
            Next
        End Sub

        ''' <summary>
        ''' Gets the Auction Item Default for the Auction Item 
        ''' </summary>
        ''' <returns>IFundRaisingAuctionItemDefault</returns>
        ''' <remarks></remarks>
        Private Function GetAuctionDefault() As IFundRaisingAuctionItemDefault
            _oAuctionItemDefault = Nothing
            ' The first lookup needs an exact match on event detail, map category and map type.
            Dim oAuctionItemDefaults As IFundRaisingAuctionItemDefaults = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingAuctionItemDefaults"), IFundRaisingAuctionItemDefaults)
            oAuctionItemDefaults.Filter.Add("FundRaisingEventDetailId", CStr(Me.FundRaisingEventDetailId))
            oAuctionItemDefaults.Filter.Add("MapCategoryCode", Me.MapCategoryCodeString)
            oAuctionItemDefaults.Filter.Add("MapTypeCode", Me.MapTypeCodeString)
            oAuctionItemDefaults.Fill()
            If oAuctionItemDefaults.Count > 0 Then
                _oAuctionItemDefault = oAuctionItemDefaults.Item(0)
            Else
                ' The fallback is the event detail's DEFAULT map category, with no map type
                ' filter. The result is Nothing when even that row is absent.
                oAuctionItemDefaults = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingAuctionItemDefaults"), IFundRaisingAuctionItemDefaults)
                oAuctionItemDefaults.Filter.Add("FundRaisingEventDetailId", CStr(Me.FundRaisingEventDetailId))
                oAuctionItemDefaults.Filter.Add("MapCategoryCode", "DEFAULT")
                oAuctionItemDefaults.Fill(True, True, False)
                If oAuctionItemDefaults.Count > 0 Then
                    _oAuctionItemDefault = oAuctionItemDefaults.Item(0)
                End If
            End If
                Return _oAuctionItemDefault
        End Function

        ''' <summary>
        ''' Get Auction type icon 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetAuctionTypeIcon()
            _AuctionTypeIcon = String.Empty
            ' The icon is read from Option2 of the cached application code and stays empty when no
            ' code matches.
            Dim oACode As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "AUCTION_TYPE_CODE", Me.AuctionTypeCodeString)
            If Not oACode Is Nothing Then
                _AuctionTypeIcon = oACode.Option2
            End If
        End Sub


#End Region


    End Class

End Namespace
