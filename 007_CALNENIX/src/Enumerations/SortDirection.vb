Namespace Enumerations
  ''' <summary>
  ''' Sort order of a property.
  ''' </summary>
  Public Enum SortDirection
    Ascending = 0
    Descending = 1
    ASC = Ascending
    AscendingOrder = Ascending
    DESC = Descending
  End Enum
End Namespace
