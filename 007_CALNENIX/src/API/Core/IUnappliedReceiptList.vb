' Declares the bindable, disposable list of unapplied receipts. Fill selects receipts by customer
' ids, a FillBy mode, a date range, a subsystem and an order number.
Namespace API.Core
<System.ComponentModel.Bindable(True), _
    System.ComponentModel.ListBindable(True)> _
Public Interface IUnappliedReceiptList
    Inherits ICollection, IDisposable

#Region " Properties "

    Default ReadOnly Property Item(ByVal Index As Integer) As IUnappliedReceipt

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' FromDate and ToDate are passed as strings, not as Date values.
    ''' </summary>
    Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String)

    Function Add(ByVal UnappliedReceipt As IUnappliedReceipt) As Integer

    Function CreateNew() As IUnappliedReceipt

    Sub Reset()

#End Region

    ReadOnly Property BusinessContext() As BusinessContext
    Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)

End Interface
End Namespace
