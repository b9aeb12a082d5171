' Declares the header of an accounts-receivable interface map, made of settable format, delimiter
' and validity settings plus read-only audit values. Its Details collection holds
' IARInterfaceMapDetail rows, and each row reads this header back through its Master property.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARInterfaceMapMaster classes implement.
  ''' </summary>
  Public Interface IARInterfaceMapMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SetupName() As String
    Property InterfaceTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Only the file format, interface type and master-detail file codes also get a String form,
    ''' declared at the end. The delimiter, enclose-by and CrDr display codes are exposed as ICode
    ''' only.
    ''' </summary>
    Property FileFormatCode() As CALNENIX.API.Core.ICode
    Property DelimiterCode() As CALNENIX.API.Core.ICode
    Property EncloseByCode() As CALNENIX.API.Core.ICode
    Property MasterDetailFileCode() As CALNENIX.API.Core.ICode
    Property ValidFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property APVoucherCrDrFlag() As Boolean
    ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IARInterfaceMapDetails
    Property SetupCode() As String
    Property ValidSetup() As String
    Property CrDrDisplayCode() As CALNENIX.API.Core.ICode
    Property SplitExportFileFlag() As Boolean
    ''' <summary>
    ''' When the argument is left out, AddValidationIssue is True. The Boolean result is separate
    ''' from the settable ValidFlag and the String ValidSetup.
    ''' </summary>
    Function ValidateSetup(Optional AddValidationIssue As Boolean = True) As Boolean
    Property FileFormatCodeString() As String
    Property InterfaceTypeCodeString() As String
    Property MasterDetailFileCodeString() As String
  End Interface
End Namespace
