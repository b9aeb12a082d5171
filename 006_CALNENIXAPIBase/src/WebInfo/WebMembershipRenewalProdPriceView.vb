' Extends a generated pricing line of a membership-renewal option with selection, price resolution
' and display text. A pricing line sits under an option whose parent is the renewal order view.
' The first read of IsSelected or YourPrice matches this line's product, rate structure and rate
' code against the order's detail lines, and a match supplies the price and marks the line
' selected. Without a match the price comes from the application cache, and the formatted
' properties prefix the currency symbol or show a checkout message. Selecting a line clears the
' other lines in its container, and the selection methods apply posted keys to the chapter, SIG
' and donation lists.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Collections
Imports CALNENIX.API.WebInfo
Imports Milerel.DataServices.MembershipInfo
Imports Milerel.DataServices.Common
Imports System.Linq
Namespace WebInfo


    <Serializable()>
    Public Class WebMembershipRenewalProdPriceView
        Inherits CALNENIX.API.Generated.WebInfo.WebMembershipRenewalProdPriceView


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
        ''' Cached benefit text, rebuilt on the next read whenever it is empty.
        ''' </summary>
        Private _BenefitSummary As String
        Private _Chapters As IWebMembershipRenewalSubProductViewList
        ''' <summary>
        ''' Starts at -1 so that only an amount copied from a matched order line is served from the
        ''' field. _Selected and this field are written by PopulateOrderDetails, which
        ''' _OrderDetailPopulated limits to one run.
        ''' </summary>
        Private _YourPrice As Decimal = -1
        Protected _Selected As Boolean
        Private _OrderDetailPopulated As Boolean
#End Region

#Region "Overrides"

        ''' <summary>
        ''' The first read runs the order-line lookup, which may set the flag to True.
        ''' </summary>
        Public Overrides Property IsSelected As Boolean
            Get
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                Return _Selected
            End Get
            Set(value As Boolean)
                ' Selecting clears the other options through the field, so their setters are not
                ' re-entered. Each option's order-line lookup runs before its flag is written.
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                ' Other lines are cleared only when selecting. Setting False changes this line
                ' alone, so a container can end with no selected line.
                If (value) Then
                    For Each oMemRenewAltPriceView As WebMembershipRenewalProdPriceView In DirectCast(Me.Container, WebMembershipRenewalProdPriceViewList)
                        If Not (oMemRenewAltPriceView._OrderDetailPopulated) Then
                            oMemRenewAltPriceView.PopulateOrderDetails()
                        End If
                        oMemRenewAltPriceView._Selected = False
                    Next
                End If
                _Selected = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored flag without running the order-line lookup, so a line that matches
        ''' the order still reads False until the lookup has run.
        ''' </summary>
        Public ReadOnly Property IsSelectedForSearch As Boolean
            Get
                Return _Selected
            End Get
        End Property

        ''' <summary>
        ''' An option matching an order line takes that line's amount. Otherwise the price is the
        ''' cached entry for this product and rate structure whose rate code matches. With no match
        ''' the getter returns -1.
        ''' </summary>
        Public Overrides ReadOnly Property YourPrice As Decimal

            Get
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                ' A non-negative field means the price came from a matched order line.
                If (_YourPrice >= 0) Then
                    Return _YourPrice
                End If

                ' Loads the product into the application cache before reading its prices for this
                ' rate structure, then returns the first price whose rate code equals this line's.
                ' This path is not memoized, so each read repeats the cache lookup.
                CacheLoader.LoadProductsFromCache(Me.ProductId)
                Dim lstPrices = CachedApplicationData.ApplicationDataCache.LoadProductPricesFromCache(Me.ProductId, Me.RateStructureString)
                For index = 0 To lstPrices.Count - 1
                    If lstPrices(index).RateCode = Me.RateCodeString Then
                        Return lstPrices(index).Price
                    End If
                Next
                Return -1
            End Get
        End Property

        ''' <summary>
        ''' A non-negative price becomes the currency symbol joined to the decimal's default text;
        ''' for example, "$" and 125.5 give "$125.5". The -1 returned for a missing price shows the
        ''' checkout message instead.
        ''' </summary>
        Public Overrides ReadOnly Property YourPriceFormatted As String
            Get
                If (Me.YourPrice >= 0) Then
                    Return CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & Me.YourPrice
                Else
                    Return "Calculated During Checkout"
                End If
            End Get
        End Property
        ''' <summary>
        ''' Uses the Price field directly, with no order-line or cache lookup.
        ''' </summary>
        Public Overrides ReadOnly Property PriceFormatted As String
            Get
                Return CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & Me.Price
            End Get
        End Property
        ''' <summary>
        ''' Joins the short name of each free subscription benefit, one per line, each followed by "
        ''' (FREE)". For example, benefits A and B give "A (FREE)" and "B (FREE)" separated by
        ''' Environment.NewLine. With no benefits the text stays empty and is rebuilt on every read.
        ''' </summary>
        Public Overrides ReadOnly Property BenefitSummary As String
            Get
                If String.IsNullOrEmpty(_BenefitSummary) Then
                    _BenefitSummary = ""
                    For Each oBenefit As CALNENIX.API.MembershipInfo.IMembershipRateSubscription In Me.BenefitInfo
                        If String.IsNullOrEmpty(_BenefitSummary) Then
                            _BenefitSummary = oBenefit.SubscriptionProduct.ShortName & " (FREE)"
                        Else
                            _BenefitSummary &= Environment.NewLine & oBenefit.SubscriptionProduct.ShortName & " (FREE)"
                        End If
                    Next
                End If
                Return _BenefitSummary
            End Get

        End Property

        ''' <summary>
        ''' The STD rate code, or a rate code without a description, shows the price alone. Any
        ''' other rate code shows its description, four spaces, then the price.
        ''' </summary>
        Public Overrides ReadOnly Property FormattedRateCodePrice As String
            Get
                If String.IsNullOrEmpty(Me.RateCode.Description) OrElse Me.RateCodeString = "STD" Then
                    Return PriceFormatted
                Else
                    Return String.Format(String.Concat("{0}    ", PriceFormatted), Me.RateCode.Description)
                End If
            End Get
        End Property

        ''' <summary>
        ''' A Nothing list ends the getter without a Return, so it yields False; HasSIGs and
        ''' HasDonations behave the same way.
        ''' </summary>
        Public Overrides ReadOnly Property HasChapters As Boolean
            Get
                If (Me.Chapters IsNot Nothing) Then
                    Return (Me.Chapters.Count > 0)
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property HasSIGs As Boolean
            Get
                If (Me.SIGs IsNot Nothing) Then
                    Return (Me.SIGs.Count > 0)
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property HasDonations As Boolean
            Get
                If (Me.Donations IsNot Nothing) Then
                    Return (Me.Donations.Count > 0)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Requires both chapters and SIGs, not just one of them.
        ''' </summary>
        Public Overrides ReadOnly Property HasChaptersAndSIGs As Boolean
            Get
                Return (HasChapters AndAlso HasSIGs)

            End Get
        End Property
#End Region

        ''' <summary>
        ''' Runs only with an option as parent and the renewal order view as grandparent. It needs
        ''' an order detail line that matches all three of product id, rate structure and rate code.
        ''' A match stores the line's ActualTotalAmount as the price and marks this line selected.
        ''' The done flag is set even when the parents have another shape, so the lookup is
        ''' attempted once per instance.
        ''' </summary>
        Private Function PopulateOrderDetails() As Decimal

            Dim decYourPrice As Decimal
            If ((Me.ParentObject IsNot Nothing) AndAlso (TypeOf Me.ParentObject Is IWebMembershipRenewalProdAltView) _
                    AndAlso (Me.ParentObject.ParentObject IsNot Nothing) AndAlso (TypeOf Me.ParentObject.ParentObject Is IWebMembershipRenewalOrderView)) Then

                Dim oMatchingOrderDetailView As IWebMembershipRenewalOrderDetailView
                Dim oSearchCriteria As New Specialized.ListDictionary

                Dim oMembershipOrderView As IWebMembershipRenewalOrderView = CType(Me.ParentObject.ParentObject, IWebMembershipRenewalOrderView)

                oSearchCriteria.Add("ProductId", Me.ProductId)
                oSearchCriteria.Add("RateStructure", Me.RateStructureString)
                oSearchCriteria.Add("RateCode", Me.RateCodeString)
                oMatchingOrderDetailView = oMembershipOrderView.Details.FindObject(oSearchCriteria)
                If (oMatchingOrderDetailView IsNot Nothing) Then
                    _YourPrice = oMatchingOrderDetailView.ActualTotalAmount
                    _Selected = True
                End If
            End If
            _OrderDetailPopulated = True
            Return decYourPrice
        End Function

        ''' <summary>
        ''' Chapters and SIGs are each selected exactly when their UniqueKey is in arrSelectedKeys
        ''' and deselected otherwise, and a Nothing list is skipped. Selecting this line first also
        ''' clears its sibling lines through the IsSelected setter. Always returns True.
        ''' </summary>
        Public Overrides Function SetSubProductSelections(arrSelectedKeys As System.Collections.ArrayList) As Boolean

            'If none of the sub-products have been checked, the main product would be considered selected as long as it has sub-products, regardless
            'it was actually listed on the page
            Me.IsSelected = True

            If (Me.Chapters IsNot Nothing) Then
                For intRowIndex As Integer = 0 To Me.Chapters.Count - 1
                    Me.Chapters.Item(intRowIndex).IsSelected = (arrSelectedKeys.IndexOf(Me.Chapters.Item(intRowIndex).UniqueKey) > -1)
                Next
            End If
            If (Me.SIGs IsNot Nothing) Then
                For intRowIndex As Integer = 0 To Me.SIGs.Count - 1
                    Me.SIGs.Item(intRowIndex).IsSelected = (arrSelectedKeys.IndexOf(Me.SIGs.Item(intRowIndex).UniqueKey) > -1)
                Next
            End If
            Return True
        End Function

        ''' <summary>
        ''' Applies the same key rule as SetSubProductSelections to donations only, without
        ''' selecting this pricing line.
        ''' </summary>
        Public Overrides Function SetDonationSelections(arrSelectedKeys As System.Collections.ArrayList) As Boolean
            If (Me.Donations IsNot Nothing) Then
                For intRowIndex As Integer = 0 To Me.Donations.Count - 1
                    Me.Donations.Item(intRowIndex).IsSelected = (arrSelectedKeys.IndexOf(Me.Donations.Item(intRowIndex).UniqueKey) > -1)
                Next
            End If
            Return True
        End Function

    End Class
End Namespace
