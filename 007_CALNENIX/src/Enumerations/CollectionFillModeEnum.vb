Namespace Enumerations
  ''' <summary>
  ''' How a collection was or is to be filled: 0 (a disposed collection) never fills; 1 fills only
  ''' by an explicit Fill and leaves its items' lists unfetched; from 2 on, a list is fetched when
  ''' first read.
  ''' </summary>
  Public Enum CollectionFillModeEnum
    All = 2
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
    WithOnlyPrimaryKeyOfMainObject = 1
    Without_Child_Or_Parent_Data = 1
    ExplicitOnly = 1
  End Enum
End Namespace
