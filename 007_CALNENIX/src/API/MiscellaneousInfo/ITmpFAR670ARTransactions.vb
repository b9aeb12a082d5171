' Declares a typed collection of ITmpFAR670ARTransaction items, with no Fill beyond what the base
' collection declares.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the TmpFAR670ARTransactions classes implement.
  ''' </summary>
  Public Interface ITmpFAR670ARTransactions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction) As Integer
    ''' <summary>
    ''' AddNew and CreateNew both return ITmpFAR670ARTransaction directly, so callers need no cast
    ''' through this interface.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction)
  End Interface
End Namespace
