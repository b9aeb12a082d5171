' Builds the EXEC text and the matching name-to-value map for a stored procedure, both from
' InvocationParameters in the order they were added.
Namespace SqlObjects
  ''' <summary>
  ''' A call of a stored procedure with its invocation parameters, e.g. EXEC GetBatchNextID
  ''' @pstrOrgId = @pstrOrgId, @NewId = @NewId OUTPUT.
  ''' </summary>
  <Serializable()>
  Public Class StoredProcedureRequest
    Implements IStoredProcedureRequest

    ''' <summary>
    ''' Name and StoredProcedureName both start as the procedure name.
    ''' </summary>
    Public Sub New(storedProcedureName As String)
      Me.Name = storedProcedureName
      Me.StoredProcedureName = storedProcedureName
    End Sub

    Public Property Name As String Implements IBaseRequest.Name
    Public Property StoredProcedureName As String Implements IStoredProcedureRequest.StoredProcedureName
    Public ReadOnly Property InvocationParameters As New StoredProcedureParameterItemCollection Implements IStoredProcedureRequest.InvocationParameters

    Public ReadOnly Property SQL As String Implements IBaseRequest.SQL
      Get
        ' Each parameter is bound to a placeholder of the same name, with any leading @ stripped
        ' and then added back, so "@NewId" and "NewId" both give @NewId = @NewId. Non-input
        ' directions add OUTPUT. With no parameters, Trim removes the trailing space, leaving EXEC
        ' plus the procedure name.
        Return ("EXEC " & StoredProcedureName & " " & String.Join(", ", InvocationParameters.Select(
          Function(p) "@" & p.ParameterName.TrimStart("@"c) & " = @" & p.ParameterName.TrimStart("@"c) & If(p.Direction = ParameterDirection.Input, "", " OUTPUT")))).Trim()
      End Get
    End Property

    Public Function GetParameterValues() As Dictionary(Of String, Object) Implements IBaseRequest.GetParameterValues
      ' Keys drop the leading @ so they match the placeholders, and they ignore case. Two
      ' parameters that differ only by @ or by case make ToDictionary throw.
      Return InvocationParameters.ToDictionary(Function(p) p.ParameterName.TrimStart("@"c), Function(p) p.ParameterValue, StringComparer.OrdinalIgnoreCase)
    End Function
  End Class
End Namespace
