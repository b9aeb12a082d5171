Namespace API.Core
  ''' <summary>
  ''' How a bound view treats a property (BindingBehaviorAttribute).
  ''' </summary>
  Public Enum BindingBehavior
    Bindable
  End Enum
End Namespace
