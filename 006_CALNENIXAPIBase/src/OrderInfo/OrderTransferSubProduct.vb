' Holds one sub-product's data for an order transfer: its identity, the parent product code, the
' source line number, two transfer flags and a price that may need updating. The constructor fills
' every field and starts the flags as selected and not yet transferred. The container can be
' attached only once. The PropertyChanged event is raised only when NotifyPropertyChanged is
' called, since none of the property setters raise it.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace OrderInfo

    ''' <summary>
    ''' One sub-product that moves with a transferred parent line. It is bindable so a list of them
    ''' can be shown and edited.
    ''' </summary>
    <Serializable()>
    <Bindable(True)>
    <ToolboxItem(False)>
    <ListBindable(True)>
    Public Class OrderTransferSubProduct
        Implements IOrderTransferSubProduct, INotifyPropertyChanged

        ''' <summary>
        ''' Written only through the Container setter, so it stays Nothing until the first
        ''' non-Nothing assignment.
        ''' </summary>
        Private _Container As IOrderTransferSubProducts
        Private _SubProductID As Long
        Private _SubProductName As String
        Private _SubProductCode As String
        Private _ParentProductCode As String
        ''' <summary>
        ''' Marks whether this sub-product is selected to move. The constructor sets it to True.
        ''' </summary>
        Private _TransferToNewOrder As Boolean
        ''' <summary>
        ''' Records whether the move has happened, separately from the selection in
        ''' TransferToNewOrder. The constructor sets it to False.
        ''' </summary>
        Private _TransferredToNewOrder As Boolean
        ''' <summary>
        ''' The line number on the source order that this sub-product came from, stored as given
        ''' with no range check.
        ''' </summary>
        Private _TransferredFromOrderLineNumber As Integer

        Public Property SubProductID As Long Implements Core.IOrderTransferSubProduct.SubProductID
            Get
                Return _SubProductID
            End Get
            Set(value As Long)
                _SubProductID = value
            End Set
        End Property

        Public Property SubProductCode As String Implements Core.IOrderTransferSubProduct.SubProductCode
            Get
                Return _SubProductCode
            End Get
            Set(value As String)
                _SubProductCode = value
            End Set
        End Property

        Public Property SubProductName As String Implements Core.IOrderTransferSubProduct.SubProductName
            Get
                Return _SubProductName
            End Get
            Set(value As String)
                _SubProductName = value
            End Set
        End Property

        Public Property ParentProductCode As String Implements Core.IOrderTransferSubProduct.ParentProductCode
            Get
                Return _ParentProductCode
            End Get
            Set(value As String)
                _ParentProductCode = value
            End Set
        End Property

        Public Property TransferToNewOrder As Boolean Implements Core.IOrderTransferSubProduct.TransferToNewOrder
            Get
                Return _TransferToNewOrder
            End Get
            Set(value As Boolean)
                _TransferToNewOrder = value
            End Set
        End Property

        Public Property TransferredToNewOrder As Boolean Implements Core.IOrderTransferSubProduct.TransferredToNewOrder
            Get
                Return _TransferredToNewOrder
            End Get
            Set(value As Boolean)
                _TransferredToNewOrder = value
            End Set
        End Property

        Public Property TransferredFromOrderLineNumber As Integer Implements Core.IOrderTransferSubProduct.TransferredFromOrderLineNumber
            Get
                Return _TransferredFromOrderLineNumber
            End Get
            Set(value As Integer)
                _TransferredFromOrderLineNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Set-once: after a non-Nothing container is stored, later assignments are ignored.
        ''' Assigning Nothing while empty leaves it open.
        ''' </summary>
        Public Property Container As Core.IOrderTransferSubProducts Implements Core.IOrderTransferSubProduct.Container
            Get
                Return _Container
            End Get
            Set(value As Core.IOrderTransferSubProducts)
                If _Container Is Nothing Then
                    _Container = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' An auto-property whose starting value depends on IsPriceUpdateRequired in the
        ''' constructor, so it can hold 0 until a price is assigned.
        ''' </summary>
        Public Property UpdatedNewLinePrice As Decimal Implements Core.IOrderTransferSubProduct.UpdatedNewLinePrice

        Public Property IsPriceUpdateRequired As Boolean Implements Core.IOrderTransferSubProduct.IsPriceUpdateRequired

        ''' <summary>
        ''' Each of the first five arguments is stored unchanged through its property setter. For
        ''' example, passing IsSubProductPriceUpdateRequired = True with a price of 12.50 gives
        ''' UpdatedNewLinePrice = 0, while passing False keeps 12.50.
        ''' </summary>
        Public Sub New(parentProduct As String, productID As Long, productCode As String, productName As String, xferredFromOrderLineNumber As Integer, IsSubProductPriceUpdateRequired As Boolean, SubProductUpdatedNewLinePrice As Decimal)
            MyBase.New()
            Me.ParentProductCode = parentProduct
            Me.SubProductID = productID
            Me.SubProductCode = productCode
            Me.SubProductName = productName
            Me.TransferredFromOrderLineNumber = xferredFromOrderLineNumber
            ' Every sub-product starts out selected to go to the new order and not yet
            ' transferred.
            Me.TransferToNewOrder = True
            Me.TransferredToNewOrder = False
            ' This must be set before the price branch below, because that branch reads the
            ' property rather than the parameter.
            Me.IsPriceUpdateRequired = IsSubProductPriceUpdateRequired
            ' The supplied price is kept only when no price update is required. Otherwise the
            ' price starts at 0 until one is set.
            If Me.IsPriceUpdateRequired = False Then
                Me.UpdatedNewLinePrice = SubProductUpdatedNewLinePrice
            Else
                ' The supplied SubProductUpdatedNewLinePrice is discarded on this path.
                Me.UpdatedNewLinePrice = 0
            End If
        End Sub

#Region "Event"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Public so that outside code can announce changes, because the property setters do not
        ''' raise the event themselves.
        ''' </summary>
        Public Sub NotifyPropertyChanged(propertyName As String)
            Try
                ' If no handler is attached, RaiseEvent does nothing. Any exception thrown by a
                ' handler is rethrown unchanged to the caller by the Catch block below.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub

#End Region

    End Class

End Namespace
