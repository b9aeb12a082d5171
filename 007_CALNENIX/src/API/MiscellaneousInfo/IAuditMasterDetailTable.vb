Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the AuditMasterDetailTable classes implement.
  ''' </summary>
  Public Interface IAuditMasterDetailTable
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
