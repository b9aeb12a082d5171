Namespace Enumerations
  ''' <summary>
  ''' Comparison of a filter or search parameter. A filter item of raw SQL (New FilterItem(expression))
  ''' leaves it at 0, Like, which Filter.IsCacheable counts as not cacheable: such a fill goes to the
  ''' database, as a cached table can't evaluate SQL.
  ''' </summary>
  Public Enum QueryOperatorEnum
    Equal = 14
    NotEqual = 1
    LessThan = 2
    LessThanOrEqual = 3
    GreaterThan = 4
    GreaterThanOrEqual = 5
    Contains = 6
    BeginsWith = 7
    EndsWith = 8
    Null = 9
    NotNull = 10
    Between = 11
    [In] = 12
    NotIn = 13
    [Like] = 0
    ListEquals = 15
    ListNotEquals = 16
    IsNullOrEmpty = 17
    IsNotNullOrEmpty = 18
    Equals = Equal
    EqualTo = Equal
    GreaterOrEqual = GreaterThanOrEqual
    GreaterThanEqual = GreaterThanOrEqual
    GreaterThanOrEqualTo = GreaterThanOrEqual
    Is_Greater_Than_Equal_To = GreaterThanOrEqual
    Is_Null = Null
    IsGreaterThanOrEqual = GreaterThanOrEqual
    IsNotEmpty = IsNotNullOrEmpty
    IsNotNull = NotNull
    IsNull = Null
    LessEqual = LessThanOrEqual
    LessEqualTo = LessThanOrEqual
    LessorEqual = LessThanOrEqual
    LessThanEqualTo = LessThanOrEqual
    LessThanOrEqualAny = LessThanOrEqual
    LessThenOrEquals = LessThanOrEqual
    NotEquals = NotEqual
    NotEqualTo = NotEqual
    qoNotEqual = NotEqual
    StartsWith = BeginsWith
  End Enum
End Namespace
