' Extends a generated related-product entry of a membership-renewal option with order-line
' matching, a rate code list and a default price. The entry's parent is the option, and its
' grandparent is the renewal order view. The first read of OrderNo, OrderLineNo or IsSelected, or
' the first write of IsSelected, looks up an order detail line for this product that is tied to
' another line. The rate code list and the default price are both derived from the entry's
' PricingInfo.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.WebInfo
Imports Milerel.DataServices.OrderInfo

Namespace WebInfo

    <Serializable()>
    Public Class WebMembershipRenewalRelatedProductView
        Inherits CALNENIX.API.Generated.WebInfo.WebMembershipRenewalRelatedProductView

        ''' <summary>
        ''' Set once PopulateOrderDetails has run. When no line matches, _Selected, _OrderNo and
        ''' _OrderLineNo keep their defaults of False, empty and 0.
        ''' </summary>
        Private _OrderDetailPopulated As Boolean
        Private _OrderNo As String = String.Empty
        Private _OrderLineNo As Int32 = 0
        Private _Selected As Boolean
        Private _RateCodeLookup As Core.ICode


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

        ''' <summary>
        ''' Only a matched related line supplies these numbers; unlike the option, there is no
        ''' fallback to the order header number.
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
        ''' The setter also runs the lookup first, so a later lookup cannot overwrite the value just
        ''' written with True from a matching line.
        ''' </summary>
        Public Overrides Property IsSelected As Boolean
            Get
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                Return _Selected
            End Get
            Set(value As Boolean)
                If Not (_OrderDetailPopulated) Then
                    PopulateOrderDetails()
                End If
                _Selected = value
            End Set
        End Property
        ''' <summary>
        ''' Built once from PricingInfo. Each pricing line adds its rate code string as the key and
        ''' its rate code description with the formatted price in parentheses as the text, for
        ''' example "Member ($50)". Assigning a value replaces the list and skips the build.
        ''' </summary>
        Public Overrides Property RateCodeLookup As CALNENIX.API.Core.ICode
            Get
                If (_RateCodeLookup Is Nothing) Then
                    _RateCodeLookup = New Core.Code(Me.BusinessContext)

                    For Each oPriceView As IWebMembershipRenewalProdPriceView In PricingInfo
                        _RateCodeLookup.List.Add(oPriceView.RateCodeString, oPriceView.RateCode.Description & " (" & oPriceView.PriceFormatted & ")")
                    Next
                End If
                Return _RateCodeLookup
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                _RateCodeLookup = value
            End Set
        End Property
        ''' <summary>
        ''' Returns the Price of the pricing line that FindObject finds with DefaultForWebFlag True.
        ''' Returns -1 when PricingInfo is Nothing, is empty or has no such line.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultPrice As Decimal

            Get
                If (Not PricingInfo Is Nothing) AndAlso (PricingInfo.Count > 0) Then
                    Dim oPriceFound As IWebMembershipRenewalProdPriceView = Me.PricingInfo.FindObject("DefaultForWebFlag", True)
                    If oPriceFound IsNot Nothing Then
                        Return oPriceFound.Price
                    End If
                End If
                Return -1
            End Get
        End Property
        ''' <summary>
        ''' Reads DefaultPrice up to twice, and -1 shows the checkout message.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultPriceFormatted As String
            Get
                If (DefaultPrice >= 0) Then
                    Return CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & DefaultPrice
                Else
                    Return "Calculated During Checkout"
                End If
            End Get
        End Property
        ''' <summary>
        ''' Needs the option as parent and the renewal order view as grandparent, and matches order
        ''' detail lines on product id alone. A found line counts only when its RelatedLineNumber is
        ''' non-zero; the entry then becomes selected and takes the line's order and line numbers.
        ''' The done flag is set in every case, so the lookup runs once per instance.
        ''' </summary>
        Private Sub PopulateOrderDetails()
            If ((Me.ParentObject IsNot Nothing) AndAlso (TypeOf Me.ParentObject Is IWebMembershipRenewalProdAltView) _
                    AndAlso (Me.ParentObject.ParentObject IsNot Nothing) AndAlso (TypeOf Me.ParentObject.ParentObject Is IWebMembershipRenewalOrderView)) Then

                Dim oMatchingOrderDetailView As IWebMembershipRenewalOrderDetailView
                Dim oSearchCriteria As New Specialized.ListDictionary
                Dim oMembershipOrderView As IWebMembershipRenewalOrderView = CType(Me.ParentObject.ParentObject, IWebMembershipRenewalOrderView)

                oSearchCriteria.Add("ProductId", Me.ProductId)

                oMatchingOrderDetailView = oMembershipOrderView.Details.FindObject(oSearchCriteria)
                If (oMatchingOrderDetailView IsNot Nothing) AndAlso (oMatchingOrderDetailView.RelatedLineNumber <> 0) Then
                    _Selected = True
                    _OrderNo = oMatchingOrderDetailView.OrderNumber
                    _OrderLineNo = oMatchingOrderDetailView.OrderLineNumber
                End If
            End If
            _OrderDetailPopulated = True
        End Sub
    End Class
End Namespace
