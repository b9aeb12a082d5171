' One language record. It holds a code, a name and an active flag, plus read-only audit fields and
' read-only links to caption translations, message texts, quick help and security users.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationLanguage classes implement.
  ''' </summary>
  Public Interface IApplicationLanguage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Language() As String
    Property LanguageName() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' Each of the four collections here is read-only. Callers change entries through the returned
    ''' objects.
    ''' </summary>
    ReadOnly Property CaptionTranslations() As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslations
    ''' <summary>
    ''' MessageTextList returns IApplicationMessageTextList, whose items are IApplicationMessageText
    ''' records carrying a Language property.
    ''' </summary>
    ReadOnly Property MessageTextList() As CALNENIX.API.ApplicationInfo.IApplicationMessageTextList
    ReadOnly Property QuickHelpList() As CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList
    ReadOnly Property SecurityUsers() As CALNENIX.API.SecurityInfo.ISecurityUsers
  End Interface
End Namespace
