Namespace API.Utils
  ''' <summary>
  ''' Group headings under which properties are shown (LocalHeadingAttribute).
  ''' </summary>
  Public Enum GroupId
    Main
    Identifiers
  End Enum
End Namespace
