Namespace Enumerations.MarketingInfo
  ''' <summary>
  ''' How a marketing list is created; the member name is the stored code.
  ''' </summary>
  Public Enum CreationMethodCode
    LIST_IMPORT
    MERGE_LISTS
    PREDEFINED_MERGE
    QUERY_MERGE
  End Enum

  ''' <summary>
  ''' Usage limit of a marketing list; the member name is the stored code.
  ''' </summary>
  Public Enum UsageLimitCode
    UNLIMITED
  End Enum
End Namespace
