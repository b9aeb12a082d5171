' Describes a stock shortfall on an order line and builds the choices offered: back order, partial
' shipment, substitutes or removal. The constructor sets a critical message that depends on
' pre-order, and captures the organisation ids used for substitute lookups. Callers set the data
' properties (OrderLineNo, OrderDate, quantities, AlternateProductList, IsHeldToActive) before the
' flag properties, whose setters read that data and rewrite severity, message and Responses.
' Responses accumulate across setters. Only ShouldBackOrder, and PartQuantityAvailable when back
' ordering is allowed, clear them first.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common

Namespace OrderInfo

  <Serializable()>
  Public Class ProductOutOfStockIssue
    Inherits IssueBase

    Const MESSAGE_SUBSYSTEM As String = "ORD"
    Const MESSAGEID_PRODUCT_OUT_OF_STOCK As Integer = 23
    Const MESSAGEID_BACKORDER_PRODUCT As Integer = 25
    Const MESSAGEID_SUBSTITUTE_PRODUCT As Integer = 46
    Const MESSAGEID_PRODUCT_OUT_OF_STOCK_CAPTION As Integer = 9999
    Const MESSAGEID_PRODUCT_PARTIAL_STOCK As Integer = 86
    Const MESSAGEID_SUBSTITUTE_PRODUCT_LIST As Integer = 999

    Private _ProductName As String
    ''' <summary>
    ''' Copied from the business context and used only to scope the product query in
    ''' SetAlternateProductNames; they stay Nothing when no business object is given.
    ''' </summary>
    Private _OrgId As String
    Private _OrgUnitId As String
    Private _IsPreOrder As String
    Private _CanOrder As Boolean
    Private _CommittedLineExists As Boolean
    Private _CanBackOrder As Boolean
    Private _AlternateProductList As ArrayList
    Private _SortedList As SortedList
    Private _OrderLineNo As Integer
    Private _OrderDate As DateTime
    Private _PartQuantityAvailable As Boolean
    Private _AvailableQuantity As Integer
    Private _OrderedQuantity As Integer
    Private _IsHeldToActive As Boolean

    Public Sub New(BusinessObject As IBusinessObject, ProductName As String, IsPreOrder As Boolean)
      MyBase.New(BusinessObject)
      Severity = IssueSeverityEnum.Critical
      ResponseRequired = True
      If IsPreOrder = True Then
        Message = String.Format("{0} is not available immediately. It will be shipped as soon as it is in stock. Please confirm that you wish to continue with this item.", ProductName)
      Else
        Message = String.Format("{0} is either out of stock or there is not enough quantity available. Do you wish to keep this in your order?", ProductName)
      End If
      Caption = "Product Out of Stock Issue"
      _ProductName = ProductName
      _IsPreOrder = IsPreOrder
      If BusinessObject IsNot Nothing Then
        _OrgId = BusinessObject.Container.BusinessContext.OrgId
        _OrgUnitId = BusinessObject.Container.BusinessContext.OrgUnitId
      End If
    End Sub

    Private oResponse As IssueResponse

    ''' <summary>
    ''' Must be set before CanBackOrder, which reads it. The message shows OrderedQuantity minus
    ''' AvailableQuantity, so set both first: 10 ordered and 4 on stock gives "Quantity to be Back
    ''' Ordered: 6".
    ''' </summary>
    Public Property IsHeldToActive As Boolean
      Get
        Return _IsHeldToActive
      End Get
      Set(value As Boolean)
        _IsHeldToActive = value
        If value Then
          Severity = IssueSeverityEnum.Critical
          ResponseRequired = True
          Message = "Partial quantity available for " & _ProductName & ", Quantity on Stock: " & _AvailableQuantity & ", Quantity to be Back Ordered: " & _OrderedQuantity - _AvailableQuantity & ". Do you want to proceed?"
        End If
      End Set
    End Property

    Public Property CanOrder As Boolean
      Get
        Return _CanOrder
      End Get
      Set(value As Boolean)
        _CanOrder = value
        ' Only False changes the issue, making it forbidden with no response; True just stores the
        ' flag.
        If value = False Then
          Severity = IssueSeverityEnum.Forbidden
          ResponseRequired = False
          Message = _ProductName & " is out of stock. This product is currently not available for order. See Cross-Sell/Up-Sell items for alternatives."
        End If


      End Set
    End Property
    Public Property CommittedLineExists As Boolean
      Get
        Return _CommittedLineExists
      End Get
      Set(value As Boolean)
        _CommittedLineExists = value
        ' True makes the issue forbidden and overrides whatever message earlier setters wrote.
        If value Then
          Severity = IssueSeverityEnum.Forbidden
          ResponseRequired = False
          Message = "Insufficient inventory available for selected warehouse. Select another warehouse (or) cancel the line item."
        End If
      End Set
    End Property

    Public Property CanBackOrder As Boolean
      Get
        Return _CanBackOrder
      End Get
      Set(value As Boolean)
        Dim oResponse As IssueResponse = Nothing
        Dim soAlternateProductsForBackorder As SortedList = Nothing
        _CanBackOrder = value
        ' A held-to-active line that may be back ordered gets only Yes (default) and No, and no
        ' substitute lookup runs.
        If _CanBackOrder AndAlso _IsHeldToActive Then
          oResponse = New IssueResponse(StandardResponseEnum.Yes, _OrderLineNo, "Yes")
          Responses.Add(oResponse)
          Responses.DefaultResponse = oResponse
          oResponse = New IssueResponse(StandardResponseEnum.No, _OrderLineNo, "No")
          Responses.Add(oResponse)
        Else
          If AlternateProductList IsNot Nothing Then
            soAlternateProductsForBackorder = SetAlternateProductNames()
          End If
          ' An empty result counts as no substitutes, so the branches below test only for Nothing.
          If soAlternateProductsForBackorder IsNot Nothing AndAlso soAlternateProductsForBackorder.Count = 0 Then
            soAlternateProductsForBackorder = Nothing
          End If

          If _CanBackOrder AndAlso soAlternateProductsForBackorder Is Nothing Then
            AddBackOrderResponses()
          ElseIf _CanBackOrder = False AndAlso soAlternateProductsForBackorder IsNot Nothing Then
            oResponse = New IssueResponse(StandardResponseEnum.No, _OrderLineNo, "Do not add to order")
            Responses.Add(oResponse)
            Responses.DefaultResponse = oResponse

            If soAlternateProductsForBackorder.Count <= 5 Then
              For iCount As Int16 = 0 To soAlternateProductsForBackorder.Count - 1
                AddAlternateProduct(soAlternateProductsForBackorder.GetKey(iCount), soAlternateProductsForBackorder.GetByIndex(iCount))
              Next
            Else
              Responses.Add(New IssueResponse(StandardResponseEnum.ListSelection, soAlternateProductsForBackorder, AppMessages.GetMessage(MESSAGE_SUBSYSTEM, MESSAGEID_SUBSTITUTE_PRODUCT_LIST)))
            End If

          ElseIf _CanBackOrder AndAlso soAlternateProductsForBackorder IsNot Nothing Then
            AddBackOrderResponses()
            If soAlternateProductsForBackorder.Count <= 3 Then
              For iCount As Int16 = 0 To soAlternateProductsForBackorder.Count - 1
                AddAlternateProduct(soAlternateProductsForBackorder.GetKey(iCount), soAlternateProductsForBackorder.GetByIndex(iCount))
              Next
            Else
              Responses.Add(New IssueResponse(StandardResponseEnum.ListSelection, soAlternateProductsForBackorder, "Choose from a list of substitute Products"))
            End If
          Else
            ' Neither back ordering nor any usable substitute: the issue becomes forbidden and
            ' informative only.
            Severity = IssueSeverityEnum.Forbidden
            ResponseRequired = False
            Message = _ProductName & " is out of stock and currently not available for order. See Cross-Sell/Up-Sell items for alternatives."
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' With partial stock, the Yes response carries AvailableQuantity instead of the line number;
    ''' either way Yes becomes the default.
    ''' </summary>
    Private Sub AddBackOrderResponses()
      If PartQuantityAvailable = True Then
        oResponse = New IssueResponse(StandardResponseEnum.Yes, AvailableQuantity, "Ship only what is available now;Ship the rest when they become available")
      Else
        oResponse = New IssueResponse(StandardResponseEnum.Yes, OrderLineNo, "Yes – ship when available")
      End If
      Responses.Add(oResponse)
      Responses.DefaultResponse = oResponse
      oResponse = New IssueResponse(StandardResponseEnum.No, _OrderLineNo, "No – remove from my order")
      Responses.Add(oResponse)
    End Sub


    ''' <summary>
    ''' Maps each usable substitute id to its short name. It returns Nothing when the list is empty
    ''' or no id matches, but an empty list when matches exist and all are expired.
    ''' </summary>
    Private Function SetAlternateProductNames() As SortedList
      Dim soAlternateProductsForBackorder As SortedList = Nothing
      If AlternateProductList.Count > 0 Then
        Dim iCount As Short
        Dim oAlternateProductList As CALNENIX.API.ProductInfo.IProducts
        ' Walks backwards, so RemoveAt below does not shift the ids still to be visited.
        For iCount = AlternateProductList.Count - 1 To 0 Step -1
          ' Each id gets its own query for an active, valid product available on or before
          ' OrderDate, so OrderDate must be set before CanBackOrder.
          oAlternateProductList = [Global].GetCollection(_OrgId, _OrgUnitId, Enumerations.NamespaceEnum.ProductInfo, "Products")
          oAlternateProductList.Filter.Add("ProductId", CInt(AlternateProductList(iCount)))
          oAlternateProductList.Filter.Add("ProductStatusCode", "A")
          oAlternateProductList.Filter.Add("ValidFlag", "Y")
          oAlternateProductList.Filter.Add("AvailableDate", Enumerations.QueryOperatorEnum.LessThanOrEqual, InvariantDateFormat(OrderDate))
          oAlternateProductList.Fill()
          If oAlternateProductList.Count > 0 Then
            If soAlternateProductsForBackorder Is Nothing Then
              soAlternateProductsForBackorder = New SortedList
            End If
            ' Only the first match is checked. It is kept when its expiration is on or after
            ' OrderDate or is Date.MinValue. A repeated id would make SortedList.Add throw.
            If oAlternateProductList.Item(0).ExpirationDate >= OrderDate OrElse oAlternateProductList.Item(0).ExpirationDate = Date.MinValue Then
              soAlternateProductsForBackorder.Add(AlternateProductList(iCount), oAlternateProductList.Item(0).ShortName)
            End If
          Else
            ' The id is removed from the caller's own list, because the property holds the
            ' ArrayList reference it was given.
            AlternateProductList.RemoveAt(iCount)
          End If
        Next
      End If
      Return soAlternateProductsForBackorder

    End Function

    Public Property OrderDate As DateTime
      Get
        Return _OrderDate
      End Get
      Set(value As DateTime)
        _OrderDate = value
      End Set
    End Property

    Public Property AvailableQuantity As Integer
      Get
        Return _AvailableQuantity
      End Get
      Set(value As Integer)
        _AvailableQuantity = value
      End Set
    End Property

    Public Property OrderedQuantity As Integer
      Get
        Return _OrderedQuantity
      End Get
      Set(value As Integer)
        _OrderedQuantity = value
      End Set
    End Property

    Public Property OrderLineNo As Integer
      Get
        Return _OrderLineNo
      End Get
      Set(value As Integer)
        _OrderLineNo = value
      End Set
    End Property

    Public Property AlternateProductList As ArrayList
      Get
        Return _AlternateProductList
      End Get
      Set(value As ArrayList)
        _AlternateProductList = value
      End Set
    End Property

    ''' <summary>
    ''' True rewrites the message, such as 10 requested with 4 available. If CanBackOrder is already
    ''' True, earlier responses are cleared and CustomSelection_1 comes first; otherwise they stay.
    ''' Yes carries AvailableQuantity, and no default response is set.
    ''' </summary>
    Public Property PartQuantityAvailable As Boolean
      Get
        Return _PartQuantityAvailable
      End Get
      Set(value As Boolean)
        _PartQuantityAvailable = value
        If value = True Then
          Severity = IssueSeverityEnum.Critical
          ResponseRequired = True
          Message = String.Format("You requested {0} of {1} but only {2} are available immediately. What would you like to do?", OrderedQuantity, _ProductName, AvailableQuantity)
          If CanBackOrder = True Then
            If Responses IsNot Nothing Then
              Responses.Clear()
            End If
            oResponse = New IssueResponse(StandardResponseEnum.CustomSelection_1, OrderLineNo, "Ship only what is available now; ship the remaining items when they become available")
            Responses.Add(oResponse)
          End If
          oResponse = New IssueResponse(StandardResponseEnum.Yes, AvailableQuantity, "Ship only what is available now; remove the rest")
          Responses.Add(oResponse)
          oResponse = New IssueResponse(StandardResponseEnum.No, OrderLineNo, "Remove this item(s) from my order completely")
          Responses.Add(oResponse)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Shares its backing field with PartQuantityAvailable, so either getter returns whichever was
    ''' set last. True clears responses, picks a pre-order, partial-stock or back-order-only
    ''' message, and adds CustomSelection_1 and No with no default.
    ''' </summary>
    Public Property ShouldBackOrder As Boolean
      Get
        Return _PartQuantityAvailable
      End Get
      Set(value As Boolean)
        _PartQuantityAvailable = value
        If value Then
          If Responses IsNot Nothing Then
            Responses.Clear()
          End If
          If _IsPreOrder = True Then
            Message = String.Format("{0} is not available immediately. It will be shipped as soon as it is in stock. Please confirm that you wish to continue with this item.", _ProductName)
          Else
            If AvailableQuantity > 0 Then
              Message = String.Format("You requested {0} of {1} but only {2} are available immediately. What would you like to do?", OrderedQuantity, _ProductName, AvailableQuantity)
            Else
              Message = String.Format("{0} can only be backordered at this time. Do you wish to keep this in your order?", _ProductName)
            End If
          End If
          oResponse = New IssueResponse(StandardResponseEnum.CustomSelection_1, OrderLineNo, "Yes – ship when available")
          Responses.Add(oResponse)
          oResponse = New IssueResponse(StandardResponseEnum.No, OrderLineNo, "No – remove from my order")
          Responses.Add(oResponse)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Skips a substitute already present under its id string, the same value given to the new Yes
    ''' response; the text is message 46 with both product names.
    ''' </summary>
    Private Sub AddAlternateProduct(AlternateProductId As Integer, AlternateProductName As String)
      If Not Responses.Contains(CStr(AlternateProductId)) Then
        Dim sMessage As String = AppMessages.GetMessage(MESSAGE_SUBSYSTEM, MESSAGEID_SUBSTITUTE_PRODUCT, _ProductName, AlternateProductName)
        Dim oResponseItem As IssueResponse = New IssueResponse(StandardResponseEnum.Yes, CStr(AlternateProductId), sMessage)
        Responses.Add(oResponseItem)
      End If
    End Sub

    Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
      ' The key has an empty last segment; the object must not be Nothing, because Guid is read
      ' without a check.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProductOutOfStockIssue).FullName)
    End Function

  End Class

End Namespace
