Namespace Enumerations
  ''' <summary>
  ''' How a search parameter value is rendered into the query.
  ''' </summary>
  Public Enum SearchParameterRenderAsEnum
    StandardText
    DateValue
  End Enum
End Namespace
