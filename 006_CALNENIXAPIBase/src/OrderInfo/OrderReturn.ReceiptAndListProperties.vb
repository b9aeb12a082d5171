' Exposes an order return's receipt, balance and display data through IReturn. Most values are
' kept in backing fields and returned unchanged, while the return-reason and warehouse lists are
' built on first read and cached. The owning container can be assigned only once, and
' RefreshCollection asks that container to tell bound views to reload. Setting Comments also
' copies the text into every receipt detail line, so the return and its lines keep the same notes.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports Reflection = System.Reflection
Imports CALNENIX.Common
Imports CALNENIX.Services

Namespace OrderInfo
    Partial Public Class OrderReturn
        Implements CALNENIX.API.Core.IReturn

#Region " Properties "

#End Region

#Region "Navigation"

#End Region

#Region " Property Got from command "

        ''' <summary>
        ''' These values come from the command.
        ''' </summary>
        Public Property NewLineDiscountAmount As Decimal Implements IReturn.NewLineDiscountAmount
        Public Property TotalBalance As Decimal Implements IReturn.TotalBalance
        Public Property OriginalLineAmount As Decimal Implements IReturn.OriginalLineAmount
        Public Property BalanceAfterRefund As Decimal Implements IReturn.BalanceAfterRefund
#End Region


        ''' <summary>
        ''' Like the receipt, account and component flags below, this stores and returns its backing
        ''' field with no validation and no change notification.
        ''' </summary>
        Public Property CCReceiptCountDescription As String Implements IReturn.CCReceiptCountDescription
            Get
                Return _CCReceiptCountDescription
            End Get
            Set(value As String)
                _CCReceiptCountDescription = value
            End Set
        End Property

        Public Property IsMultipleCCReceipts As Boolean Implements IReturn.IsMultipleCCReceipts
            Get
                Return _IsMultipleCCReceipts
            End Get
            Set(value As Boolean)
                _IsMultipleCCReceipts = value
            End Set
        End Property

        Public Property IsMultipleReceipt As Boolean Implements IReturn.IsMultipleReceipt
            Get
                Return _IsMultipleReceipt
            End Get
            Set(value As Boolean)
                _IsMultipleReceipt = value
            End Set
        End Property

        Public Property ReceiptCountDescription As String Implements IReturn.ReceiptCountDescription
            Get
                Return _ReceiptCountDescription
            End Get
            Set(value As String)
                _ReceiptCountDescription = value
            End Set
        End Property

        Public Property LeftOnAccount As Decimal Implements IReturn.LeftOnAccount
            Get
                Return _LeftOnAccount
            End Get
            Set(value As Decimal)
                _LeftOnAccount = value
            End Set
        End Property

        Public Property IsReturnComponents As Boolean Implements IReturn.IsReturnComponents
            Get
                Return _IsReturnComponents
            End Get
            Set(value As Boolean)
                _IsReturnComponents = value
            End Set
        End Property

        ''' <summary>
        ''' Built on first read and then cached, so codes added or deactivated later are not seen by
        ''' this instance.
        ''' </summary>
        Public ReadOnly Property ReturnReasonList As CALNENIX.API.Core.ICodeList Implements IReturn.ReturnReasonList
            Get
                If _ReturnReasonCodeList Is Nothing Then
                    _ReturnReasonCodeList = New CodeList()
                    Dim oApplicationCodes = TryCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, CommonConstants.APPLICATION_CODES), API.ApplicationInfo.IApplicationCodes)

                    With oApplicationCodes
                        ' The filters restrict the codes to the ORD subsystem, the line status
                        ' reason type and the active flag, and they must be added before Fill
                        ' runs.
                        .FillMode = CollectionFillModeEnum.Active

                        ' Filter to get all statuses by type grouping.
                        .Filter.Add(CommonConstants.SUBSYSTEM, CommonConstants.SUBSYSTEM_ORD)
                        .Filter.Add(CommonConstants.TYPE, CommonConstants.CODE_TYPE_LINE_STATUS_REASON)
                        .Filter.Add(CommonConstants.ACTIVE_FLAG, CommonConstants.ACTIVE_FLAG_TRUE)

                        .Fill()
                    End With

                    ' Each code's Code becomes the list key and its Description becomes the
                    ' display text.
                    For Each oCode As API.ApplicationInfo.IApplicationCode In oApplicationCodes
                        _ReturnReasonCodeList.Add(oCode.Code, oCode.Description)
                    Next
                End If
                Return _ReturnReasonCodeList
            End Get
        End Property

        ''' <summary>
        ''' The list comes from the detail's WarehouseId on first read and is cached, so _Detail
        ''' must be set before this property is first used.
        ''' </summary>
        Public ReadOnly Property WareHouseList As CALNENIX.API.Core.ICodeList Implements IReturn.WareHouseList
            Get
                If _WareHouseList Is Nothing Then
                    Dim warehouseId = _Detail.WarehouseIdString
                    _WareHouseList = _Detail.WarehouseId.List
                End If
                Return _WareHouseList
            End Get
        End Property

        ''' <summary>
        ''' The setter only takes effect while no container is held. For example, assigning
        ''' collection A and then collection B keeps A.
        ''' </summary>
        Public Property Container As IReturns Implements IReturn.Container
            Get
                Return _Container
            End Get
            Set(value As IReturns)
                If _Container Is Nothing Then
                    _Container = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raises a Reset ListChanged event on the owning collection so that bound views reload
        ''' every row. It does nothing when there is no container, and the container must be an
        ''' OrderReturns or the DirectCast throws.
        ''' </summary>
        Private Sub RefreshCollection()
            Dim oCollection = DirectCast(Container, OrderReturns)

            If Container IsNot Nothing Then
                oCollection.RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
            End If
        End Sub

        ''' <summary>
        ''' The setter pushes the comment into each receipt detail's CheckNotes. A line is written
        ''' only when StringsEqual reports a difference, and the loop is skipped when there are no
        ''' receipt details.
        ''' </summary>
        Public Property Comments As String Implements IReturn.Comments
            Get
                Return _Comments
            End Get
            Set(value As String)
                _Comments = value
                If Me.ReceiptDetails IsNot Nothing AndAlso Me.ReceiptDetails.Count > 0 Then
                    For Each lineDetail In Me.ReceiptDetails
                        If Not CALNENIX.Common.Utilities.StringsEqual(lineDetail.CheckNotes, _Comments) Then
                            lineDetail.CheckNotes = _Comments
                        End If
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read-only to callers, so the value can only come from code in this class that sets
        ''' _InvoiceCurrency.
        ''' </summary>
        Public ReadOnly Property InvoiceCurrency As String Implements IReturn.InvoiceCurrency
            Get
                Return _InvoiceCurrency
            End Get
        End Property

        Public Property IsPayPalReceiptExists As Boolean Implements IReturn.IsPayPalReceiptExists

        Public Property CanShowReturnToInventory As Boolean Implements IReturn.CanShowReturnToInventory

    End Class

End Namespace
