' Sets out the typed list of quick-help records. The indexer, Add, AddNew, CreateNew and Remove
' are narrowed to IApplicationQuickHelp, and Add returns an Integer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationQuickHelpList classes implement.
  ''' </summary>
  Public Interface IApplicationQuickHelpList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows lets list(i) return IApplicationQuickHelp without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp)
  End Interface
End Namespace
