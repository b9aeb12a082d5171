Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces


Namespace AccountingInfo

    ''' <summary>
    ''' AR Batch Detail
    ''' </summary>
    <Serializable(), Description("AR Batch Detail")>
    Public Class ARBatchDetail
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.AccountingInfo.IARBatchDetail

#Region " Constructors "

		''' <summary>
		''' This is a business object for one receipt-type line of an AR batch. Row-backed values go
		''' through Getter and Setter by field name, and the remaining values sit in plain fields.
		''' </summary>
		Public Sub New()

		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)

			MyBase.New(Container)

		End Sub

		''' <summary>
		''' This builds the object over an existing DataRow owned by the given container.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

			MyBase.New(Container, Row)

		End Sub

		Public Sub New(ByVal Schema As ISchema)

			MyBase.New(Schema)

		End Sub

		''' <summary>
		''' This lets the base class rebuild the object from serialized state. Keep it alongside the
		''' Serializable attribute.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

#End Region

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' The matching collection type for this object is ARBatchDetails.
				Return GetType(ARBatchDetails)
			End Get
		End Property

        <CoreField("OrganizationId")> Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        <CoreField("OrganizationUnitId")> Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        <CoreField("Batch")> Public Overridable Property Batch() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.Batch
            Get
                Return Getter("Batch")
            End Get
            Set(ByVal Value As String)
                Setter("Batch", Value)
            End Set
        End Property

        <CoreField("ReceiptTypeCode")> Public Overridable Property ReceiptTypeCode() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeCode
            Get
                Return Getter("ReceiptTypeCode")
            End Get
            Set(ByVal Value As Global.CALNENIX.API.Core.ICode)
                Setter("ReceiptTypeCode", Value)
            End Set
        End Property

        Public Property ReceiptTypeCodeString() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeCodeString
            Get
                ' This reads the same ReceiptTypeCode field as the typed property, so the two
                ' never disagree. It carries no CoreField attribute and is absent from the
                ' bindable names list.
                Return Getter("ReceiptTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' The current ReceiptTypeCode object is used to reach its code list, so this
                ' property must already hold a code object before a string is assigned. The
                ' looked-up entry then replaces it.
                ReceiptTypeCode = ReceiptTypeCode.List.Item(Value).ToCodeObject
            End Set
        End Property

        <CoreField("DebitAccount")> Public Overridable Property DebitAccount() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.DebitAccount
            Get
                Return Getter("DebitAccount")
            End Get
            Set(ByVal Value As String)
                Setter("DebitAccount", Value)
            End Set
        End Property

        ''' <summary>
        ''' Counts are Long, while every amount below is Decimal.
        ''' </summary>
        <CoreField("ControlCount")> Public Overridable Property ControlCount() As Long Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ControlCount
            Get
                Return Getter("ControlCount")
            End Get
            Set(ByVal Value As Long)
                Setter("ControlCount", Value)
            End Set
        End Property

        <CoreField("BaseControlAmount")> Public Overridable Property BaseControlAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.BaseControlAmount
            Get
                Return Getter("BaseControlAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseControlAmount", Value)
            End Set
        End Property

        <CoreField("ActualControlAmount")> Public Overridable Property ActualControlAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ActualControlAmount
            Get
                Return Getter("ActualControlAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("ActualControlAmount", Value)
            End Set
        End Property

        <CoreField("CalculatedCount")> Public Overridable Property CalculatedCount() As Long Implements CALNENIX.API.AccountingInfo.IARBatchDetail.CalculatedCount
            Get
                Return Getter("CalculatedCount")
            End Get
            Set(ByVal Value As Long)
                Setter("CalculatedCount", Value)
            End Set
        End Property

        <CoreField("BaseCalculatedAmount")> Public Overridable Property BaseCalculatedAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.BaseCalculatedAmount
            Get
                Return Getter("BaseCalculatedAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseCalculatedAmount", Value)
            End Set
        End Property

        <CoreField("ActualCalculatedAmount")> Public Overridable Property ActualCalculatedAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ActualCalculatedAmount
            Get
                Return Getter("ActualCalculatedAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("ActualCalculatedAmount", Value)
            End Set
        End Property

        <CoreField("BaseDeferredAmount")> Public Overridable Property BaseDeferredAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.BaseDeferredAmount
            Get
                Return Getter("BaseDeferredAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseDeferredAmount", Value)
            End Set
        End Property

        <CoreField("ActualDeferredAmount")> Public Overridable Property ActualDeferredAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ActualDeferredAmount
            Get
                Return Getter("ActualDeferredAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("ActualDeferredAmount", Value)
            End Set
        End Property

        ''' <summary>
        ''' The exchange rate and its date are stored as given; nothing here relates them to the
        ''' Base and Actual amount pairs.
        ''' </summary>
        <CoreField("Xrate")> Public Overridable Property Xrate() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.Xrate
            Get
                Return Getter("Xrate")
            End Get
            Set(ByVal Value As Decimal)
                Setter("Xrate", Value)
            End Set
        End Property

        <CoreField("XrateDate")> Public Overridable Property XrateDate() As Date Implements CALNENIX.API.AccountingInfo.IARBatchDetail.XrateDate
            Get
                Return Getter("XrateDate")
            End Get
            Set(ByVal Value As Date)
                Setter("XrateDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have getters only, so callers cannot set them through this class.
        ''' </summary>
        <CoreField("AddedBy")> Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        <CoreField("AddedOn")> Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AccountingInfo.IARBatchDetail.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        <CoreField("ChangedBy")> Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        <CoreField("ChangedOn")> Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is read-only here, and callers cannot change it through this object.
        ''' </summary>
        <CoreField("ConcurrencyId")> Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Gets the receipts for the batch.
        ''' </summary>
		<CoreReverseJoin("Receipts", GetType(CALNENIX.API.Generated.AccountingInfo.ARReceipts))> Public Overridable ReadOnly Property Receipts() As CALNENIX.API.AccountingInfo.IARReceipts Implements CALNENIX.API.AccountingInfo.IARBatchDetail.Receipts
            Get
                ' This is a reverse join to ARReceipts. BatchReceipts joins the same type under a
                ' different name, so the two are separate properties.
                Return Getter("Receipts")
            End Get
        End Property

        ''' <summary>
        ''' The difference amounts live in plain Friend fields, not in the row. Nothing in this
        ''' class computes them, so they read as zero until code in the same assembly assigns them.
        ''' </summary>
        Friend _ActualDifferenceAmount As Decimal

        Public Overridable ReadOnly Property ActualDifferenceAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ActualDifferenceAmount
            Get
                Return _ActualDifferenceAmount
            End Get
        End Property

        Friend _BaseDifferenceAmount As Decimal

        Public Overridable ReadOnly Property BaseDifferenceAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.BaseDifferenceAmount
            Get
                Return _BaseDifferenceAmount
            End Get
        End Property

        ''' <summary>
        ''' The count difference defaults to 0 for the same reason.
        ''' </summary>
        Friend _DifferenceCount As Long

        Public Overridable ReadOnly Property DifferenceCount() As Long Implements CALNENIX.API.AccountingInfo.IARBatchDetail.DifferenceCount
            Get
                Return _DifferenceCount
            End Get
        End Property

        ''' <summary>
        ''' Gets the Currency Code for the Batch.
        ''' </summary>
        <CoreField("CurrencyCode")> Public Overridable Property CurrencyCode() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AccountingInfo.IARBatchDetail.CurrencyCode
            Get
                Return Getter("CurrencyCode")
            End Get
            Set(ByVal Value As Global.CALNENIX.API.Core.ICode)
                Setter("CurrencyCode", Value)
            End Set
        End Property

        Public Property CurrencyCodeString() As String
            Get
                ' This shares the CurrencyCode field with the typed property. It is not listed
                ' among the bindable names.
                Return Getter("CurrencyCode", True)
            End Get
            Set(ByVal Value As String)
                ' As with the receipt type, the existing CurrencyCode object supplies the list
                ' used to resolve the string, so it must be set before a string is assigned.
                CurrencyCode = CurrencyCode.List.Item(Value).ToCodeObject
            End Set
        End Property

		''' <summary>
		''' This is a reverse join to the owning ARBatch and has no setter.
		''' </summary>
		<CoreReverseJoin("BatchInfo", GetType(CALNENIX.API.Generated.AccountingInfo.ARBatch))> Public Overridable ReadOnly Property BatchInfo() As CALNENIX.API.AccountingInfo.IARBatch Implements CALNENIX.API.AccountingInfo.IARBatchDetail.BatchInfo
            Get
                Return Getter("BatchInfo")
            End Get
        End Property

        ''' <summary>
        ''' Gets or Sets the AR Base Balance Amount Adjustment.
        ''' </summary>
        <CoreField("BaseCurrencyAdjustmentAmount")> Public Overridable Property BaseCurrencyAdjustmentAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.BaseCurrencyAdjustmentAmount
            Get
                Return Getter("BaseCurrencyAdjustmentAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseCurrencyAdjustmentAmount", Value)
            End Set
        End Property


        ''' <summary>
        ''' The receipt-type differences and deposit amount are plain fields that no Setter call
        ''' reaches. They hold zero until assigned from inside the assembly.
        ''' </summary>
        Friend _ReceiptTypeCountDifference As Long

        Public Overridable ReadOnly Property ReceiptTypeCountDifference() As Long Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeCountDifference
            Get
                Return _ReceiptTypeCountDifference
            End Get
        End Property

        Friend _ReceiptTypeBaseAmountDifference As Decimal

        Public Overridable ReadOnly Property ReceiptTypeBaseAmountDifference() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeBaseAmountDifference
            Get
                Return _ReceiptTypeBaseAmountDifference
            End Get
        End Property

        Friend _ReceiptTypeActualAmountDifference As Decimal

        Public Overridable ReadOnly Property ReceiptTypeActualAmountDifference() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeActualAmountDifference
            Get
                Return _ReceiptTypeActualAmountDifference
            End Get
        End Property

        Friend _ReceiptTypeDepositAmount As Decimal

        Public Overridable ReadOnly Property ReceiptTypeDepositAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeDepositAmount
            Get
                Return _ReceiptTypeDepositAmount
            End Get
        End Property

        ''' <summary>
        ''' These posting and currency flags default to False and are only changed through the
        ''' Friend fields.
        ''' </summary>
        Friend _IsBaseCurrency As Boolean

        Public Overridable ReadOnly Property IsBaseCurrency() As Boolean Implements CALNENIX.API.AccountingInfo.IARBatchDetail.IsBaseCurrency
            Get
                Return _IsBaseCurrency
            End Get
        End Property

        Friend _IsDeferredPostingBatch As Boolean

        Public Overridable ReadOnly Property IsDeferredPostingBatch() As Boolean Implements CALNENIX.API.AccountingInfo.IARBatchDetail.IsDeferredPostingBatch
            Get
                Return _IsDeferredPostingBatch
            End Get
        End Property

        Friend _IsDirectPostingBatch As Boolean

        Public Overridable ReadOnly Property IsDirectPostingBatch() As Boolean Implements CALNENIX.API.AccountingInfo.IARBatchDetail.IsDirectPostingBatch
            Get
                Return _IsDirectPostingBatch
            End Get
        End Property

        ''' <summary>
        ''' Batch Receipts
        ''' </summary>
		<CoreReverseJoin("BatchReceipts", GetType(CALNENIX.API.Generated.AccountingInfo.ARReceipts))> Public Overridable ReadOnly Property BatchReceipts() As CALNENIX.API.AccountingInfo.IARReceipts Implements CALNENIX.API.AccountingInfo.IARBatchDetail.BatchReceipts
            Get
                ' This joins ARReceipts under the name BatchReceipts, separate from Receipts.
                Return Getter("BatchReceipts")
            End Get
        End Property

        ''' <summary>
        ''' AR Receipt Type Info
        ''' </summary>
		<CoreReverseJoin("ReceiptTypeInfo", GetType(CALNENIX.API.Generated.AccountingInfo.ARReceiptType))> Public Overridable ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeInfo
            Get
                ' This is a reverse join to the ARReceiptType for this line. It is read-only here.
                Return Getter("ReceiptTypeInfo")
            End Get
        End Property

        ''' <summary>
        ''' GL Cash Account
        ''' </summary>
		<CoreReverseJoin("GLCashAccountInfo", GetType(CALNENIX.API.Generated.GeneralLedgerInfo.GLCashAccount))> Public Overridable ReadOnly Property GLCashAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount Implements CALNENIX.API.AccountingInfo.IARBatchDetail.GLCashAccountInfo
            Get
                ' This is a reverse join to the GL cash account. It is read-only here.
                Return Getter("GLCashAccountInfo")
            End Get
        End Property

        ''' <summary>
        ''' This flag is held only in memory and is not written through Setter, so it is not part of
        ''' the row.
        ''' </summary>
        Friend _IsReceiptTypeAutoUpdated As Boolean

        Public Overridable Property IsReceiptTypeAutoUpdated() As Boolean Implements CALNENIX.API.AccountingInfo.IARBatchDetail.IsReceiptTypeAutoUpdated
            Get
                Return _IsReceiptTypeAutoUpdated
            End Get
            Set(ByVal Value As Boolean)
                _IsReceiptTypeAutoUpdated = Value
            End Set
        End Property


        ''' <summary>
        ''' Payment Handler of the Payment Receipt Type
        ''' </summary>
        <CoreField("PaymentHandler")> Public Overridable Property PaymentHandler() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AccountingInfo.IARBatchDetail.PaymentHandler
            Get
                Return Getter("PaymentHandler")
            End Get
            Set(ByVal Value As Global.CALNENIX.API.Core.ICode)
                Setter("PaymentHandler", Value)
            End Set
        End Property

        Public Property PaymentHandlerString() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.PaymentHandlerString
            Get
                Return Getter("PaymentHandler", True)
            End Get
            Set(ByVal Value As String)
                ' PaymentHandler must already hold a code object, because its list is what turns
                ' the string into the new code.
                PaymentHandler = PaymentHandler.List.Item(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Merchant ID of the Payment Receipt Type
        ''' </summary>
        <CoreField("MerchantId")> Public Overridable Property MerchantId() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.MerchantId
            Get
                Return Getter("MerchantId")
            End Get
            Set(ByVal Value As String)
                Setter("MerchantId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This starts as String.Empty so Vendor returns an empty string, not Nothing, before any
        ''' assignment.
        ''' </summary>
        Friend _Vendor As String = String.Empty

        Public Overridable Property Vendor() As String Implements CALNENIX.API.AccountingInfo.IARBatchDetail.Vendor
            Get
                Return _Vendor
            End Get
            Set(ByVal Value As String)
                _Vendor = Value
            End Set
        End Property

        ''' <summary>
        ''' The list is Nothing until it is assigned through the property or by
        ''' CreateCurrencyCodeList in a derived class.
        ''' </summary>
        Friend _CurrencyCodeList As ICodeList

        Public Overridable Property CurrencyCodeList() As ICodeList Implements CALNENIX.API.AccountingInfo.IARBatchDetail.CurrencyCodeList
            Get
                Return _CurrencyCodeList
            End Get
            Set(ByVal Value As ICodeList)
                _CurrencyCodeList = Value
            End Set
        End Property

        ''' <summary>
        ''' There is no public setter, so this list is Nothing until code in the same assembly fills
        ''' the Friend field.
        ''' </summary>
        Friend _ReceiptTypeCodeList As ICodeList

        Public Overridable ReadOnly Property ReceiptTypeCodeList() As Global.CALNENIX.API.Core.ICodeList Implements CALNENIX.API.AccountingInfo.IARBatchDetail.ReceiptTypeCodeList
            Get
                Return _ReceiptTypeCodeList
			End Get
        End Property

        ''' <summary>
        ''' <para>Valid Currency codes of the Organization</para>
        ''' </summary>
		Public Overridable Sub CreateCurrencyCodeList() Implements CALNENIX.API.AccountingInfo.IARBatchDetail.CreateCurrencyCodeList

			' Calling this version always throws NotImplementedException. It is Overridable so a
			' derived class can build the list, and until then CurrencyCodeList stays Nothing
			' unless assigned directly.
			Throw New System.NotImplementedException(" CreateCurrencyCodeList is not implemeted in the generated layer.  Please use the base layer method.")

		End Sub

		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The order of this array sets the order of the returned descriptors. Only row-backed
			' CoreField properties appear; the string wrappers, reverse joins and plain-field
			' properties are left out. A new CoreField property needs its name added here to be
			' placed in order.
			Dim Names() As String = {"OrganizationId", "OrganizationUnitId", "Batch", "ReceiptTypeCode", "DebitAccount", "ControlCount", "BaseControlAmount", "ActualControlAmount", "CalculatedCount", "BaseCalculatedAmount", "ActualCalculatedAmount", "BaseDeferredAmount", "ActualDeferredAmount", "Xrate", "XrateDate", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CurrencyCode", "BaseCurrencyAdjustmentAmount", "PaymentHandler", "MerchantId"}
			' Only properties carrying Bindable(True) are kept.
			Dim Atts() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}

			' This is Shared and declared Overloads, so it is reached through the type rather than
			' an instance.
			Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AccountingInfo.IARBatchDetail)), Atts).Sort(Names)
		End Function

    End Class

End Namespace
