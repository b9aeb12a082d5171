Namespace API.AbstractInfo
  ''' <summary>
  ''' Named by the business objects' signatures; no class implements it yet.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewProcessList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
