Namespace Enumerations
  ''' <summary>
  ''' Change a rehydration request applies to a collection.
  ''' </summary>
  Public Enum RehydrationOperationType
    Add
    Change
    Remove
  End Enum
End Namespace
