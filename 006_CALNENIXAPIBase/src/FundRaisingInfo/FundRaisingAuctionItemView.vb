' Extends the generated auction item view so that editing its "new" values pushes them onto the
' first entry of AuctionItemList. The percentage setters derive a new amount from the view's
' current amount. The catalog setters copy text, and their getters fall back to the current
' catalog value when no new one has been entered.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

  <Serializable()> _
  Public Class FundRaisingAuctionItemView
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAuctionItemView


#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region


    Public Overrides Property NewBidPercentage() As Decimal
      Get
        Return MyBase.NewBidPercentage
      End Get
      Set(ByVal Value As Decimal)
        ' Stores the percentage, scales the view's MinBidAmount by it, and writes the result to
        ' both the auction item and NewMinBidAmount. For example, MinBidAmount 200 at 110 percent
        ' gives 220. A percentage of zero or less only stores the value, and nothing is written
        ' when the list's first entry is Nothing.
        Dim rAuctionItem As FundRaisingAuctionItem
        rAuctionItem = AuctionItemList(0)
        MyBase.NewBidPercentage = Value
        If Not rAuctionItem Is Nothing Then
          If Me.NewBidPercentage > 0 Then
            rAuctionItem.MinBidAmount = CType(CType(Me.MinBidAmount, Decimal) * CType(Me.NewBidPercentage, Decimal) / 100, Decimal)
            Me.NewMinBidAmount = rAuctionItem.MinBidAmount
          End If
        End If
      End Set
    End Property

    Public Overrides Property NewGtdBidPercentage() As Decimal
      Get
        Return MyBase.NewGtdBidPercentage
      End Get
      Set(ByVal Value As Decimal)
        ' Same pattern as NewBidPercentage, applied to GuaranteedBidAmount: 80 percent of 500
        ' gives 400 on both the item and NewGtdBidAmount.
        Dim rAuctionItem As FundRaisingAuctionItem
        rAuctionItem = AuctionItemList(0)
        MyBase.NewGtdBidPercentage = Value
        If Not rAuctionItem Is Nothing Then
          If Me.NewGtdBidPercentage > 0 Then
            rAuctionItem.GuaranteedBidAmount = CType(CType(Me.GuaranteedBidAmount, Decimal) * CType(Me.NewGtdBidPercentage, Decimal) / 100, Decimal)
            Me.NewGtdBidAmount = rAuctionItem.GuaranteedBidAmount
          End If
        End If
      End Set
    End Property

    Public Overrides Property NewCatalogNumber() As String
      Get
        ' A blank new number reads as the view's existing CatalogNumber.
        If MyBase.NewCatalogNumber.Length > 0 Then
          Return MyBase.NewCatalogNumber
        Else
          Return MyBase.CatalogNumber
        End If
      End Get
      Set(ByVal Value As String)
        Dim rAuctionItems As FundRaisingAuctionItem
        rAuctionItems = AuctionItemList(0)
        MyBase.NewCatalogNumber = Value
        If Not rAuctionItems Is Nothing Then
          ' The check reads through the getter. Setting an empty value therefore makes it return
          ' the view's CatalogNumber, and that number is copied to the item whenever it is
          ' non-blank.
          If NewCatalogNumber.Length > 0 Then
            rAuctionItems.CatalogNumber = NewCatalogNumber
          End If
        End If
      End Set
    End Property

    Public Overrides Property NewCatalogName() As String
      Get
        ' A blank new name reads as the view's existing CatalogName.
        If MyBase.NewCatalogName.Length > 0 Then
          Return MyBase.NewCatalogName
        Else
          Return MyBase.CatalogName
        End If
      End Get
      Set(ByVal Value As String)
        Dim rAuctionItems As FundRaisingAuctionItem
        rAuctionItems = AuctionItemList(0)
        MyBase.NewCatalogName = Value
        If Not rAuctionItems Is Nothing Then
          ' As with the catalog number, an empty value copies the view's current CatalogName to
          ' the item through the getter fallback.
          If NewCatalogName.Length > 0 Then
            rAuctionItems.CatalogName = NewCatalogName
          End If
        End If
      End Set
    End Property



  End Class

End Namespace
