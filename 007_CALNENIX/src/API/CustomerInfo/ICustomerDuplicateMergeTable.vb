' One table taking part in a duplicate merge. It is ordered by an integer MergeOrder and switched
' on or off by ActiveFlag, and Columns holds the column pairs merged in it.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMergeTable classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMergeTable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    Property MergeOrder() As Integer
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Columns() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns
  End Interface
End Namespace
