' One step of a match function: the table and column to compare, its MatchSeq position, the match
' function code and a MatchLength.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMatchFunctionDetail classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMatchFunctionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MatchSeq() As Integer
    Property TableName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' MatchLength is a Decimal, not an integer count.
    ''' </summary>
    Property MatchLength() As Decimal
    Property MatchFunction() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' ColumnName and MatchFunction each come as an ICode with a String twin, and all four can be
    ''' set.
    ''' </summary>
    Property ColumnName() As CALNENIX.API.Core.ICode
    Property ColumnNameString() As String
    Property MatchFunctionString() As String
  End Interface
End Namespace
