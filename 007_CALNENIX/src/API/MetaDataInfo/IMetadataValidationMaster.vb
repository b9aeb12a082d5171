' One validation definition. It holds a code, a description, a target table or view name, a
' validation type code, generated SQL, and a decimal low and high range. It also carries audit
' fields, a submitted flag, and read-only display and query child collections.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataValidationMaster classes implement.
  ''' </summary>
  Public Interface IMetadataValidationMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ValidationCode() As CALNENIX.API.Core.ICode
    Property ValidationDescription() As String
    Property TableViewName() As String
    Property ValidationTypeCode() As CALNENIX.API.Core.ICode
    Property GeneratedSql() As String
    ''' <summary>
    ''' RangeLow and RangeHigh are independent Decimal properties; the interface enforces no
    ''' ordering between them.
    ''' </summary>
    Property RangeLow() As Decimal
    Property RangeHigh() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Displays returns IMetadataValidationDisplays and Querys returns IMetadataValidationQuerys.
    ''' Both have only getters.
    ''' </summary>
    ReadOnly Property Displays() As CALNENIX.API.MetaDataInfo.IMetadataValidationDisplays
    ReadOnly Property Querys() As CALNENIX.API.MetaDataInfo.IMetadataValidationQuerys
    Property SubmittedFlag() As Boolean
  End Interface
End Namespace
