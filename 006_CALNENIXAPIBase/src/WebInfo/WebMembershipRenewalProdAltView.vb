' Extends a generated membership-renewal product option with selection state, order-line matching,
' rate structure lookup and an HTML order summary. The option's parent object is expected to be
' the renewal order view. The first read of the order number, line number or selected flag runs
' PopulateOrderDetails, which looks up this product in the order's detail lines. Selected products
' come from whichever pricing line is selected, with that line's chapters, SIGs and donations,
' followed by the option's related subscriptions and miscellaneous products. GetOrderSummary
' renders that list as a table with a running total, and selecting one option clears every other
' option in the same container.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Text
Imports CALNENIX.API.WebInfo
Imports Milerel.DataServices.Common
Imports Milerel.DataServices.MembershipInfo
Imports Milerel.DataServices.OrderInfo


Namespace WebInfo

    <Serializable()>
    Public Class WebMembershipRenewalProdAltView
        Inherits CALNENIX.API.Generated.WebInfo.WebMembershipRenewalProdAltView

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#Region "Properties"

        ''' <summary>
        ''' _BestRateStructure and _QualifiedRateStructures are filled together by
        ''' FindBestRateStructure, and a null or empty value makes the next property read call it
        ''' again.
        ''' </summary>
        Private _BestRateStructure As String
        Private _PricingInfo As IWebMembershipRenewalProdPriceViewList
        Private _QualifiedRateStructures As ArrayList
        Private _YourPrice As Decimal = -1
        ''' <summary>
        ''' _Selected, _OrderNo and _OrderLineNo are filled lazily by PopulateOrderDetails, and
        ''' _OrderDetailPopulated records that the lookup ran so it is not repeated.
        ''' </summary>
        Private _Selected As Boolean
        Private _OrderNo As String = String.Empty
        Private _OrderLineNo As Int32 = 0
        Private _OrderDetailPopulated As Boolean
        ''' <summary>
        ''' Holds the list last built by GetSelectedProducts. It is replaced only when a pricing
        ''' line is selected, so otherwise the previous list is returned, or Nothing before any
        ''' build.
        ''' </summary>
        Private _oSelectedProducts As ArrayList

        Private _alReturnItems As ArrayList

#End Region

#Region "Overrides"
        ''' <summary>
        ''' Rebuilds the selected-product list and the HTML on every read, with no caching.
        ''' </summary>
        Public Overrides ReadOnly Property OrderSummary As String
            Get
                Return GetOrderSummary()
            End Get
        End Property
        Public Overrides ReadOnly Property SelectedItems As ArrayList
            Get
                Return GetSelectedProducts()
            End Get
        End Property

        ''' <summary>
        ''' Both numbers come from the lazy order-line lookup. With no matching line the number
        ''' falls back to the order header and the line stays 0.
        ''' </summary>
        Public Overrides ReadOnly Property OrderNo As String
            Get
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                Return _OrderNo
            End Get
        End Property
        Public Overrides ReadOnly Property OrderLineNo As Integer
            Get
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                Return _OrderLineNo
            End Get
        End Property


        ''' <summary>
        ''' Reading runs the lookup first, because a matching order line marks the option selected.
        ''' </summary>
        Public Overrides Property IsSelected As Boolean
            Get
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                Return _Selected
            End Get
            Set(value As Boolean)
                ' Every option in the container, this one included, is looked up before being
                ' cleared. If the lookup ran later it would set _Selected back to True for an
                ' option with a matching order line. Even when value is False, all options end up
                ' unselected.
                For Each oMemRenewAltView As IWebMembershipRenewalProdAltView In DirectCast(Me.Container, IWebMembershipRenewalProdAltViewList)
                    Dim oAltView As WebMembershipRenewalProdAltView = TryCast(oMemRenewAltView, WebMembershipRenewalProdAltView)
                    If (oAltView IsNot Nothing) Then
                        If Not (oAltView._OrderDetailPopulated) Then
                            oAltView.PopulateOrderDetails()
                        End If
                        oAltView._Selected = False
                    End If
                Next
                _Selected = value
            End Set
        End Property
        ''' <summary>
        ''' An empty result, or a parent that is not an order view, leaves the field empty, so every
        ''' read retries FindBestRateStructure.
        ''' </summary>
        Public Overrides ReadOnly Property BestRateStructure As String
            Get
                If (String.IsNullOrEmpty(_BestRateStructure)) Then
                    FindBestRateStructure()
                End If
                Return _BestRateStructure
            End Get
        End Property

        Public Overrides ReadOnly Property QualifiedRateStructures As System.Collections.ArrayList
            Get
                If (_QualifiedRateStructures Is Nothing) Then
                    FindBestRateStructure()
                End If
                Return _QualifiedRateStructures
            End Get
        End Property

        ''' <summary>
        ''' If the related list is Nothing the getter ends without a Return, so it yields False, the
        ''' Boolean default; the same holds for HasRelatedMiscProducts.
        ''' </summary>
        Public Overrides ReadOnly Property HasRelatedSubscriptions As Boolean
            Get
                If (RelatedSubscriptions IsNot Nothing) Then
                    Return (RelatedSubscriptions.Count > 0)
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property HasRelatedMiscProducts As Boolean
            Get
                If (RelatedMiscProducts IsNot Nothing) Then
                    Return (RelatedMiscProducts.Count > 0)
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property HasRelatedProducts As Boolean
            Get
                ' True when either related list has at least one entry.
                Return (HasRelatedSubscriptions OrElse HasRelatedMiscProducts)
            End Get
        End Property
#End Region
#Region "Methods"
        ''' <summary>
        ''' Runs only when the parent is the renewal order view; otherwise both fields stay unset.
        ''' The order's RateStructureString is passed only when the order's own product is this
        ''' option's product, and an empty string is passed otherwise. The qualified list is the
        ''' call's return value, and the best structure is then read from the RateStructure property
        ''' of the same OrderDefaultStructure instance.
        ''' </summary>
        Private Sub FindBestRateStructure()

            If TypeOf Me.ParentObject Is IWebMembershipRenewalOrderView Then

                Dim oMembershipOrderView As IWebMembershipRenewalOrderView = CType(Me.ParentObject, IWebMembershipRenewalOrderView)
                Dim strRespStr As String = String.Empty

                Dim oDefaultStructure As New OrderInfo.OrderDefaultStructure()

                If (oMembershipOrderView.ProductId = Me.ProductId) Then
                    strRespStr = oMembershipOrderView.RateStructureString
                End If
                ' The organization context, the ship-to and bill-to customer ids and the server's
                ' current date all feed the lookup.
                _QualifiedRateStructures = oDefaultStructure.GetRateStructuresForCustomer(BusinessContext.OrgId, BusinessContext.OrgUnitId, oMembershipOrderView.ShipMasterCustomerId, oMembershipOrderView.ShipSubCustomerId,
                                                                                          oMembershipOrderView.BillMasterCustomerId, oMembershipOrderView.BillSubCustomerId, ServerDateTime.Date, strRespStr, Me.ParentProduct, Me.ProductCode)

                _BestRateStructure = oDefaultStructure.RateStructure

            End If
        End Sub

        ''' <summary>
        ''' Returns the first pricing line whose IsSelected is True, or Nothing when none is.
        ''' Reading IsSelected on each line can run that line's own order-line lookup.
        ''' </summary>
        Private Function GetCurrentPriceLine() As IWebMembershipRenewalProdPriceView
            Dim oSelectedMemProdPrice As IWebMembershipRenewalProdPriceView = Nothing

            For Each oMembershipRenewalProdPriceView As IWebMembershipRenewalProdPriceView In Me.PricingInfo
                If oMembershipRenewalProdPriceView.IsSelected Then
                    oSelectedMemProdPrice = oMembershipRenewalProdPriceView
                    Exit For
                End If
            Next

            Return oSelectedMemProdPrice
        End Function

        Private Function PopulateOrderDetails() As IWebMembershipRenewalOrderDetailView
            Dim oMemRenewAltView As IWebMembershipRenewalProdAltView = Me
            Dim oMembershipOrderView As IWebMembershipRenewalOrderView = Nothing
            Dim oMatchingOrderDetailView As IWebMembershipRenewalOrderDetailView = Nothing


            If TypeOf Me.ParentObject Is IWebMembershipRenewalOrderView Then

                oMembershipOrderView = CType(Me.ParentObject, IWebMembershipRenewalOrderView)

                oMatchingOrderDetailView = oMembershipOrderView.Details.FindObject("ProductId", oMemRenewAltView.ProductId)
                If (oMatchingOrderDetailView IsNot Nothing) Then
                    _Selected = True
                    _OrderNo = oMatchingOrderDetailView.OrderNumber
                    _OrderLineNo = oMatchingOrderDetailView.OrderLineNumber
                Else
                    _OrderNo = oMembershipOrderView.OrderNumber
                End If
                _OrderDetailPopulated = True
            End If
            Return oMatchingOrderDetailView
        End Function
        ''' <summary>
        ''' Each related subscription and miscellaneous product is selected exactly when its
        ''' UniqueKey appears in arrSelectedKeys. Items whose keys are absent are deselected, keys
        ''' matching no item are ignored, and the method always returns True.
        ''' </summary>
        Public Overrides Function SetRelatedProductSelections(arrSelectedKeys As System.Collections.ArrayList) As Boolean

            For intRowIndex As Integer = 0 To Me.RelatedSubscriptions.Count - 1
                Me.RelatedSubscriptions.Item(intRowIndex).IsSelected = (arrSelectedKeys.IndexOf(Me.RelatedSubscriptions.Item(intRowIndex).UniqueKey) > -1)
            Next
            For intRowIndex As Integer = 0 To Me.RelatedMiscProducts.Count - 1
                Me.RelatedMiscProducts.Item(intRowIndex).IsSelected = (arrSelectedKeys.IndexOf(Me.RelatedMiscProducts.Item(intRowIndex).UniqueKey) > -1)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Builds the list only when a pricing line is selected. The first entry is one
        ''' SelectedProduct whose main product combines this option's id and short name with the
        ''' line's rate structure, rate code and formatted price. Its sub-products are the selected
        ''' chapters, SIGs and donations of that line, and related subscriptions and miscellaneous
        ''' products follow as further entries. The casts require the concrete list classes.
        ''' </summary>
        Private Function GetSelectedProducts() As ArrayList
            Dim oMemRenewProdPriceView As IWebMembershipRenewalProdPriceView = GetCurrentPriceLine()
            If (oMemRenewProdPriceView IsNot Nothing) Then
                _oSelectedProducts = New ArrayList

                Dim oMemRenewSelectedProduct As New SelectedProduct()
                ' Reading OrderNo and OrderLineNo here runs the lazy order-line lookup if it has
                ' not run yet.
                Dim oMainProduct As New ProductDetails(Me.ProductId, oMemRenewProdPriceView.RateStructureString, oMemRenewProdPriceView.RateCodeString, Me.OrderNo, Me.OrderLineNo, Me.ShortName, oMemRenewProdPriceView.YourPriceFormatted)

                oMemRenewSelectedProduct.MainProduct = oMainProduct
                If (oMemRenewProdPriceView.Chapters.Count > 0) Then
                    oMemRenewSelectedProduct.SubProducts.AddRange(CType(oMemRenewProdPriceView.Chapters, WebMembershipRenewalSubProductViewList).GetSelectedProducts(Me.OrderNo))
                End If
                If (oMemRenewProdPriceView.SIGs.Count > 0) Then
                    oMemRenewSelectedProduct.SubProducts.AddRange(CType(oMemRenewProdPriceView.SIGs, WebMembershipRenewalSubProductViewList).GetSelectedProducts(Me.OrderNo))
                End If
                If (oMemRenewProdPriceView.Donations.Count > 0) Then
                    oMemRenewSelectedProduct.SubProducts.AddRange(CType(oMemRenewProdPriceView.Donations, WebMembershipRenewalSubProductViewList).GetSelectedProducts(Me.OrderNo))
                End If

                _oSelectedProducts.Add(oMemRenewSelectedProduct)
                If (Me.RelatedSubscriptions.Count > 0) Then
                    _oSelectedProducts.AddRange(CType(RelatedSubscriptions, WebMembershipRenewalRelatedProductViewList).GetSelectedRelatedProducts(Me.OrderNo))
                End If
                If (Me.RelatedMiscProducts.Count > 0) Then
                    _oSelectedProducts.AddRange(CType(RelatedMiscProducts, WebMembershipRenewalRelatedProductViewList).GetSelectedRelatedProducts(Me.OrderNo))
                End If
            End If
            Return _oSelectedProducts
        End Function

        ''' <summary>
        ''' Writes each main product as a row followed by a nested table of its sub-products. The
        ''' total adds the numeric value of each displayed price after dropping its first character,
        ''' where YourPriceFormatted places the currency symbol. For example, "$125.5" gives
        ''' Val("125.5") = 125.5. Val stops at the first character that cannot belong to a number,
        ''' so text with no leading digits adds 0.
        ''' </summary>
        Private Function GetOrderSummary() As String
            Dim sbSummary As New StringBuilder()
            sbSummary.AppendLine("<TABLE class='tblOrderSummary'>")
            Dim decTotalValue As Double
            Dim oSelectedList As ArrayList = Me.GetSelectedProducts()
            ' A Nothing list, which GetSelectedProducts returns before any pricing line was ever
            ' selected, produces a table with only the total row.
            If (oSelectedList Is Nothing) Then
                oSelectedList = New ArrayList
            End If
            For Each RenewProd As SelectedProduct In oSelectedList
                sbSummary.AppendFormat("<TR class='trMainProduct'><TD class='tdMainProductName'>{0}</TD><TD class='tdMainProductPrice'>{1}</TD></TR>", RenewProd.MainProduct.ProductName, RenewProd.MainProduct.ProductPrice)
                decTotalValue += Val(RenewProd.MainProduct.ProductPrice.Remove(0, 1))
                sbSummary.AppendLine("<TR class='trSubProductList'><TD class='tdSubProductList' colspan='2'><TABLE class='tblSubProduct'>")

                For Each RenewSubProd As ProductDetails In RenewProd.SubProducts
                    sbSummary.AppendFormat("<TR class='trSubProduct'><TD class='tdSubProductIndent'></TD><TD class='tdSubProductName'>{0}</TD><TD class='tdSubProductPrice'>{1}</TD></TR>", RenewSubProd.ProductName, RenewSubProd.ProductPrice)
                    decTotalValue += Val(RenewSubProd.ProductPrice.Remove(0, 1))

                Next
                sbSummary.AppendLine("</TABLE></TD></TR>")
            Next

            ' The total uses the "#.00" format, so 125.5 prints as "125.50", preceded by the
            ' symbol of this option's currency.
            sbSummary.AppendFormat("<TR class='trTotal'><TD class='tdTotalCaption'>Total</TD><TD class='tdTotalValue'>{0}</TD></TR>", CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & decTotalValue.ToString("#.00"))
            sbSummary.AppendLine("</TABLE>")
            Return sbSummary.ToString()
        End Function

#End Region


    End Class


End Namespace
