' Exposes the consolidated actual totals, flags and lookup lists of an order cancellation or
' refund, mostly as plain pass-throughs to backing fields. Setting IsWriteOff or IsCreateRefund
' triggers a recalculation, and setting Comments copies the text onto each receipt detail's check
' notes in refund mode. Code lists for change reasons, recognition methods and receipt numbers are
' built on first read and then cached in fields. Their collections are scoped by the business
' context, which comes from the container or, before one is assigned, from the order master's
' container. Whether a recognition method is required is worked out once from the selected order
' lines and then cached.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace OrderInfo
    Partial Public Class Cancellation
        Implements ICancellation, INotifyPropertyChanged
#Region "Variables"


#End Region

#Region "Properties"
        ''' <summary>
        ''' The ConsolidatedActual totals below only store and return their backing fields, with no
        ''' validation, rounding or change notification, so whatever writes them is responsible for
        ''' keeping them consistent with one another.
        ''' </summary>
        Public Overridable Property ConsolidatedActualOrderAdjustment() As Decimal Implements ICancellation.ConsolidatedActualOrderAdjustment
            Get
                Return _ConsolidatedActualOrderAdjustment
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualOrderAdjustment = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualOrderRefunded() As Decimal Implements ICancellation.ConsolidatedActualOrderRefunded
            Get
                Return _ConsolidatedActualOrderRefunded
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualOrderRefunded = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualOrderBalance() As Decimal Implements ICancellation.ConsolidatedActualOrderBalance
            Get
                Return _ConsolidatedActualOrderBalance
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualOrderBalance = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualPaidLessRefund() As Decimal Implements ICancellation.ConsolidatedActualPaidLessRefund
            Get
                Return _ConsolidatedActualPaidLessRefund
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualPaidLessRefund = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualRecognizedRevenue() As Decimal Implements ICancellation.ConsolidatedActualRecognizedRevenue
            Get
                Return _ConsolidatedActualRecognizedRevenue
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualRecognizedRevenue = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualTaxRecognized() As Decimal Implements ICancellation.ConsolidatedActualTaxRecognized
            Get
                Return _ConsolidatedActualTaxRecognized
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualTaxRecognized = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualCancellationFees() As Decimal Implements ICancellation.ConsolidatedActualCancellationFees
            Get
                Return _ConsolidatedActualCancellationFees
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualCancellationFees = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualSuggestedRefund() As Decimal Implements ICancellation.ConsolidatedActualSuggestedRefund
            Get
                Return _ConsolidatedActualSuggestedRefund
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualSuggestedRefund = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualActualRefund() As Decimal Implements ICancellation.ConsolidatedActualActualRefund
            Get
                Return _ConsolidatedActualActualRefund
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualActualRefund = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualWriteOffRecognizedDebit() As Decimal Implements ICancellation.ConsolidatedActualWriteOffRecognizedDebit
            Get
                Return _ConsolidatedActualWriteOffRecognizedDebit
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualWriteOffRecognizedDebit = Value
            End Set
        End Property

        Public Overridable Property ConsolidatedActualResultingBalance() As Decimal Implements ICancellation.ConsolidatedActualResultingBalance
            Get
                Return _ConsolidatedActualResultingBalance
            End Get
            Set(Value As Decimal)
                _ConsolidatedActualResultingBalance = Value
            End Set
        End Property

        Public Overridable Property OrderDate() As Date Implements ICancellation.OrderDate
            Get
                Return _OrderDate
            End Get
            Set(value As Date)
                _OrderDate = value
            End Set
        End Property

        ''' <summary>
        ''' Every assignment triggers a recalculation, even when the new value equals the old one.
        ''' </summary>
        Public Overridable Property IsWriteOff() As Boolean Implements ICancellation.IsWriteOff
            Get
                Return _IsWriteOff
            End Get
            Set(value As Boolean)
                ' The flag is stored before RecalculateOnWriteOffRefund runs with the WRITEOFF
                ' key, so the field already holds the new value when the recalculation starts.
                _IsWriteOff = value
                RecalculateOnWriteOffRefund("WRITEOFF")
            End Set
        End Property

        Public Overridable Property IsCreateRefund() As Boolean Implements ICancellation.IsCreateRefund
            Get
                Return _IsCreateRefund
            End Get
            Set(value As Boolean)
                ' As with IsWriteOff, the field is updated first and then the recalculation runs,
                ' here with the REFUNDAMOUNT key.
                _IsCreateRefund = value
                RecalculateOnWriteOffRefund("REFUNDAMOUNT")
            End Set
        End Property

        Public Overridable Property OrderExchangeRate() As Decimal Implements ICancellation.OrderExchangeRate
            Get
                Return _OrderExchangeRate
            End Get
            Set(value As Decimal)
                _OrderExchangeRate = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only to callers; only the backing field assigned inside the class changes this
        ''' description.
        ''' </summary>
        Public Overridable ReadOnly Property CCReceiptCountDescription() As String Implements ICancellation.CCReceiptCountDescription
            Get
                Return _CCReceiptCountDescription
            End Get
        End Property

        Public Overridable Property ChangeReasonCode() As String Implements ICancellation.ChangeReasonCode
            Get
                Return _ChangeReasonCode
            End Get
            Set(value As String)
                ' Nothing, or a code absent from the active change-reason list, is silently
                ' ignored and the previous code is kept. The first check loads the code list on
                ' demand.
                If value IsNot Nothing AndAlso ChangeReasonCodeList.Contains(value) Then
                    _ChangeReasonCode = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Built once on first read and cached, so codes activated or deactivated later are not
        ''' seen by this instance.
        ''' </summary>
        Public Overridable ReadOnly Property ChangeReasonCodeList() As ICodeList Implements ICancellation.ChangeReasonCodeList
            Get
                Dim oAppCode As IApplicationCode
                Dim oAppCodes As IApplicationCodes
                If _ChangeReasonCodeList Is Nothing Then
                    _ChangeReasonCodeList = New CodeList()
                    oAppCodes = CType(GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCodes"), IApplicationCodes)
                    With oAppCodes
                        ' Read-only fill of active ORD codes of type LINE_STATUS_REASON, ordered
                        ' by DisplayOrder and then by Code to break ties.
                        .FillMode = CollectionFillModeEnum.ReadOnlyData
                        .Filter.Add("Subsystem", "ORD")
                        .Filter.Add("Type", "LINE_STATUS_REASON")
                        .Filter.Add("ActiveFlag", "Y")
                        .SortProperties.Add("DisplayOrder", SortDirection.Ascending)
                        .SortProperties.Add("Code", SortDirection.Ascending)
                        .Fill()
                    End With
                    For Each oAppCode In oAppCodes
                        ' Each entry maps the code to its description. ChangeReasonCode validates
                        ' against these codes.
                        _ChangeReasonCodeList.Add(oAppCode.Code, oAppCode.Description)
                    Next
                End If
                Return _ChangeReasonCodeList
            End Get
        End Property

        Public Overridable ReadOnly Property IsMultipleCCReceipts() As Boolean Implements ICancellation.IsMultipleCCReceipts
            Get
                Return _IsMultipleCCReceipts
            End Get
        End Property

        Public Overridable ReadOnly Property IsMultipleReceipt() As Boolean Implements ICancellation.IsMultipleReceipt
            Get
                Return _IsMultipleReceipt
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptCountDescription() As String Implements ICancellation.ReceiptCountDescription
            Get
                Return _ReceiptCountDescription
            End Get
        End Property

        ''' <summary>
        ''' Cached on first read, so receipt details added after that point do not appear in the
        ''' list.
        ''' </summary>
        Public Overridable ReadOnly Property OrderReceiptList() As ICodeList Implements ICancellation.OrderReceiptList
            Get
                Dim oReceiptDetail As ICancellationReceiptDetail
                If _OrderReceiptList Is Nothing Then
                    _OrderReceiptList = New CodeList()
                    For Each oReceiptDetail In Me.ReceiptDetails
                        ' Receipt numbers are stored as strings without descriptions.
                        _OrderReceiptList.Add(CStr(oReceiptDetail.ReceiptNo))
                    Next
                End If
                Return _OrderReceiptList
            End Get
        End Property

        Public Overridable Property RecognitionMethod() As String Implements ICancellation.RecognitionMethod
            Get
                Return _RecognitionMethod
            End Get
            Set(value As String)
                _RecognitionMethod = value
                ' Matching ignores case, so "prorate" sets ProrateFlag. A value outside the four
                ' listed leaves every flag untouched, though the raw value is still stored.
                Select Case _RecognitionMethod.ToUpper()
                    Case "NONE"
                        ReverseAll = True
                    Case "RECOGNIZEALL"
                        RecognizeAll = True
                    Case "PRORATE"
                        ProrateFlag = True
                    Case "AMOUNT_PAID"
                        RecognizePaidAmount = True
                End Select
            End Set
        End Property

        Public Overridable ReadOnly Property RecognitionMethodCodeList() As ICodeList Implements ICancellation.RecognitionMethodCodeList
            Get
                ' The revenue-recognition code source for subsystem ORD is created lazily and
                ' reused for every later read.
                If _oRevenueRecognition Is Nothing Then
                    _oRevenueRecognition = New AppCode(Nothing, Nothing, "ORD", "REVENUE_RECOGNITION")
                End If
                If _oRevenueRecognition IsNot Nothing Then
                    Return _oRevenueRecognition.List
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Property IsCCReceiptExists() As Boolean Implements ICancellation.IsCCReceiptExists
            Get
                Return _IsCCReceiptExists
            End Get
            Set(value As Boolean)
                _IsCCReceiptExists = value
            End Set
        End Property

        Public Overridable Property IsForcedWriteOff() As Boolean Implements ICancellation.IsForcedWriteOff
            Get
                Return _IsForcedWriteOff
            End Get
            Set(value As Boolean)
                _IsForcedWriteOff = value
            End Set
        End Property

        Public Overridable ReadOnly Property Details() As ICancellationDetails Implements ICancellation.Details
            Get
                ' Created on first access, so callers always receive a collection, possibly empty,
                ' rather than Nothing.
                If _Details Is Nothing Then
                    _Details = New CancellationDetails()
                End If
                Return _Details
            End Get
        End Property

        Public Overridable Property Container() As ICancellations Implements ICancellation.Container
            Get
                Return _Container
            End Get
            Set(value As ICancellations)
                ' Write-once: the first non-Nothing assignment sticks and later assignments are
                ' ignored. Assigning Nothing while unset leaves it unset.
                If _Container Is Nothing Then
                    _Container = value
                End If
            End Set
        End Property

        Public Overridable Property Comments() As String Implements ICancellation.Comments
            Get
                Return _Comments
            End Get
            Set(value As String)
                ' The field is stored first because UpdateCheckNotesonAdvice copies _Comments
                ' rather than the incoming value.
                _Comments = value
                UpdateCheckNotesonAdvice()
            End Set
        End Property

        Public Overridable Property InvoiceCurrency() As String Implements ICancellation.InvoiceCurrency
            Get
                Return _InvoiceCurrency
            End Get
            Set(value As String)
                _InvoiceCurrency = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Before a container is assigned, the context is taken from the order master's container.
        ''' That means either the container or _OrderMaster must be available before any collection
        ''' is requested.
        ''' </summary>
        Private ReadOnly Property BusinessContext() As BusinessContext
            Get
                If Container Is Nothing Then
                    Return _OrderMaster.Container.BusinessContext
                End If
                Return Container.BusinessContext
            End Get
        End Property

        ''' <summary>
        ''' Both overloads scope the requested collection to the organization and org unit of the
        ''' current business context.
        ''' </summary>
        Private Function GetCollection([Namespace] As NamespaceEnum, TypeName As String) As IBusinessObjectCollection
            Return [Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, [Namespace], TypeName)
        End Function

        Private Function GetCollection(oType As Type, Name As String, ParentObject As IBusinessObject) As IBusinessObjectCollection
            Return [Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, oType, Name, ParentObject)
        End Function

        Private Sub UpdateCheckNotesonAdvice()
            Dim oReceiptDetail As ICancellationReceiptDetail
            ' Comments reach receipt check notes only in refund mode and only when receipt details
            ' exist. In cancel mode the comments stay on the cancellation alone.
            If RefundCancelMode = RefundCancelMode.Refund AndAlso Me.ReceiptDetails IsNot Nothing AndAlso Me.ReceiptDetails.Count > 0 Then
                For Each oReceiptDetail In Me.ReceiptDetails
                    ' A receipt detail is written only when its notes differ from the comments, so
                    ' receipts that already match are left unassigned.
                    If Not Utilities.StringsEqual(oReceiptDetail.CheckNotes, _Comments) Then
                        oReceiptDetail.CheckNotes = _Comments
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' The answer is computed once and cached in a nullable field. Later changes to modes or
        ''' lines do not recompute it.
        ''' </summary>
        Public ReadOnly Property IsRecognitionMethodRequired() As Boolean Implements ICancellation.IsRecognitionMethodRequired
            Get
                If Not _IsRecognitionMethodRequired.HasValue Then
                    ' Only Cancel and Refund modes inspect order lines; any other mode falls
                    ' through to False.
                    If _RefundCancelMode = RefundCancelMode.Cancel OrElse _RefundCancelMode = RefundCancelMode.Refund Then
                        For i As Integer = 0 To _LineNos.Length - 1
                            Dim oDetail As IOrderDetail
                            ' Each selected line number is looked up among the order details by
                            ' OrderLineNumber.
                            oDetail = CType(_OrderDetails.FindObject("OrderLineNumber", CInt(_LineNos(i))), IOrderDetail)
                            If Utilities.StringInArr(oDetail.Subsystem, New String() {"MBR", "SUB"}) Then
                                _IsRecognitionMethodRequired = True
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Reached with no value when no selected line matched or the mode was skipped, so
                ' False is cached for later reads.
                If Not _IsRecognitionMethodRequired.HasValue Then
                    _IsRecognitionMethodRequired = False
                End If
                Return _IsRecognitionMethodRequired.Value
            End Get
        End Property

        Public Overridable Property IsPayPalReceiptExists() As Boolean Implements ICancellation.IsPayPalReceiptExists
            Get
                Return _IsPayPalReceiptExists
            End Get
            Set(value As Boolean)
                _IsPayPalReceiptExists = value
            End Set
        End Property

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Exceptions thrown by handlers are rethrown unchanged to the caller. None of the setters
        ''' in this class call this method, so callers raise notifications themselves.
        ''' </summary>
        Public Sub NotifyPropertyChanged(propertyName As String)
            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub

    End Class
End Namespace
