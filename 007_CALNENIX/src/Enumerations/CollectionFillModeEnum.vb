Namespace Enumerations
  ''' <summary>
  ''' How a collection was or is to be filled.
  ''' </summary>
  Public Enum CollectionFillModeEnum
    All
    Active
    ActiveOnly
    ActiveRecordOnly
    AllData
    AllOrganizationMemberGroups
    AllProducts
    BOKey
    ByValue
    ClientFilter
    Const_NewOnly
    CurrentData
    DataAccess
    Default_NoFilter
    DetailsOnly
    DistinctSqlJoin
    ExactMatch
    ExplicitlySet
    ExplicitOnly
    FillAll
    FillForEdit
    FillModeFiltered
    Filter
    Filtered
    FilterSort
    IncludeRelated
    IncrementalFill
    LoadAll
    Minimum
    NonEditableData
    PopulateList
    Reader
    [ReadOnly]
    ReadOnlyData
    ReadWrite
    RuntimeAttributesOnly
    Search
    ShortformMode
    Summary
    Unconditional
    UsingCollectionFilter
    WithOnlyPrimaryKeyOfMainObject
    Without_Child_Or_Parent_Data
  End Enum
End Namespace
