' Contract for one web widget with an id, a parent widget id, a name, an active flag, script text
' and audit fields; WebWidgets returns a widget collection, so widgets can nest.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebWidget classes implement.
  ''' </summary>
  Public Interface IWebWidget
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WidgetId() As Long
    Property WidgetParentId() As Long
    Property WidgetName() As String
    Property ActiveFlag() As Boolean
    Property WidgetScript() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property WebWidgets() As CALNENIX.API.WebInfo.IWebWidgets
  End Interface
End Namespace
