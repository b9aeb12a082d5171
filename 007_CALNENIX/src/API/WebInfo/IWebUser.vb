' Contract for one web login account linked to a customer by the master and sub customer id pair.
' It holds login state, directory and availability flags, a preferred language, a hint question
' and answer, and nested sequence and bill-me objects.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebUser classes implement.
  ''' </summary>
  Public Interface IWebUser
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property UserIdNum() As Long
    Property Password() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property LastLoginDate() As Date
    Property DisableLoginFlag() As Boolean
    ReadOnly Property Sequences() As CALNENIX.API.WebInfo.IWebUserSequences
    Property AvailableWebFlag() As Boolean
    Property MembersOnlyFlag() As Boolean
    Property DirectoryStartDate() As Date
    Property DirectoryEndDate() As Date
    Property Comments() As String
    Property PreferredLanguage() As CALNENIX.API.Core.ICode
    ReadOnly Property BillMeUser() As CALNENIX.API.WebInfo.IWebUserBillme
    Property IsPasswordChangeRequired() As Boolean
    Property HintQuestionCode() As CALNENIX.API.Core.ICode
    Property HintAnswer() As String
    ''' <summary>
    ''' LoginTried is a writable Integer, so its count is kept by whoever sets it; the contract
    ''' places no limit on it.
    ''' </summary>
    Property LoginTried() As Integer
  End Interface
End Namespace
