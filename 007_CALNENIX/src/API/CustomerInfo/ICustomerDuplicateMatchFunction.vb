' A named duplicate-matching rule with an active flag and an application code. Details lists its
' per-column match steps, and CustomerGroups lists the duplicate groups linked to it.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMatchFunction classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMatchFunction
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property CustomerGroups() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroups
    ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails
    ''' <summary>
    ''' MatchFunction is a String here, while a duplicate group and a match detail expose their
    ''' MatchFunction as an ICode.
    ''' </summary>
    Property MatchFunction() As String
    Property Application() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
