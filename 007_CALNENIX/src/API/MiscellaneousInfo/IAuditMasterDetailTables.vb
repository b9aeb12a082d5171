Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the AuditMasterDetailTables classes implement.
  ''' </summary>
  Public Interface IAuditMasterDetailTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
