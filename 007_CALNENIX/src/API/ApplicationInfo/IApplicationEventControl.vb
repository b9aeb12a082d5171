' Defines the contract for an event control that exposes only read-only values: previews of its
' email, internal email and activity messages, an event option value and a reorder flag.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventControl classes implement.
  ''' </summary>
  Public Interface IApplicationEventControl
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property EmailMessagePreview() As String
    ReadOnly Property InternalEmailMessagePreview() As String
    ReadOnly Property ActivityMessagePreview() As String
    ReadOnly Property EventCodeOption1() As String
    ReadOnly Property IsEventReorder() As Boolean
  End Interface
End Namespace
