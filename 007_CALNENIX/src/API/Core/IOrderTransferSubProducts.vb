' Declares a bindable, disposable collection of IOrderTransferSubProduct items that are added with
' Add, read by position through the default Item property, and reset with Reset.
Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation

Namespace API.Core
<ListBindable(True), Bindable(True)>
<TypeDescriptor("OrderTransfer", "OrderInfo", ImplementingCollection:="OrderTransferSubProducts")>
Public Interface IOrderTransferSubProducts
    Inherits IDisposable, Collections.ICollection

    Sub Add(ByVal oOrderTransfer As IOrderTransferSubProduct)

    Default ReadOnly Property Item(ByVal Index As Integer) As IOrderTransferSubProduct

    Sub Reset()


End Interface
End Namespace
