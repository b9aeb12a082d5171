' One grid-column metadata record. It is identified by form, control name and index, parent form
' and column name, and carries a caption, display order and width, alignment, audit fields, and
' submitted and visible flags.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataGridColumn classes implement.
  ''' </summary>
  Public Interface IMetadataGridColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FormName() As String
    Property ControlName() As String
    Property ControlIndex() As Integer
    Property ParentForm() As String
    Property ColumnName() As String
    Property ColumnCaption() As String
    Property DisplayOrder() As Integer
    Property DisplayWidth() As Integer
    ''' <summary>
    ''' Alignment is exposed twice, as an ICode object and as plain text through
    ''' AlignmentCodeString.
    ''' </summary>
    Property AlignmentCode() As CALNENIX.API.Core.ICode
    Property AlignmentCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property SubmittedFlag() As Boolean
    Property VisibleFlag() As Boolean
  End Interface
End Namespace
