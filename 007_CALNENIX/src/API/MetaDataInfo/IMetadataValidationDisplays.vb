' A typed collection of validation display entries. It uses Int32 for the indexer and the Add
' result, the same type as Integer in Visual Basic.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataValidationDisplays classes implement.
  ''' </summary>
  Public Interface IMetadataValidationDisplays
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Int32) As CALNENIX.API.MetaDataInfo.IMetadataValidationDisplay
    ''' <summary>
    ''' ValidationCode is passed as a string here, while items expose it both as ICode and as
    ''' ValidationCodeString.
    ''' </summary>
    Overloads Sub Fill(ValidationCode As String, ColumnName As String, SubmittedFlag As Boolean)
    Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetadataValidationDisplay) As Int32
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataValidationDisplay
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataValidationDisplay
    Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataValidationDisplay)
  End Interface
End Namespace
