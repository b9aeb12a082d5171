' Holds one group of customer records matched as duplicates: the match function code that formed
' it, how many customers it holds, which master and sub customer pair is kept, and whether and
' when the merge finished. Details gives the group's member rows as a typed collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateCustomerGroup classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateCustomerGroup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property DuplicateCustomerGroupId() As Long
    Property MatchFunction() As CALNENIX.API.Core.ICode
    Property CustomerCount() As Integer
    Property RetainedMasterCustomer() As String
    ''' <summary>
    ''' The kept customer is named by two properties, a String master id and an Integer sub id. This
    ''' is the same key pair each detail row carries.
    ''' </summary>
    Property RetainedSubCustomer() As Integer
    Property MergeCompletedFlag() As Boolean
    Property MergeDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails
  End Interface
End Namespace
