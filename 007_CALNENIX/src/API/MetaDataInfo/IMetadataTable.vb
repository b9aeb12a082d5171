' One table definition. It holds a name, a description and flags, plus the link subsystem and link
' table in both ICode and string forms. It also carries audit fields, its columns and forms, and
' methods that add standard columns, report pending create, drop or alter work, synchronize, and
' submit.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataTable classes implement.
  ''' </summary>
  Public Interface IMetadataTable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    Property TableDescription() As String
    Property SystemFlag() As Boolean
    Property OneToManyFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Columns() As CALNENIX.API.MetaDataInfo.IMetadataColumns
    Property SubmittedFlag() As Boolean
    ''' <summary>
    ''' LinkSubsystem and LinkTableName each have a string twin, LinkSubsystemString and
    ''' LinkTableNameString.
    ''' </summary>
    Property LinkSubsystem() As CALNENIX.API.Core.ICode
    Property LinkSubsystemString() As String
    Property LinkTableName() As CALNENIX.API.Core.ICode
    Property LinkTableNameString() As String
    ReadOnly Property Forms() As CALNENIX.API.MetaDataInfo.IMetadataForms
    Sub CreateSystemColumns()
    Sub CreateReferenceColumns()
    Sub Synchronize()
    ''' <summary>
    ''' Six Boolean queries follow. They split into table-level checks (create, drop, alter) and
    ''' column-level checks (add, drop, modify).
    ''' </summary>
    Function HasToBeCreated() As Boolean
    Function HasToBeDropped() As Boolean
    Function HasToBeAltered() As Boolean
    Function HasColumnsToBeAdded() As Boolean
    Function HasColumnsToBeDropped() As Boolean
    Function HasColumnsToBeModified() As Boolean
    Sub Submit()
  End Interface
End Namespace
