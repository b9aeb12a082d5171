' Declares the typed collection of caption translations, which can be filled by English caption
' and language string.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCaptionTranslations classes implement.
  ''' </summary>
  Public Interface IApplicationCaptionTranslations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation
    ''' <summary>
    ''' Overloads keeps any base Fill members reachable, and this overload takes both arguments as
    ''' plain strings rather than ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal EnglishCaption As String, ByVal Language As String)
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation)
  End Interface
End Namespace
