' Typed collection of metadata fields, exposed as IWebMetadataTable.Fields. Its Shadows indexer
' returns IWebMetadataField, and it declares typed Add, AddNew, CreateNew and Remove.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMetadataFields classes implement.
  ''' </summary>
  Public Interface IWebMetadataFields
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMetadataField
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMetadataField) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMetadataField
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMetadataField
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMetadataField)
  End Interface
End Namespace
