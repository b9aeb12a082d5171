' A named parameter with id, value, description and a SystemFlag, plus read-only audit fields and
' ConcurrencyId. ParameterId is Int64, the same type as the Long taken by IWebPwfParameters.Fill.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebPwfParameter classes implement.
  ''' </summary>
  Public Interface IWebPwfParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ParameterId() As Int64
    Property ParameterName() As String
    Property ParameterValue() As String
    Property ParameterDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property SystemFlag() As Boolean
  End Interface
End Namespace
