' Disposable list of adjustment rows, loaded by Fill from an order number, line number and
' adjustment option. It carries comments, totals and balances, and the order master and detail
' being adjusted. Rows come from CreateNew, Add or AddNew and are removed by index. The list does
' not inherit IBindingList, so RaiseListChangedEvenet is how callers notify bound controls.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace API.Core

    <ListBindable(True)>
    <Bindable(True)>
    <TypeDescriptorAttribute("OrderAdvancedAdjustment", "AccountingInfo", ImplementingCollection:="OrderAdvancedAdjustments")>
    Public Interface IOrderAdvancedAdjustmentInfoList : Inherits System.Collections.ICollection, System.IDisposable

#Region " Properties "

        Function Add(ByVal oOrderAdvancedAdjustment As IOrderAdvancedAdjustmentInfo) As Integer
        Function AddNew() As Integer

        ' Provide indexing to the colection of OrderAdvancedAdjustmentdetaiis
        Default ReadOnly Property Item(ByVal Index As Integer) As IOrderAdvancedAdjustmentInfo

        Sub Remove(ByVal indexToRemove As Integer)
        Sub Fill(ByVal OrderNo As String, ByVal OrderLineNumber As Integer, ByVal AdjustmentOption As String)
        Function CreateNew() As IOrderAdvancedAdjustmentInfo

        Property Comments() As String
        Property AdjustmentOption() As String
        ''' <summary>
        ''' Only TotalCurrentBalance is read-only; TotalAdjustment and TotalNewBalance can also be
        ''' set from outside.
        ''' </summary>
        ReadOnly Property TotalCurrentBalance() As Decimal
        Property TotalAdjustment() As Decimal
        Property TotalNewBalance() As Decimal

        ReadOnly Property BaseBalanceAmount As Decimal
        ''' <summary>
        ''' BaseBalanceAmount and ResultingBalance are read-only, next to the settable totals above.
        ''' </summary>
        ReadOnly Property ResultingBalance As Decimal

        ReadOnly Property OrderDetailToAdjust As IBusinessObject
        ReadOnly Property OrderMasterToAdjust As IBusinessObject
        ReadOnly Property BusinessContext As BusinessContext
        Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)

#End Region

    End Interface
End Namespace
