Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARUnappliedDetailViewList classes implement.
  ''' </summary>
  Public Interface IARUnappliedDetailViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
