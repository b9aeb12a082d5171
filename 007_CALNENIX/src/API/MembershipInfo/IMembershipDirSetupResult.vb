' Describes one result column of a membership directory search: its column name and caption,
' whether it is displayed, its sort order, and whether and under which parameter name it goes into
' a query string. DetailSpName and ParameterList are read-only here.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupResult classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupResult
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MembershipDirSetupResultId() As Long
    Property MembershipDirSetupId() As Long
    Property ColumnName() As String
    Property ColumnCaption() As String
    Property IncludeInQueryStringFlag() As Boolean
    Property QueryStringParameterName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property DisplayInResultsFlag() As Boolean
    Property SortOrder() As Integer
    ReadOnly Property DetailSpName() As String
    ReadOnly Property ParameterList() As CALNENIX.API.Core.ICodeList
  End Interface
End Namespace
