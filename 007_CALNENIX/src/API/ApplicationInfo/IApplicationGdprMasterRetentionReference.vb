' One retention reference record. It keeps an id, master and sub customer ids, an e-mail address,
' four address lines, city, state, postal code, first and last name, and read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprMasterRetentionReference classes implement.
  ''' </summary>
  Public Interface IApplicationGdprMasterRetentionReference
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' All identifiers here are Strings, including the record's own id, and all of them are
    ''' writable.
    ''' </summary>
    Property ApplicationGdprMasterRetentionReferenceId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As String
    Property EmailAddress() As String
    ''' <summary>
    ''' Address1 to Address4 are separate writable lines. Callers set each one individually.
    ''' </summary>
    Property Address1() As String
    Property Address2() As String
    Property Address3() As String
    Property Address4() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property FirstName() As String
    Property LastName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace
