' Declares one invite list definition. It holds a list name, creation method, owner, query name
' and SQL, customer field, comments and category selections, with read-only audit fields.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventInviteList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventInviteList
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AttendanceListName() As String
    Property CreationMethodCode() As CALNENIX.API.Core.ICode
    Property CreationMethodCodeString() As String
    Property ListOwner() As String
    Property ListQueryName() As String
    Property QueryCustomerField() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The three QueryCategory lists are writable ICodeList properties. QueryCategoryValue,
    ''' ListQuerySql and the RefreshCategoryNameList Boolean are plain writable values.
    ''' </summary>
    Property QueryCategoryName() As CALNENIX.API.Core.ICodeList
    Property QueryCategoryField() As CALNENIX.API.Core.ICodeList
    Property QueryCategoryCode() As CALNENIX.API.Core.ICodeList
    Property QueryCategoryValue() As String
    Property ListQuerySql() As String
    Property RefreshCategoryNameList() As Boolean
  End Interface
End Namespace
