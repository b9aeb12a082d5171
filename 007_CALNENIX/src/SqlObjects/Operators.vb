Namespace SqlObjects
  ''' <summary>
  ''' How a parameter's column is compared with its value. Several names stand for one operator.
  ''' Equal is the default; IsNull and [Is] test for NULL and ignore the value; StartsWith is LIKE
  ''' on the value followed by %; BitAnd matches when column AND value has a bit set.
  ''' </summary>
  Public Enum QueryOperatorType
    Equal = 0
    EqualTo = Equal
    EQ = Equal
    [Equals] = Equal
    None = Equal
    NotEqual = 1
    NotEqualTo = NotEqual
    NotEquals = NotEqual
    NOT_EQUAL = NotEqual
    OpNotEqual = NotEqual
    CompareNot = NotEqual
    GreaterThan = 2
    GreaterThanOrEqual = 3
    GreaterThanOrEqualTo = GreaterThanOrEqual
    GreaterThanEqualTo = GreaterThanOrEqual
    LessThan = 4
    LessThanOrEqual = 5
    LessThanOrEqualTo = LessThanOrEqual
    [Like] = 6
    StartsWith = 7
    IsNull = 8
    [Is] = IsNull
    BitAnd = 9
  End Enum

  ''' <summary>
  ''' How a parameter's condition joins the conditions before it. Every name but Or joins with AND.
  ''' </summary>
  Public Enum ConjunctionType
    [And] = 0
    AND_OPERATOR = [And]
    None = [And]
    NewGroup = [And]
    [Or] = 1
    OR_OPERATOR = [Or]
  End Enum

  Public Enum JoinType
    InnerJoin = 0
    Inner = InnerJoin
    equiJoin = InnerJoin
    LeftOuterJoin = 1
  End Enum

  Public Enum SqlUnaryLogicalOperators
    IsNull = 0
    IsNotNull = 1
    IS_NOT_NULL = IsNotNull
  End Enum

  Public Enum SqlBinaryLogicalOperators
    GreaterEqualTo = 0
    GREATER_THAN_OR_EQUAL_TO = GreaterEqualTo
    [Or] = 1
    AND_LOGICAL = 2
  End Enum

  Public Enum SqlBinaryMathOperators
    Addition = 0
  End Enum
End Namespace
