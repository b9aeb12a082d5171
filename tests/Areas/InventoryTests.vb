Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Inventory: an inventoried product receives stock into a warehouse bin; the quantities and the
  ''' receipt transaction are saved with the product.
  ''' </summary>
  Public Class InventoryTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    ''' <summary>A new inventoried product of the INV subsystem, saved, read back.</summary>
    Private Shared Function NewInventoryProduct() As IProduct
      Dim products As IProducts = ProductTests.NewProducts()
      Dim product As IProduct = ProductTests.AddProduct(products, "INV", "Stock item")
      product.InventoryProduct.CogsAccount = New Code("5100")
      product.InventoryProduct.InventoryAccount = New Code("1300")
      Assert.True(products.Save(), AccountingTests.Issues(product))
      Return ProductTests.Find(product.ProductCode)
    End Function

    <Fact>
    Public Sub InventoryProductReceivesStockIntoAWarehouseBin()
      Dim product As IProduct = NewInventoryProduct()
      Dim inventory As IInventoryProduct = product.InventoryProduct
      Assert.True(inventory.InventoriedFlag)
      Assert.True(inventory.ReceiveInventory("MAIN", "A1", Date.Today, 12, 2.5D), AccountingTests.Issues(inventory))
      Assert.True(CType(product.Container, IBusinessObjectCollection).Save(), AccountingTests.Issues(inventory))

      Dim details As IBusinessObjectCollection = ProgramTests.Area(NamespaceEnum.InventoriedProductInfo, "InventoryProductDetails")
      details.Filter.Add("ProductId", CStr(product.ProductId))
      details.Fill()
      Dim detail As IInventoryProductDetail = CType(Assert.Single(details), IInventoryProductDetail)
      Assert.Equal({12L, 12L, 12L}, {detail.OnBooksQuantity, detail.OnShelfQuantity, detail.AvailableQuantity})
      Dim txns As IBusinessObjectCollection = ProgramTests.Area(NamespaceEnum.InventoriedProductInfo, "InventoryTransactions")
      txns.Filter.Add("ProductId", CStr(product.ProductId))
      txns.Fill()
      Dim txn As IInventoryTransaction = CType(Assert.Single(txns), IInventoryTransaction)
      Assert.Equal("RCPT", txn.TransactionTypeCodeString)
      Assert.Equal(12L, txn.TransactionQuantity)
      Assert.Equal(30D, txn.TotalCost)
    End Sub

    ''' <summary>
    ''' A receipt re-averages the cost over the stock on the books; an adjustment that would take
    ''' the shelf below zero, a zero quantity and a bin the warehouse does not hold are refused.
    ''' </summary>
    <Fact>
    Public Sub ReceiptsAverageTheCostAndBadQuantitiesOrBinsAreRefused()
      Dim product As IProduct = NewInventoryProduct()
      Dim inventory As IInventoryProduct = product.InventoryProduct
      Assert.True(inventory.ReceiveInventory("MAIN", "A1", Date.Today, 12, 2.5D))
      Assert.True(inventory.ReceiveInventory("MAIN", "A1", Date.Today, 8, 5D))
      ' (12 x 2.50 + 8 x 5.00) / 20
      Assert.Equal(3.5D, inventory.AverageUnitCost)

      Assert.False(inventory.AdjustInventory("MAIN", "A1", Date.Today, -21, "DAMAGED"))
      Assert.Equal({"OnShelfQuantityMustNotBeNegativeInfo"}, AccountingTests.IssueKinds(inventory))
      inventory.ValidationIssues.RemoveAll()
      Assert.True(inventory.AdjustInventory("MAIN", "A1", Date.Today, -5, "DAMAGED"), AccountingTests.Issues(inventory))
      Assert.True(CType(product.Container, IBusinessObjectCollection).Save(), AccountingTests.Issues(inventory))
      Assert.Equal(15L, inventory.GetCurrentTotalInventoryQuantity())

      Assert.False(inventory.ReceiveInventory("MAIN", "Z9", Date.Today, 0, 1D))
      Assert.Equal({"InvalidBinLocationIssue", "QuantityMustBeGreaterThanZeroInfo"}, AccountingTests.IssueKinds(inventory).OrderBy(Function(k) k))
    End Sub

    ''' <summary>A transfer into a bin the destination warehouse does not hold is refused.</summary>
    <Fact>
    Public Sub TransferIntoABinTheWarehouseDoesNotHoldIsRefused()
      Dim product As IProduct = NewInventoryProduct()
      Dim inventory As IInventoryProduct = product.InventoryProduct
      Assert.True(inventory.ReceiveInventory("MAIN", "A1", Date.Today, 12, 2.5D))
      Assert.False(inventory.TransferInventory("MAIN", "A1", "MAIN", "Z9", Date.Today, 5))
      Assert.Equal({"InvalidBinLocationTo"}, AccountingTests.IssueKinds(inventory))
    End Sub
  End Class
End Namespace
