' One display entry of a validation. It holds the validation code as ICode and as a string, a
' column name, an Int32 display order, audit fields and a submitted flag.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataValidationDisplay classes implement.
  ''' </summary>
  Public Interface IMetadataValidationDisplay
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ValidationCode() As CALNENIX.API.Core.ICode
    Property ValidationCodeString() As String
    Property ColumnName() As String
    Property DisplayOrder() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property SubmittedFlag() As Boolean
  End Interface
End Namespace
