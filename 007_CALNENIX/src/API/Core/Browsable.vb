Namespace API.Core
  ''' <summary>
  ''' Browsable(...) argument by name: Never is False, Always is True.
  ''' </summary>
  Public Enum Browsable
    Never = 0
    Always = 1
  End Enum
End Namespace
