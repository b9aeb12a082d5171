' Declares a typed collection of IPersonaSecurityOnlineReportView rows, with a Fill keyed by a
' single report id.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityOnlineReportViewList classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityOnlineReportViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView
    ''' <summary>
    ''' Takes only the report id and no organization or unit arguments, unlike the Fill methods on
    ''' IPersonaSecurityGroups and IPersonaSecurityPersonaMenus. At this contract level, rows are
    ''' chosen by that id alone.
    ''' </summary>
    Overloads Sub Fill(ByVal ReportId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView)
  End Interface
End Namespace
