' Collection contract for IApplicationMessageText items. It offers Add, Remove, AddNew and
' CreateNew.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationMessageTextList classes implement.
  ''' </summary>
  Public Interface IApplicationMessageTextList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No typed Item is declared. Indexed reads use the base collection's members, not an
    ''' IApplicationMessageText accessor.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationMessageText) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationMessageText
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationMessageText
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationMessageText)
  End Interface
End Namespace
