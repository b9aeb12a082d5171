' Typed collection of metadata tables with a Shadows indexer and typed Add, AddNew, CreateNew and
' Remove. Its Fill takes an Int64 table id, the same type as WebMetadataTableId.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMetadataTables classes implement.
  ''' </summary>
  Public Interface IWebMetadataTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMetadataTable
    Overloads Sub Fill(ByVal WebMetadataTableId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMetadataTable) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMetadataTable
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMetadataTable
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMetadataTable)
  End Interface
End Namespace
