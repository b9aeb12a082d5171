' Maps one column pair used when merging duplicates within TableName: one column for the master
' customer id and one for the sub customer id. It also holds a code for the action taken when
' merging that pair fails.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMergeColumn classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMergeColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    ''' <summary>
    ''' Each code here has an ICode property and a String twin, and both can be set.
    ''' </summary>
    Property MergeFailActionCode() As CALNENIX.API.Core.ICode
    Property MergeFailActionCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property MasterCustomerColumn() As CALNENIX.API.Core.ICode
    Property MasterCustomerColumnString() As String
    Property SubCustomerColumn() As CALNENIX.API.Core.ICode
    Property SubCustomerColumnString() As String
  End Interface
End Namespace
