' Declares a typed collection of ITmpFAR670ARTransactionDetail items on top of the base
' business-object collection.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the TmpFAR670ARTransactionDetails classes implement.
  ''' </summary>
  Public Interface ITmpFAR670ARTransactionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default makes details(i) work directly, and Shadows hides the base Item by name so the
    ''' result comes back already typed.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail)
  End Interface
End Namespace
