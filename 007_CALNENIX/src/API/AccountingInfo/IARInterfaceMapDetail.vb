' Declares the members of one field row in an accounts-receivable interface map. The row has
' settable mapping settings and read-only audit values. Its Master property points back to the
' owning IARInterfaceMapMaster, whose Details collection holds rows of this type.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARInterfaceMapDetail classes implement.
  ''' </summary>
  Public Interface IARInterfaceMapDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property DataFieldName() As String
    Property FieldOrder() As Long
    Property FixedStartPosition() As Long
    Property FixedEndPosition() As Long
    ''' <summary>
    ''' Each coded setting here and below comes in two forms, an ICode and a String. The interface
    ''' does not tie the two, so which form is stored and how the other is kept in step is left to
    ''' the implementing class.
    ''' </summary>
    Property FixedFormatAlignmentCode() As CALNENIX.API.Core.ICode
    Property FixedFormatAlignmentCodeString() As String
    Property DbColumnName() As String
    Property GroupingOrder() As Long
    Property FixedValue() As String
    Property ParameterCode() As CALNENIX.API.Core.ICode
    Property ParameterCodeString() As String
    Property DbColumnStartPosition() As Long
    Property DbColumnLength() As Long
    Property DateFormatCode() As CALNENIX.API.Core.ICode
    Property DateFormatCodeString() As String
    Property NumericFormatCode() As CALNENIX.API.Core.ICode
    Property NumericFormatCodeString() As String
    Property AddDelimiterFlag() As Boolean
    ''' <summary>
    ''' Audit and concurrency values are read-only, so callers cannot set them through this
    ''' interface.
    ''' </summary>
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property FieldTypeCode() As CALNENIX.API.Core.ICode
    Property FieldTypeCodeString() As String
    Property AllCharactersFlag() As Boolean
    Property SetupCode() As String
    Property RecordTypeCode() As CALNENIX.API.Core.ICode
    Property RecordTypeCodeString() As String
    ReadOnly Property Master() As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster
    ''' <summary>
    ''' A caller that leaves out ChangeSortNumber passes -1, and what that value selects is up to
    ''' the implementation. MoveSortOrderUp has the same default.
    ''' </summary>
    Sub MoveSortOrderDown(Optional ChangeSortNumber As Integer = -1)
    Sub MoveSortOrderUp(Optional ChangeSortNumber As Integer = -1)
  End Interface
End Namespace
