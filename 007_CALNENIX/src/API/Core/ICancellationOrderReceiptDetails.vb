' Bindable, typed list of ICancellationOrderReceiptDetail rows. Inheriting IBindingList lets bound
' grids follow list changes, and IDisposable gives the list a Dispose method.
Imports System.ComponentModel

Namespace API.Core

    <Bindable(True)> _
        <ListBindable(True)> _
        <TypeDescriptorAttribute("ReceiptOrderDetail", "OrderInfo", ImplementingCollection:="ReceiptOrderDetails")> _
    Public Interface ICancellationOrderReceiptDetails : Inherits System.Collections.ICollection, System.ComponentModel.IBindingList, System.IDisposable
#Region "Define Properties"
        ''' <summary>
        ''' Callers get a typed detail back, with no cast from Object.
        ''' </summary>
        Default ReadOnly Property Item(ByVal Index As Integer) As ICancellationOrderReceiptDetail
        Sub Reset()
        Sub Add(ByVal oReceiptOrderDetail As ICancellationOrderReceiptDetail)
        ReadOnly Property BusinessContext As BusinessContext

#End Region
    End Interface
End Namespace
