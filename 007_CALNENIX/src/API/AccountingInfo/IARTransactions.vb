Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransactions classes implement.
  ''' </summary>
  Public Interface IARTransactions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IARTransaction
    Function CreateNew() As IARTransaction
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARTransaction
  End Interface
End Namespace
