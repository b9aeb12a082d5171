' Declares the typed collection of event columns, filled by subsystem, event code and column key
' strings.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventColumns classes implement.
  ''' </summary>
  Public Interface IApplicationEventColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Item omits ByVal, which is the Visual Basic default anyway.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEventColumn
    ''' <summary>
    ''' Fill takes the event code as a string even though the items expose it as an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal Subsystem As String, ByVal EventCode As String, ByVal ColumnKey As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventColumn
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventColumn
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventColumn)
  End Interface
End Namespace
