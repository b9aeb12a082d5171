' A typed collection of IAuditDetailTable items. It has a typed indexer and typed add, create and
' remove members, but declares no Fill.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the AuditDetailTables classes implement.
  ''' </summary>
  Public Interface IAuditDetailTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer, so items come back typed as IAuditDetailTable.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IAuditDetailTable
    Overloads Function Add(Item As CALNENIX.API.MiscellaneousInfo.IAuditDetailTable) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IAuditDetailTable
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IAuditDetailTable
    Overloads Sub Remove(Item As CALNENIX.API.MiscellaneousInfo.IAuditDetailTable)
  End Interface
End Namespace
