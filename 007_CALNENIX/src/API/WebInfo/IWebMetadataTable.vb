' A web metadata table definition: page name, table name and alias, priority sequence, SQL text
' and active flag, all editable except the audit fields and ConcurrencyId. Fields holds the list
' of its field definitions.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMetadataTable classes implement.
  ''' </summary>
  Public Interface IWebMetadataTable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WebMetadataTableId() As Int64
    Property WebPageName() As String
    Property TableName() As String
    Property TableAlias() As String
    Property PrioritySequence() As Integer
    Property SqlQuery() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Fields() As CALNENIX.API.WebInfo.IWebMetadataFields
  End Interface
End Namespace
