' Declares a bindable, disposable collection of IOrderTransfer entries. Each entry points back to
' it through IOrderTransfer.Container, so the collection's BusinessContext can be reached from any
' entry. Besides indexing by position it offers only Add and Reset.
Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation

Namespace API.Core
<ListBindable(True), Bindable(True)>
<TypeDescriptor("OrderTransfer", "OrderInfo", ImplementingCollection:="OrderTransfers")>
Public Interface IOrderTransfers
    Inherits IDisposable, Collections.ICollection

    Default ReadOnly Property Item(ByVal Index As Integer) As IOrderTransfer

    ReadOnly Property BusinessContext() As BusinessContext

    ''' <summary>
    ''' Add an instace of an IOrderTransfer
    ''' </summary>
    ''' <param name="oOrderTransfer"></param>
    ''' <remarks></remarks>
    Sub Add(ByVal oOrderTransfer As IOrderTransfer)

    Sub Reset()


End Interface
End Namespace
