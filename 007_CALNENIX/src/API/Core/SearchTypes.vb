Namespace API.Core
  ''' <summary>
  ''' Ways a property takes part in searches (SearchAttribute).
  ''' </summary>
  Public Enum SearchTypes
    Index
  End Enum
End Namespace
