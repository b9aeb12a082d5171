' Defines one field mapping within a mapped object, linked to it by ApplicationSfMapObjectId.
' PersonifyFieldName and SalesforceFieldName name the two fields. An action code with its String
' form, active, system, multi-select, boolean and code flags, and a display order describe how the
' mapping is handled. An optional lookup master is reached through its Long id.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObjectField classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObjectField
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationSfMapObjectFieldId() As Long
    Property ApplicationSfMapObjectId() As Long
    Property PersonifyFieldName() As String
    Property SalesforceFieldName() As String
    Property FieldActionTypeCode() As CALNENIX.API.Core.ICode
    Property FieldActionTypeCodeString() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property BooleanOppositeSyncFlag() As Boolean
    Property DisplayOrder() As Integer
    Property SystemFlag() As Boolean
    Property MultiSelectFlag() As Boolean
    ''' <summary>
    ''' P360SeparationOperator and SFDCSeparationOperator are two independent string settings that
    ''' sit beside MultiSelectFlag.
    ''' </summary>
    Property P360SeparationOperator() As String
    Property SFDCSeparationOperator() As String
    Property FieldIsBoolean() As Boolean
    Property FieldIsCode() As Boolean
    Property ApplicationSfLookupMasterId() As Long
    ''' <summary>
    ''' This returns the IApplicationSfLookupMaster object for the Long ApplicationSfLookupMasterId
    ''' above.
    ''' </summary>
    ReadOnly Property SfLookupMaster() As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster
    Sub MoveSortOrderUp()
    Sub MoveSortOrderDown()
  End Interface
End Namespace
