Namespace API.Core
  ''' <summary>
  ''' How a bound view treats the property.
  ''' </summary>
  Public Class BindingBehaviorAttribute
    Inherits Attribute

    Public Sub New(ByVal Behavior As BindingBehavior)
      Me.Behavior = Behavior
    End Sub

    Public ReadOnly Property Behavior As BindingBehavior
  End Class
End Namespace
