' Declares form metadata: name, caption, table, size, system, submitted and modified flags,
' read-only audit fields and the form's event collection.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataForm classes implement.
  ''' </summary>
  Public Interface IMetadataForm
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FormName() As String
    Property FormCaption() As String
    Property SystemFlag() As Boolean
    Property TableName() As String
    ''' <summary>
    ''' Width and height are Int32 values.
    ''' </summary>
    Property FormWidth() As Int32
    Property FormHeight() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property SubmittedFlag() As Boolean
    Property FormModifiedFlag() As Boolean
    ''' <summary>
    ''' A read-only collection, so events are changed through its members rather than by assigning a
    ''' new collection.
    ''' </summary>
    ReadOnly Property Events() As CALNENIX.API.MetaDataInfo.IMetadataFormEvents
  End Interface
End Namespace
