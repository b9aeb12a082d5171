' Represents one accounts-receivable batch as a business object. Column-backed properties read and
' write their values through the base class's Getter and Setter, keyed by column name. Each
' code-typed column also has a string property. Totals, status, posting and permission flags live
' in Friend fields that the class exposes only as read-only properties. Related collections
' (details, orders, receipts, transactions, async orders) come back from Getter cast to their
' interfaces. The batch operations only throw here, and the shared PropertyDescriptors method
' returns the bindable properties in a fixed column order.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Shared

Namespace AccountingInfo
	''' <summary>
	''' Serializable together with the SerializationInfo constructor lets the object be serialized;
	''' the Description attribute supplies the display text "AR Batch" to component-model consumers.
	''' </summary>
	<Serializable(), Description("AR Batch")> _
	Public Class ARBatch
		Inherits BusinessObject
		Implements IARBatch
		
		'Private variables for value types
		Friend _BatchType As BatchType
		''' <summary>
		''' These Friend fields hold computed or session values that have no Setter column. Other
		''' code in the same assembly can assign them, but outside callers only see them through the
		''' read-only properties below, which return the field as it stands (0, False, Nothing or
		''' the enum's zero value until something sets it).
		''' </summary>
		Friend _BatchStatus As BatchStatus
		Friend _TotalControlCount As Long
		Friend _TotalCalculatedCount As Long
		Friend _TotalBaseControlAmount As Decimal
		Friend _TotalBaseCalculatedAmount As Decimal
		Friend _TotalActualControlAmount As Decimal
		Friend _TotalActualCalculatedAmount As Decimal
		Friend _TotalBaseDeferredAmount As Decimal
		Friend _TotalActualDeferredAmount As Decimal
		Friend _TotalDifferenceCount As Long
		Friend _TotalBaseDifferenceAmount As Decimal
		Friend _IsBatchPosted As Boolean
		Friend _IsBatchClosed As Boolean
		Friend _IsDirectPostingBatch As Boolean
		Friend _IsDeferredPostingBatch As Boolean
		Friend _TotalActualAmountDifference As Decimal
		Friend _TotalDepositAmount As Decimal
		Friend _TotalPendingReceipts As Long
		Friend _DoesBatchBalance As Boolean
		''' <summary>
		''' This is the only field with a public setter; the SpeedDonationEntryMasters property
		''' reads and writes it directly instead of going through Getter/Setter.
		''' </summary>
		Friend _SpeedDonationEntryMasters As ISpeedDonationEntryMasters
		Friend _TotalUnprocessedAsyncReceipts As Long
		Friend _IsBatchOpenedInCurrentInstanceForUser As Boolean
		Friend _HasPermissionToOpenAndCloseBatch As Boolean
		''' <summary>
		''' The list and the table are handed out by reference from read-only properties, so whoever
		''' fills them decides their contents; this class only stores them.
		''' </summary>
		Friend _ReceiptTypeCodeList As ICodeList
		Friend _ReceiptTypeGLCashAccountTable As Hashtable
		Friend _HasPermissionToPostBatch As Boolean
		
'		Public constructors
		Public Sub New()
			' Parameterless form for designers and deserializers; all setup is left to
			' BusinessObject.
			MyBase.New
		End Sub
		
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the object is attached to the collection without
			' existing row data.
			MyBase.New(Container,nothing)
		End Sub
		
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			' Binds the object to an existing DataRow in the given collection, which is the form
			' used when loading stored batches.
			MyBase.New(Container,Row)
		End Sub
		
		Public Sub New(ByVal Schema As ISchema)
			' Builds the object from a schema alone, with no container or row.
			MyBase.New(Schema)
		End Sub
		
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			' Deserialization constructor required for ISerializable-style restore; it defers
			' entirely to the base class.
			MyBase.New(info, context)
		End Sub
		
'		Contained type
		Public Overrides Readonly Property ContainerType As Type Implements ICoreBusinessObject.ContainerType
			Get
				' Tells the framework that batches of this type are held in an ARBatches
				' collection.
				Return GetType(ARBatches)
					
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable Property OrganizationId As String Implements IARBatch.OrganizationId
			Get
			    ' Getter returns an Object looked up by column name, and CType converts it; the
			    ' name string must match the column exactly, because a typo fails at run time, not
			    ' at compile time.
			    Return CType(Getter("OrganizationId"),String)
			End Get
			Set
				' Writes go through Setter with the same name as the getter so reads and writes
				' hit the same column.
				Setter("OrganizationId",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property OrganizationUnitId As String Implements IARBatch.OrganizationUnitId
			Get
			    Return CType(Getter("OrganizationUnitId"),String)
			End Get
			Set
				Setter("OrganizationUnitId",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property Batch As String Implements IARBatch.Batch
			Get
			    Return CType(Getter("Batch"),String)
			End Get
			Set
				Setter("Batch",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property BatchTypeCode As ICode Implements IARBatch.BatchTypeCode
			Get
			    ' Returns the code object itself; BatchTypeCodeString reads the same column
			    ' through Getter's two-argument form as a String.
			    Return CType(Getter("BatchTypeCode"),ICode)
			End Get
			Set
				Setter("BatchTypeCode",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Property BatchTypeCodeString As String Implements IARBatch.BatchTypeCodeString
			Get
				' Passing True as the second argument to Getter gives the String form of the same
				' BatchTypeCode column that the ICode property returns.
				Return CType(Getter("BatchTypeCode", True),String)
			End Get
			Set
				' Looks Value up in the List reached from the current BatchTypeCode and stores the
				' matching code object, so BatchTypeCode must already hold a code object before
				' this setter runs.
				Me.BatchTypeCode = BatchTypeCode.List(Value).ToCodeObject
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property BatchStatusCode As ICode Implements IARBatch.BatchStatusCode
			Get
			    Return CType(Getter("BatchStatusCode"),ICode)
			End Get
			Set
				Setter("BatchStatusCode",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Property BatchStatusCodeString As String Implements IARBatch.BatchStatusCodeString
			Get
				Return CType(Getter("BatchStatusCode", True),String)
			End Get
			Set
				' Same lookup pattern as BatchTypeCodeString: the list comes from the current
				' BatchStatusCode value, which therefore must not be Nothing.
				Me.BatchStatusCode = BatchStatusCode.List(Value).ToCodeObject
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property BatchDate As Date Implements IARBatch.BatchDate
			Get
			    ' If Getter yields Nothing, CType to Date gives Date's default value (midnight, 1
			    ' January year 1) rather than an error; the same holds for PostDate and the other
			    ' Date properties.
			    Return CType(Getter("BatchDate"),Date)
			End Get
			Set
				Setter("BatchDate",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Overridable Property PostDate As Date Implements IARBatch.PostDate
			Get
			    Return CType(Getter("PostDate"),Date)
			End Get
			Set
				Setter("PostDate",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property CCSettledFlag As Boolean Implements IARBatch.CCSettledFlag
			Get
			    ' A Nothing value from Getter converts to False here, so an unset flag reads the
			    ' same as a cleared one.
			    Return CType(Getter("CCSettledFlag"),Boolean)
			End Get
			Set
				Setter("CCSettledFlag",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property Comments As String Implements IARBatch.Comments
			Get
			    Return CType(Getter("Comments"),String)
			End Get
			Set
				Setter("Comments",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property PosFlag As Boolean Implements IARBatch.PosFlag
			Get
			    Return CType(Getter("PosFlag"),Boolean)
			End Get
			Set
				Setter("PosFlag",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property PosState As String Implements IARBatch.PosState
			Get
			    Return CType(Getter("PosState"),String)
			End Get
			Set
				Setter("PosState",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property PosPostalCode As String Implements IARBatch.PosPostalCode
			Get
			    Return CType(Getter("PosPostalCode"),String)
			End Get
			Set
				Setter("PosPostalCode",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property AddedBy As String Implements IARBatch.AddedBy
			Get
			    ' Audit columns such as this one have no setter on this class, so callers cannot
			    ' change them through the object.
			    Return CType(Getter("AddedBy"),String)
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property AddedOn As Date Implements IARBatch.AddedOn
			Get
			    Return CType(Getter("AddedOn"),Date)
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property ChangedBy As String Implements IARBatch.ChangedBy
			Get
			    Return CType(Getter("ChangedBy"),String)
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property ChangedOn As Date Implements IARBatch.ChangedOn
			Get
			    Return CType(Getter("ChangedOn"),Date)
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IARBatch.ConcurrencyId
			Get
			    ' Read-only like the audit columns; a Nothing value converts to 0.
			    Return CType(Getter("ConcurrencyId"),Long)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property Details As IARBatchDetails Implements IARBatch.Details
			Get
				' Child detail lines come back from the same Getter used for scalar columns, cast
				' to the collection interface; a wrong name or type here fails with an invalid
				' cast at run time.
				Return CType(Getter("Details"),IARBatchDetails)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property LockBoxHoldingMasters As ILockBoxHoldingMasters Implements IARBatch.LockBoxHoldingMasters
			Get
				Return CType(Getter("LockBoxHoldingMasters"),ILockBoxHoldingMasters)
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable Property EditingOperator As ICode Implements IARBatch.EditingOperator
			Get
			    Return CType(Getter("EditingOperator"),ICode)
			End Get
			Set (Value As ICode)
				Setter("EditingOperator",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Property EditingOperatorString As String Implements IARBatch.EditingOperatorString
			Get
				Return CType(Getter("EditingOperator", True),String)
			End Get
			Set
				' The code list comes from the current EditingOperator value, so that property
				' must be set before assigning by string.
				Me.EditingOperator = EditingOperator.List(Value).ToCodeObject
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property EditingUserGroup As ICode Implements IARBatch.EditingUserGroup
			Get
			    Return CType(Getter("EditingUserGroup"),ICode)
			End Get
			Set (Value As ICode)
				Setter("EditingUserGroup",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Property EditingUserGroupString As String Implements IARBatch.EditingUserGroupString
			Get
				Return CType(Getter("EditingUserGroup", True),String)
			End Get
			Set
				Me.EditingUserGroup = EditingUserGroup.List(Value).ToCodeObject
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property PosWarehouseID As ICode Implements IARBatch.PosWarehouseID
			Get
			    Return CType(Getter("PosWarehouseID"),ICode)
			End Get
			Set (Value As ICode)
				Setter("PosWarehouseID",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Property PosWarehouseIDString As String Implements IARBatch.PosWarehouseIDString
			Get
				Return CType(Getter("PosWarehouseID", True),String)
			End Get
			Set
				Me.PosWarehouseID = PosWarehouseID.List(Value).ToCodeObject
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property PosCountryCode As ICode Implements IARBatch.PosCountryCode
			Get
			    Return CType(Getter("PosCountryCode"),ICode)
			End Get
			Set (Value As ICode)
				Setter("PosCountryCode",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Property PosCountryCodeString As String Implements IARBatch.PosCountryCodeString
			Get
				Return CType(Getter("PosCountryCode", True),String)
			End Get
			Set
				Me.PosCountryCode = PosCountryCode.List(Value).ToCodeObject
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property BatchType As BatchType Implements IARBatch.BatchType
			Get
			    ' Unlike BatchTypeCode, which is read from the row, this enum comes from the
			    ' _BatchType field and changes only when assembly code assigns it.
			    Return _BatchType
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property BatchStatus As BatchStatus Implements IARBatch.BatchStatus
			Get
			    Return _BatchStatus
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalControlCount As Long Implements IARBatch.TotalControlCount
			Get
			    Return _TotalControlCount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalCalculatedCount As Long Implements IARBatch.TotalCalculatedCount
			Get
			    Return _TotalCalculatedCount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalBaseControlAmount As Decimal Implements IARBatch.TotalBaseControlAmount
			Get
			    Return _TotalBaseControlAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalBaseCalculatedAmount As Decimal Implements IARBatch.TotalBaseCalculatedAmount
			Get
			    Return _TotalBaseCalculatedAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalActualControlAmount As Decimal Implements IARBatch.TotalActualControlAmount
			Get
			    Return _TotalActualControlAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalActualCalculatedAmount As Decimal Implements IARBatch.TotalActualCalculatedAmount
			Get
			    Return _TotalActualCalculatedAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalBaseDeferredAmount As Decimal Implements IARBatch.TotalBaseDeferredAmount
			Get
			    Return _TotalBaseDeferredAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalActualDeferredAmount As Decimal Implements IARBatch.TotalActualDeferredAmount
			Get
			    Return _TotalActualDeferredAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalDifferenceCount As Long Implements IARBatch.TotalDifferenceCount
			Get
			    Return _TotalDifferenceCount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalBaseDifferenceAmount As Decimal Implements IARBatch.TotalBaseDifferenceAmount
			Get
			    Return _TotalBaseDifferenceAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property IsBatchPosted As Boolean Implements IARBatch.IsBatchPosted
			Get
			    ' The posted and closed flags come only from their fields; setting PostDate or
			    ' BatchStatusCode does not change them.
			    Return _IsBatchPosted
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property IsBatchClosed As Boolean Implements IARBatch.IsBatchClosed
			Get
			    Return _IsBatchClosed
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property IsDirectPostingBatch As Boolean Implements IARBatch.IsDirectPostingBatch
			Get
			    Return _IsDirectPostingBatch
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property IsDeferredPostingBatch As Boolean Implements IARBatch.IsDeferredPostingBatch
			Get
			    Return _IsDeferredPostingBatch
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property TotalActualAmountDifference As Decimal Implements IARBatch.TotalActualAmountDifference
			Get
			    ' Returned exactly as stored in the field; nothing in this class computes it from
			    ' the control and calculated totals.
			    Return _TotalActualAmountDifference
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property BatchOrders As IOrderMasters Implements IARBatch.BatchOrders
			Get
				' Orders, order lines, transactions, receipts and the view lists below are all
				' fetched by name through Getter and cast to their interfaces; none are cached in
				' fields by this class.
				Return CType(Getter("BatchOrders"),IOrderMasters)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property BatchOrderLines As IOrderDetails Implements IARBatch.BatchOrderLines
			Get
				Return CType(Getter("BatchOrderLines"),IOrderDetails)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property BatchTransactions As IARTransactions Implements IARBatch.BatchTransactions
			Get
				Return CType(Getter("BatchTransactions"),IARTransactions)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property BatchReceipts As IARReceipts Implements IARBatch.BatchReceipts
			Get
				Return CType(Getter("BatchReceipts"),IARReceipts)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property BatchReceiptsWithPayorInfo As IARBatchReceiptViewList Implements IARBatch.BatchReceiptsWithPayorInfo
			Get
				Return CType(Getter("BatchReceiptsWithPayorInfo"),IARBatchReceiptViewList)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property BatchTransactionWithBillShipInfo As IARTransactionBillShipInfoViewList Implements IARBatch.BatchTransactionWithBillShipInfo
			Get
				Return CType(Getter("BatchTransactionWithBillShipInfo"),IARTransactionBillShipInfoViewList)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property BatchOrderLinesWithBillShipInfo As IOrderDetailInfoViewList Implements IARBatch.BatchOrderLinesWithBillShipInfo
			Get
				Return CType(Getter("BatchOrderLinesWithBillShipInfo"),IOrderDetailInfoViewList)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property TotalDepositAmount As Decimal Implements IARBatch.TotalDepositAmount
			Get
			    Return _TotalDepositAmount
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property TotalPendingReceipts As Long Implements IARBatch.TotalPendingReceipts
			Get
			    Return _TotalPendingReceipts
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property DoesBatchBalance As Boolean Implements IARBatch.DoesBatchBalance
			Get
			    Return _DoesBatchBalance
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable Property SpeedDonationEntryMasters As ISpeedDonationEntryMasters Implements IARBatch.SpeedDonationEntryMasters
			Get
			    Return _SpeedDonationEntryMasters
			End Get
			Set (Value As ISpeedDonationEntryMasters)
			    ' Stores the reference as given, including Nothing, with no Setter call.
			    _SpeedDonationEntryMasters = Value
			End Set
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property OrderMasterAsyncs As IOrderMasterAsyncs Implements IARBatch.OrderMasterAsyncs
			Get
				Return CType(Getter("OrderMasterAsyncs"),IOrderMasterAsyncs)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property OrderMasterAsyncDetailsViewList As IOrderMasterAsyncDetailsViewList Implements IARBatch.OrderMasterAsyncDetailsViewList
			Get
				Return CType(Getter("OrderMasterAsyncDetailsViewList"),IOrderMasterAsyncDetailsViewList)
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property TotalUnprocessedAsyncReceipts As Long Implements IARBatch.TotalUnprocessedAsyncReceipts
			Get
			    Return _TotalUnprocessedAsyncReceipts
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property IsBatchOpenedInCurrentInstanceForUser As Boolean Implements IARBatch.IsBatchOpenedInCurrentInstanceForUser
			Get
			    Return _IsBatchOpenedInCurrentInstanceForUser
			End Get
		End Property
		
		<Bindable(True)> _
		Public ReadOnly Overridable Property HasPermissionToOpenAndCloseBatch As Boolean Implements IARBatch.HasPermissionToOpenAndCloseBatch
			Get
			    Return _HasPermissionToOpenAndCloseBatch
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable Property CurrentEditingOperator As ICode Implements IARBatch.CurrentEditingOperator
			Get
			    Return CType(Getter("CurrentEditingOperator"),ICode)
			End Get
			Set (Value As ICode)
				Setter("CurrentEditingOperator",Value)
			End Set
		End Property

		<Bindable(True)> _
		Public Property CurrentEditingOperatorString As String Implements IARBatch.CurrentEditingOperatorString
			Get
				Return CType(Getter("CurrentEditingOperator", True),String)
			End Get
			Set
				' Same lookup as the other string setters, using the list from the current
				' CurrentEditingOperator code object.
				Me.CurrentEditingOperator = CurrentEditingOperator.List(Value).ToCodeObject
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property PosCounty As String Implements IARBatch.PosCounty
			Get
			    Return CType(Getter("PosCounty"),String)
			End Get
			Set
				Setter("PosCounty",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable Property PosCity As String Implements IARBatch.PosCity
			Get
			    Return CType(Getter("PosCity"),String)
			End Get
			Set
				Setter("PosCity",Value)
			End Set
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property ReceiptTypeCodeList As ICodeList Implements IARBatch.ReceiptTypeCodeList
			Get
			    Return _ReceiptTypeCodeList
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property ReceiptTypeGLCashAccountTable As Hashtable Implements IARBatch.ReceiptTypeGLCashAccountTable
			Get
			    ' Callers receive the same Hashtable instance the batch holds, so adding or
			    ' removing entries through this property changes the batch's own table.
			    Return _ReceiptTypeGLCashAccountTable
			End Get
		End Property
		
		<Bindable(True)> _
		Public Overridable ReadOnly Property HasPermissionToPostBatch As Boolean Implements IARBatch.HasPermissionToPostBatch
			Get
			    Return _HasPermissionToPostBatch
			End Get
		End Property
		
		Public Overridable Function OpenBatchForEdit() As Boolean Implements IARBatch.OpenBatchForEdit
			' This body always throws; because the method is Overridable, a working
			' OpenBatchForEdit comes only from a derived class that overrides it, as the message
			' directs.
			Throw New NotImplementedException (" OpenBatchForEdit is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		Public Overridable Function CloseBatchForEdit() As Boolean Implements IARBatch.CloseBatchForEdit
			' Always throws here; callers must hold a derived instance that overrides
			' CloseBatchForEdit.
			Throw New NotImplementedException (" CloseBatchForEdit is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		Public Overridable Function MakeBatchAvailable() As Boolean Implements IARBatch.MakeBatchAvailable
			Throw New NotImplementedException (" MakeBatchAvailable is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		Public Overridable Function MarkDeferredBatchForPosting() As Boolean Implements IARBatch.MarkDeferredBatchForPosting
			Throw New NotImplementedException (" MarkDeferredBatchForPosting is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		Public Overridable Function UnmarkDeferredBatchForPosting() As Boolean Implements IARBatch.UnmarkDeferredBatchForPosting
			Throw New NotImplementedException (" UnmarkDeferredBatchForPosting is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		Public Overridable Sub CreateDefaultBatchDetailRecords() Implements IARBatch.CreateDefaultBatchDetailRecords
			Throw New NotImplementedException (" CreateDefaultBatchDetailRecords is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Sub
		
		Public Overridable Function PostBatch() As Boolean Implements IARBatch.PostBatch
			' PostBatch, like the other batch operations in this class, always throws unless a
			' derived class overrides it.
			Throw New NotImplementedException (" PostBatch is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		''' <summary>
		''' Privilege is accepted only to match IARBatch.CanAccessCurrentBatch; this body throws
		''' before reading it.
		''' </summary>
		Public Overridable Function CanAccessCurrentBatch(ByVal Privilege As String) As Boolean Implements IARBatch.CanAccessCurrentBatch
			Throw New NotImplementedException (" CanAccessCurrentBatch is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		''' <summary>
		''' The parameter named Batch shadows the Batch property inside this method, so an override
		''' that needs the current batch's own Batch value must write Me.Batch.
		''' </summary>
		Public Overridable Function CloseASpecificBatch(ByVal Batch As String) As Boolean Implements IARBatch.CloseASpecificBatch
			Throw New NotImplementedException (" CloseASpecificBatch is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		Public Overridable Function CreateRapidDonationReceipt() As ISpeedDonationEntryMasters Implements IARBatch.CreateRapidDonationReceipt
			' Always throws here; the SpeedDonationEntryMasters property is the separate settable
			' slot for such entries.
			Throw New NotImplementedException (" CreateRapidDonationReceipt is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		Public Overridable Function HasPermissionToMakeBatchAvailable() As Boolean Implements IARBatch.HasPermissionToMakeBatchAvailable
			Throw New NotImplementedException (" HasPermissionToMakeBatchAvailable is not implemeted in the generated layer.  Please use the base layer method.")
			
		End Function
		
		''' <summary>
		''' Shared Shadows hides any PropertyDescriptors of the same name on the base class, so
		''' calls through ARBatch get this ordering.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			' VB array bounds are inclusive, so (23) gives 24 slots, indexes 0 to 23; adding a
			' column name means raising the bound to 24 and filling index 24.
			Dim PropertiesToSort (23) As String 
			' A one-slot array holding the single attribute used as the filter.
			Dim attributesarray (0) As Attribute
			PropertiesToSort(0) = "OrganizationId"
			PropertiesToSort(1) = "OrganizationUnitId"
			PropertiesToSort(2) = "Batch"
			PropertiesToSort(3) = "BatchTypeCode"
			PropertiesToSort(4) = "BatchStatusCode"
			PropertiesToSort(5) = "BatchDate"
			PropertiesToSort(6) = "PostDate"
			PropertiesToSort(7) = "CCSettledFlag"
			PropertiesToSort(8) = "Comments"
			PropertiesToSort(9) = "PosFlag"
			PropertiesToSort(10) = "PosState"
			PropertiesToSort(11) = "PosPostalCode"
			PropertiesToSort(12) = "AddedBy"
			PropertiesToSort(13) = "AddedOn"
			PropertiesToSort(14) = "ChangedBy"
			PropertiesToSort(15) = "ChangedOn"
			PropertiesToSort(16) = "ConcurrencyId"
			PropertiesToSort(17) = "EditingOperator"
			PropertiesToSort(18) = "EditingUserGroup"
			PropertiesToSort(19) = "PosWarehouseID"
			PropertiesToSort(20) = "PosCountryCode"
			PropertiesToSort(21) = "CurrentEditingOperator"
			PropertiesToSort(22) = "PosCounty"
			PropertiesToSort(23) = "PosCity"
			' Only properties marked Bindable(True) pass the filter, and every property in this
			' class carries that attribute.
			attributesarray(0) = New BindableAttribute(True)
			' Descriptors are taken from the API type that GetAPITypeForInterface returns for
			' IARBatch, through the shared type cache, not read from ARBatch directly.
			Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IARBatch)), attributesarray)
			' PropertyDescriptorCollection.Sort puts the named properties first in array order, so
			' OrganizationId leads and PosCity is 24th; any bindable property not named, such as
			' the totals and collections, follows in alphabetical order.
			Return pdc.Sort(PropertiesToSort)
		End Function
		
	End Class
	
End Namespace
