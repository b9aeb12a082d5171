' Lets a web membership renewal view edit its pro forma order. The order is loaded once by order
' number and then cached. ChangeOrder takes the user's selected products, deletes lines that are
' no longer chosen, updates the rates of lines that remain, and adds new lines with their
' sub-products. Deleting runs before adding because that pass records dates and the original order
' number from this view's own product line, and new membership lines copy them.
Imports System.Text

Namespace WebInfo
<Serializable()>
Public Class WebMembershipRenewalOrderView
    Inherits CALNENIX.API.Generated.WebInfo.WebMembershipRenewalOrderView

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Properties"

    Private _AlternateMembershipLookup As CALNENIX.API.Core.ICode
    Private _oOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
    ''' <summary>
    ''' These three are filled by DeleteRemovedItems from the line for this view's product and read
    ''' by AddProductToTheOrder. A date equal to Nothing (DateTime.MinValue) means no value was
    ''' found.
    ''' </summary>
    Private _InitialBeginDate As DateTime = Nothing
    Private _CycleBeginDate As DateTime = Nothing
    Private _OriginalOrderNo As String = String.Empty

    ''' <summary>
    ''' Loaded on first access and reused afterwards. When no order matches, it stays Nothing and
    ''' the lookup is tried again on the next access.
    ''' </summary>
    Public ReadOnly Property OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
        Get
            If _oOrderMaster Is Nothing Then
                _oOrderMaster = GetTheCurrentProformaOrder()
            End If

            Return _oOrderMaster
        End Get
    End Property

    ''' <summary>
    ''' Gives empty text, not a zero amount, when no order is found.
    ''' </summary>
    Public Overrides ReadOnly Property OrderTotal As String
        Get
            If Me.OrderMaster IsNot Nothing Then
                Return CalculateOrderTotal()
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Overrides Property AlternateMembershipLookup As CALNENIX.API.Core.ICode
        Get
            If _AlternateMembershipLookup Is Nothing Then
                _AlternateMembershipLookup = New CALNENIX.API.Core.Code(BusinessContext)
            End If

            ' The list is cleared and rebuilt from the alternate memberships on every read, so the
            ' entries of an object assigned through the setter are replaced as well. Keys are
            ' product codes and values are short names.
            _AlternateMembershipLookup.List.Clear()

            For Each oAltMemProduct As CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView In Me.AlternateMemberships
                _AlternateMembershipLookup.List.Add(oAltMemProduct.ProductCode, oAltMemProduct.ShortName)
            Next

            Return _AlternateMembershipLookup

        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            _AlternateMembershipLookup = Value
        End Set
    End Property

#End Region

#Region "Methods"
    Private Function CalculateOrderTotal() As String
        Dim oStrBuilder As New StringBuilder
        Dim dblTotalAmnt As Double

        ' Each line's amount is converted to Double and summed. Lines of 10 and 5.5, for example,
        ' give the currency symbol followed by 15.50.
        For Each oOrderDetailLine As CALNENIX.API.OrderInfo.IOrderDetail In Me.OrderMaster.Details
            dblTotalAmnt = dblTotalAmnt + Convert.ToDouble(oOrderDetailLine.ActualTotalAmount)
        Next

        Return CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & dblTotalAmnt.ToString("#.00")
    End Function

    Private Function FindTheOrderLine(ByVal lngProductID As Long) As CALNENIX.API.OrderInfo.IOrderDetail
        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing

        ' Looks up a detail by product ID. ChangeOrder and the sub-product loops treat a Nothing
        ' result as "not yet on the order".
        oOrderDetail = DirectCast(Me.OrderMaster.Details.FindObject("ProductID", lngProductID), CALNENIX.API.OrderInfo.IOrderDetail)

        Return oOrderDetail
    End Function

    Private Function GetTheOrderLine(ByVal intLineNo As Integer) As CALNENIX.API.OrderInfo.IOrderDetail
        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing

        oOrderDetail = DirectCast(Me.OrderMaster.Details.FindObject("OrderLineNumber", intLineNo), CALNENIX.API.OrderInfo.IOrderDetail)

        Return oOrderDetail
    End Function

    Private Function GetTheCurrentProformaOrder() As CALNENIX.API.OrderInfo.IOrderMaster
        Dim oOrderMaster As CALNENIX.API.OrderInfo.IOrderMaster = Nothing
        Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail

        oOrderDetail = Nothing

        ' Fetches order masters filtered by this view's order number. The first one returned
        ' becomes the order; Nothing is returned when none match.
        Dim oOrderMasters As CALNENIX.API.OrderInfo.IOrderMasters = DirectCast(MyBase.GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), CALNENIX.API.OrderInfo.IOrderMasters)
        oOrderMasters.Filter.Add("OrderNumber", Me.OrderNumber)

        oOrderMasters.Fill()

        If oOrderMasters.Count > 0 Then
            oOrderMaster = oOrderMasters.Item(0)
        End If

        Return oOrderMaster
    End Function

    ''' <summary>
    ''' Builds a set of every selected product ID, covering main products and their sub-products
    ''' alike. Hashtable.Add throws if the same ID occurs twice, for example a sub-product listed
    ''' under two main products.
    ''' </summary>
    Private Function PopulateListOfSelectedProducts(ByVal SelctedProducts As Array) As Hashtable
        Dim htSelectedProducts As New Hashtable

        For Each oSelectedProduct As SelectedProduct In SelctedProducts
            htSelectedProducts.Add(oSelectedProduct.MainProduct.ProductID, oSelectedProduct.MainProduct.ProductID)
            If oSelectedProduct.SubProducts.Count > 0 Then
                For Each oSubProduct As ProductDetails In oSelectedProduct.SubProducts
                    htSelectedProducts.Add(oSubProduct.ProductID, oSubProduct.ProductID)
                Next
            End If
        Next

        Return htSelectedProducts
    End Function

    ''' <summary>
    ''' Removes lines whose product is not in the selection, but keeps PC and IC lines whatever was
    ''' selected. With no order or an empty selection, nothing is deleted and the saved dates and
    ''' original order number stay unset.
    ''' </summary>
    Private Sub DeleteRemovedItems(ByVal htSelectedProducts As Hashtable)
        If Me.OrderMaster IsNot Nothing AndAlso htSelectedProducts.Count > 0 Then
            Dim lstOrderDetailsToBeDeleted As New List(Of Integer)
            For i As Integer = 0 To Me.OrderMaster.Details.Count - 1
                If Not htSelectedProducts.ContainsKey(Me.OrderMaster.Details.Item(i).ProductId) _
                    AndAlso Not Me.OrderMaster.Details.Item(i).LineTypeCodeString = "PC" _
                    AndAlso Not Me.OrderMaster.Details.Item(i).LineTypeCodeString = "IC" Then
                    lstOrderDetailsToBeDeleted.Add(Me.OrderMaster.Details.Item(i).OrderLineNumber)
                End If
                ' During the same scan, the line for this view's own product supplies the values
                ' that AddProductToTheOrder later copies onto new membership lines.
                If Me.OrderMaster.Details.Item(i).ProductId = Me.ProductId Then
                    _InitialBeginDate = Me.OrderMaster.Details.Item(i).InitialBeginDate
                    _OriginalOrderNo = Me.OrderMaster.Details.Item(i).OriginalOrderNumber
                    _CycleBeginDate = Me.OrderMaster.Details.Item(i).CycleBeginDate
                End If

            Next
            ' Line numbers are gathered first and deleted afterwards, so the index loop above
            ' never runs over a shrinking collection.
            For Each intLineNo As Integer In lstOrderDetailsToBeDeleted
                Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = GetTheOrderLine(intLineNo)
                If oOrderDetail IsNot Nothing Then
                    Me.OrderMaster.Delete(intLineNo)
                End If
            Next
        End If
    End Sub

    Public Overrides Function ChangeOrder(ByVal SelectedProducts As Array) As CALNENIX.API.OrderInfo.IOrderMasters
        If Me.OrderMaster IsNot Nothing Then
            Dim htSelectedProducts As New Hashtable
            ' Calculations stay deferred while lines are deleted, changed and added, and are
            ' switched back on once every change is made.
            Me.OrderMaster.DeferOrderCalculations = True

            htSelectedProducts = PopulateListOfSelectedProducts(SelectedProducts)

            DeleteRemovedItems(htSelectedProducts)

            For Each oSelectedProduct As SelectedProduct In SelectedProducts
                If FindTheOrderLine(oSelectedProduct.MainProduct.ProductID) IsNot Nothing Then
                    UpdateProductOrderLine(oSelectedProduct)
                Else
                    AddProductToTheOrder(oSelectedProduct)
                End If
            Next
            Me.OrderMaster.DeferOrderCalculations = False
            ' Returns the collection holding the order master. Nothing is returned when no order
            ' was found.
            Return DirectCast(Me.OrderMaster.Container, CALNENIX.API.OrderInfo.IOrderMasters)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Only the rate structure and rate code change on an existing line. Sub-products not yet on
    ''' the order are added under that line's number; sub-products already present are left alone.
    ''' </summary>
    Private Sub UpdateProductOrderLine(ByVal oProduct As SelectedProduct)
        Dim oOrderDetailRecord As CALNENIX.API.OrderInfo.IOrderDetail = Nothing

        oOrderDetailRecord = FindTheOrderLine(oProduct.MainProduct.ProductID)

        If oOrderDetailRecord IsNot Nothing Then
            oOrderDetailRecord.RateStructureString = oProduct.MainProduct.RateStructure
            oOrderDetailRecord.RateCode.Code = oProduct.MainProduct.RateCode
        End If
        For Each oSubProd As ProductDetails In oProduct.SubProducts
            If Me.FindTheOrderLine(oSubProd.ProductID) Is Nothing Then
                Me.AddSubProduct(oSubProd.ProductID, oOrderDetailRecord.OrderLineNumber)
            End If
        Next

    End Sub

    Private Sub AddProductToTheOrder(ByVal oProduct As SelectedProduct)
        Dim oOrderDetailRecord As CALNENIX.API.OrderInfo.IOrderDetail = Nothing

        If Me.OrderMaster IsNot Nothing Then
            oOrderDetailRecord = Me.OrderMaster.Details.AddNew
            oOrderDetailRecord.ProductId = oProduct.MainProduct.ProductID
            oOrderDetailRecord.RateStructure.Code = oProduct.MainProduct.RateStructure
            oOrderDetailRecord.RateCode.Code = oProduct.MainProduct.RateCode
            ' Membership lines copy the saved values only when both an initial begin date and an
            ' original order number were found. The cycle begin date is copied only if it was
            ' found too.
            If oOrderDetailRecord.Subsystem = "MBR" AndAlso _InitialBeginDate <> Nothing AndAlso Not String.IsNullOrEmpty(_OriginalOrderNo) Then
                If _CycleBeginDate <> Nothing Then
                    oOrderDetailRecord.CycleBeginDate = _CycleBeginDate
                End If
                ' OriginalOrderNumber is unlocked just for this assignment and locked again
                ' afterwards.
                oOrderDetailRecord.[ReadOnly]("OriginalOrderNumber") = False
                oOrderDetailRecord.OriginalOrderNumber = _OriginalOrderNo
                oOrderDetailRecord.InitialBeginDate = _InitialBeginDate
                oOrderDetailRecord.[ReadOnly]("OriginalOrderNumber") = True

            End If
        End If

        If oOrderDetailRecord IsNot Nothing Then
            For Each oSubProd As ProductDetails In oProduct.SubProducts
                If Me.FindTheOrderLine(oSubProd.ProductID) Is Nothing Then
                    Me.AddSubProduct(oSubProd.ProductID, oOrderDetailRecord.OrderLineNumber)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Delegates to the order master, which places the sub-product under the given parent line.
    ''' Does nothing when there is no order.
    ''' </summary>
    Private Sub AddSubProduct(ByVal lngSubProductID As Long, ByVal intParentLineNo As Integer)
        If Me.OrderMaster IsNot Nothing Then
            Me.OrderMaster.AddSubProduct(lngSubProductID, intParentLineNo)
        End If
    End Sub

#End Region

End Class
End Namespace
