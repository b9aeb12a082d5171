Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' A bank's lockbox file layout through Global and 006's rules: a map whose detail record maps
  ''' fixed positions onto the holding table's columns (db/seed.sql: record and map types, the
  ''' columns of screen LCK001A).
  ''' </summary>
  <Collection("AR batches")>
  Public Class LockBoxTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Sub Map(master As ILockBoxMapMaster, column As String, first As Integer, last As Integer)
      Dim detail As ILockBoxMapDetail = master.Details.AddNew()
      detail.FieldName = column.ToLower()
      detail.MapTypeCode = detail.MapTypeCode.List("COLUMN").ToCodeObject()
      detail.TargetTable = detail.TargetTable.List("LCK_HOLDING_DETAIL").ToCodeObject()
      detail.TargetColumn = detail.TargetColumn.List(column).ToCodeObject()
      detail.StartPosition = first
      detail.EndPosition = last
    End Sub

    ''' <summary>
    ''' A layout mapping the bank sequence, the customer and the amount is complete and is saved
    ''' and read back; one without an amount, or with overlapping fields, is not valid.
    ''' </summary>
    <Fact>
    Public Sub LayoutIsMappedCheckedAndSaved()
      Dim maps As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.LockBoxInfo, "LockBoxMaps")
      Dim layout As ILockBoxMap = CType(maps.AddNew(), ILockBoxMap)
      layout.MapId = "BANK" & Date.Now.Ticks Mod 1000000
      Dim master As ILockBoxMapMaster = layout.LckMapMasters.AddNew()
      Assert.Equal("D", master.RecordTypeCodeString)
      Map(master, "BANK_SEQ", 1, 5)
      Map(master, "MASTER_CUSTOMER_ID", 6, 17)
      Map(master, "SUB_CUSTOMER_ID", 18, 20)
      Assert.False(master.ValidateSetup())
      Map(master, "ACTUAL_AMOUNT", 20, 30)
      Assert.False(master.ValidateSetup())
      master.Details(3).StartPosition = 21
      Assert.True(master.ValidateSetup())
      Assert.True(maps.Save(), AccountingTests.Issues(master))

      Dim found As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.LockBoxInfo, "LockBoxMaps")
      found.Filter.Add("MapId", layout.MapId)
      found.Fill()
      Dim read As ILockBoxMapMaster = Assert.Single(CType(Assert.Single(found), ILockBoxMap).LckMapMasters.Cast(Of ILockBoxMapMaster)())
      Assert.True(read.ValidFlag)
      Assert.Equal({"ACTUAL_AMOUNT 21-30", "BANK_SEQ 1-5", "MASTER_CUSTOMER_ID 6-17", "SUB_CUSTOMER_ID 18-20"},
                   read.Details.Cast(Of ILockBoxMapDetail)().Select(Function(d) d.TargetColumnString & " " & d.StartPosition & "-" & d.EndPosition).OrderBy(Function(s) s))
    End Sub

    ''' <summary>
    ''' A holding line that names no receipt type (db/seed.sql: batch LCK0001) gets no unapplied
    ''' receipt, and no exception stops the run.
    ''' </summary>
    <Fact>
    Public Sub HoldingLineWithoutReceiptTypeGetsNoReceipt()
      Dim views As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.LockBoxInfo, "LockBoxHoldingMasterInfoViewList")
      views.Filter.Add("Batch", "LCK0001")
      views.Fill()
      Dim view As ILockBoxHoldingMasterInfoView = CType(Assert.Single(views), ILockBoxHoldingMasterInfoView)
      Dim batches As API.AccountingInfo.IARBatches = CType(AccountingTests.Collection("ARBatches"), API.AccountingInfo.IARBatches)
      batches.Fill("CALNENIX", "CALNENIX", "LCK0001")
      Assert.True(batches(0).OpenBatchForEdit(), AccountingTests.Issues(batches(0)))
      Try
        Assert.False(view.CreateUnappliedReceipt("CALNENIX", "CALNENIX", 1, "LCK0001", 1))
      Finally
        Assert.True(batches(0).CloseBatchForEdit(), AccountingTests.Issues(batches(0)))
      End Try
    End Sub
  End Class
End Namespace
