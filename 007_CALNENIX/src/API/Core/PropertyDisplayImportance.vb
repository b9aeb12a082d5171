Namespace API.Core
  ''' <summary>
  ''' How prominently a property is shown (PropertyDescriptionAttribute.DisplayImportance).
  ''' </summary>
  Public Enum PropertyDisplayImportance
    Required
    [Optional]
    Invisible
  End Enum
End Namespace
