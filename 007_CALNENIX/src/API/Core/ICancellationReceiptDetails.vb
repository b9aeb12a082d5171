' Bindable, typed list of ICancellationReceiptDetail receipts, the type that each receipt's
' Container property points back to. As an IBindingList it can notify bound controls of changes.
Imports System.ComponentModel

Namespace API.Core

    <System.ComponentModel.ListBindable(True)> _
    <Bindable(True)> _
    <TypeDescriptorAttribute("ReceiptDetail", "OrderInfo", ImplementingCollection:="ReceiptDetails")> _
    Public Interface ICancellationReceiptDetails : Inherits System.Collections.ICollection, System.ComponentModel.IBindingList, System.IDisposable
#Region "Define Properties"
        Default ReadOnly Property Item(ByVal Index As Integer) As ICancellationReceiptDetail
        Sub Reset()
        Sub Add(ByVal oCancellation As ICancellationReceiptDetail)
        ReadOnly Property BusinessContext As BusinessContext

#End Region
    End Interface

End Namespace
