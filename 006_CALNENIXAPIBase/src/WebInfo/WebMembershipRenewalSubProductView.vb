' Extends the generated renewal sub-product view with prices read from the application cache and
' with order-line state found in the enclosing order. The price getters look up the product's
' cached prices for its rate structure and pick the entry for this item's rate code. The formatted
' forms put the symbol of the item's currency code in front of the number. Order number, line
' number and selection are filled together by one private lookup, which runs the first time any of
' them is read or selection is set, and a flag stops it from running again.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.WebInfo
Imports Milerel.DataServices.Common

Namespace WebInfo


    ''' <summary>
    ''' Chapter, SIG or donation under a price option. Its order-line state is read from three
    ''' levels up: price option, then alternative, then order.
    ''' </summary>
    <Serializable()>
    Public Class WebMembershipRenewalSubProductView
        Inherits CALNENIX.API.Generated.WebInfo.WebMembershipRenewalSubProductView


        ''' <summary>
        ''' Fallback price. YourPriceFormatted treats any negative price as not yet known.
        ''' </summary>
        Private _YourPrice As Decimal = -1
        Private _Selected As Boolean
        ''' <summary>
        ''' Lazy-load flag shared by OrderNo, OrderLineNo and IsSelected, so one lookup fills all
        ''' three.
        ''' </summary>
        Private _OrderDetailPopulated As Boolean
        Private _OrderNo As String = String.Empty
        Private _OrderLineNo As Int32 = 0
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
#Region "Overrides"
        ''' <summary>
        ''' The price is the cached entry whose rate code matches. With no match the getter reaches
        ''' its end and returns -1.
        ''' </summary>
        Public Overrides ReadOnly Property YourPrice As Decimal

            Get


                ' Loads the product into the cache before its prices are read on the next line.
                CacheLoader.LoadProductsFromCache(Me.ProductId)
                Dim lstPrices = CachedApplicationData.ApplicationDataCache.LoadProductPricesFromCache(Me.ProductId, Me.RateStructureString)
                ' Returns the first entry whose rate code matches. For example, with codes A at
                ' 100 and B at 80 and RateCodeString B, the result is 80.
                For index = 0 To lstPrices.Count - 1
                    If lstPrices(index).RateCode = Me.RateCodeString Then
                        Return lstPrices(index).Price
                    End If
                Next
                Return _YourPrice
            End Get
        End Property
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

        Public Overrides ReadOnly Property YourPriceFormatted As String
            Get
                ' A price of zero still shows as the symbol plus 0. Only a negative value, such as
                ' the -1 fallback, gives the checkout text. Each read of YourPrice repeats the
                ' cache lookup.
                If (Me.YourPrice >= 0) Then
                    Return CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & Me.YourPrice
                Else
                    Return "Calculated During Checkout"
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property PriceFormatted As String
            Get
                ' Uses the base Price, not the cached rate price, so it can differ from
                ' YourPriceFormatted.
                Return CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & Me.Price
            End Get
        End Property
        Public Overrides Property IsSelected As Boolean
            Get
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                Return _Selected
            End Get
            Set(value As Boolean)
                ' The lookup must run before the assignment. Otherwise a later read would run it
                ' and could overwrite a False set here with True from a matching order line.
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                _Selected = value
            End Set
        End Property
#End Region
        ''' <summary>
        ''' Matches on ProductId alone. Any order line for the product marks it selected, whatever
        ''' its rate. The flag is set even when the chain does not match, so the lookup runs at most
        ''' once.
        ''' </summary>
        Private Sub PopulateOrderDetails()

            ' AndAlso short-circuits, so each ParentObject is read only after the level below it
            ' has been checked for null and type.
            If ((Me.ParentObject IsNot Nothing) AndAlso (TypeOf Me.ParentObject Is IWebMembershipRenewalProdPriceView) _
                    AndAlso (Me.ParentObject.ParentObject IsNot Nothing) AndAlso (TypeOf Me.ParentObject.ParentObject Is IWebMembershipRenewalProdAltView) AndAlso (Me.ParentObject.ParentObject.ParentObject IsNot Nothing) AndAlso (TypeOf Me.ParentObject.ParentObject.ParentObject Is IWebMembershipRenewalOrderView)) Then

                Dim oMatchingOrderDetailView As IWebMembershipRenewalOrderDetailView
                Dim oSearchCriteria As New Specialized.ListDictionary


                Dim oMembershipOrderView As IWebMembershipRenewalOrderView = CType(Me.ParentObject.ParentObject.ParentObject, _
                                                IWebMembershipRenewalOrderView)


                ' Only ProductId is in the criteria, so when several lines share the product,
                ' whichever one FindObject returns supplies the order and line numbers.
                oSearchCriteria.Add("ProductId", Me.ProductId)

                oMatchingOrderDetailView = oMembershipOrderView.Details.FindObject(oSearchCriteria)
                ' With no match the fields keep their defaults: not selected, empty order number,
                ' line zero.
                If (oMatchingOrderDetailView IsNot Nothing) Then
                    _Selected = True
                    _OrderNo = oMatchingOrderDetailView.OrderNumber
                    _OrderLineNo = oMatchingOrderDetailView.OrderLineNumber
                End If
            End If
            _OrderDetailPopulated = True
        End Sub
    End Class
End Namespace
