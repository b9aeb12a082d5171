' Declares a read-only summary row for an online report, with the category given both as an ICode
' and as a string.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityOnlineReportView classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityOnlineReportView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ReportId() As String
    ReadOnly Property Description() As String
    ReadOnly Property ScreenLinked() As String
    ReadOnly Property ReportCategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReportCategoryCodeString() As String
    ReadOnly Property ActiveFlag() As Boolean
    ''' <summary>
    ''' Typed as String rather than Boolean, unlike ActiveFlag, so callers must read its text
    ''' themselves.
    ''' </summary>
    ReadOnly Property VisibleInUITaskbar() As String
  End Interface
End Namespace
