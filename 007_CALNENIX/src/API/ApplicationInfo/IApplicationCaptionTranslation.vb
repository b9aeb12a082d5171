' Defines the contract for one caption translation that pairs an English caption with its
' translated text and carries read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCaptionTranslation classes implement.
  ''' </summary>
  Public Interface IApplicationCaptionTranslation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property EnglishCaption() As String
    Property TranslatedCaption() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The language is exposed both as an ICode and as a plain string.
    ''' </summary>
    Property Language() As CALNENIX.API.Core.ICode
    Property LanguageString() As String
  End Interface
End Namespace
