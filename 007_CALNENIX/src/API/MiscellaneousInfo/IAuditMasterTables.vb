' A typed collection of audited master tables. It has a typed indexer, a Fill by table name, and
' typed add, create and remove members.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the AuditMasterTables classes implement.
  ''' </summary>
  Public Interface IAuditMasterTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The indexer takes Int32 while Add returns Integer; both are the same 32-bit type in Visual
    ''' Basic.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.MiscellaneousInfo.IAuditMasterTable
    Overloads Sub Fill(ByVal TableName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IAuditMasterTable) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IAuditMasterTable
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IAuditMasterTable
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IAuditMasterTable)
  End Interface
End Namespace
