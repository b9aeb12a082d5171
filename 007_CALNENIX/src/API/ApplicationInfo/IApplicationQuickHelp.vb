' Defines a quick-help record holding application, region name and language strings with a region
' description and help text. Its audit fields and Long ConcurrencyId cannot be set through this
' interface.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationQuickHelp classes implement.
  ''' </summary>
  Public Interface IApplicationQuickHelp
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property RegionName() As String
    Property Language() As String
    Property RegionDescription() As String
    Property HelpText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
