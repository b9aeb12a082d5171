' Disposable list of unapplied receipt and credit rows, loaded by Fill for one order number. It
' tracks the selected total, the selected line count and the receipt amount to transfer. Rows come
' from CreateNew, Add or AddNew. The list does not inherit IBindingList, so RaiseListChangedEvenet
' is how callers pass a ListChangedEventArgs on to bound controls.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace API.Core

    <Bindable(True)>
    <ListBindable(True)>
    <TypeDescriptorAttribute("CustomerUnappliedReceiptsAndCredits", "AccountingInfo", ImplementingCollection:="CustomerUnappliedReceiptsAndCreditsList")>
    Public Interface ICustomerUnappliedReceiptsAndCreditsList : Inherits System.Collections.ICollection, System.IDisposable

#Region " Properties "

        Function Add(ByVal customerUnappliedReceiptsAndCredits As ICustomerUnappliedReceiptsAndCredits) As Integer
        Function AddNew() As Integer

        Default ReadOnly Property Item(ByVal Index As Integer) As ICustomerUnappliedReceiptsAndCredits

        Sub Fill(ByVal OrderNo As String)
        Function CreateNew() As ICustomerUnappliedReceiptsAndCredits
        Property TotalAmountSelected() As Decimal
        Property NumberOfLinesSelected As Integer
        Property ReceiptAmountToBeTransferred As Decimal
        ReadOnly Property OrderMasterTo As IBusinessObject

        ReadOnly Property BusinessContext As BusinessContext

        Property ApplyCreditsDeferredAmount As Boolean
        Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)
#End Region

    End Interface

End Namespace
