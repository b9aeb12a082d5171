Namespace SqlObjects
  ''' <summary>
  ''' An argument of a stored procedure. The name may carry a leading @. An output parameter's
  ''' value is only its starting value; the returned value comes in the ParameterReturnValues
  ''' table of the result.
  ''' </summary>
  <Serializable()>
  Public Class StoredProcedureParameterItem
    Implements IStoredProcedureParameterItem

    Public Sub New(parameterName As String, Optional value As Object = Nothing, Optional direction As ParameterDirection = ParameterDirection.Input)
      Me.ParameterName = parameterName
      Me.ParameterValue = value
      Me.Direction = direction
    End Sub

    Public Property ParameterName As String Implements IRequestParameter.ParameterName
    Public Property ParameterValue As Object Implements IRequestParameter.ParameterValue
    Public Property Direction As ParameterDirection Implements IStoredProcedureParameterItem.Direction
  End Class
End Namespace
