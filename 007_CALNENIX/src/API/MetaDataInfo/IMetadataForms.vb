' A typed collection of form metadata. It has a typed indexer, a Fill that takes a form name and a
' submitted flag, and typed add, create and remove members.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataForms classes implement.
  ''' </summary>
  Public Interface IMetadataForms
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataForm
    ''' <summary>
    ''' The filter is one name plus a SubmittedFlag, the same shape as IMetadataTables.Fill.
    ''' </summary>
    Overloads Sub Fill(ByVal FormName As String, ByVal SubmittedFlag As Boolean)
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataForm) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataForm
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataForm
    Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataForm)
  End Interface
End Namespace
