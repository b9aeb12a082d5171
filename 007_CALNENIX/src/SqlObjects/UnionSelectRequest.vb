' Joins the SQL of its select requests with UNION and merges their parameter values into one map
' for the combined statement.
Namespace SqlObjects
  ''' <summary>
  ''' The rows of its select requests joined by UNION, so repeated rows come once.
  ''' </summary>
  <Serializable()>
  Public Class UnionSelectRequest
    Implements IUnionSelectRequest

    Public Sub New(name As String)
      Me.Name = name
    End Sub

    Public Property Name As String Implements IBaseRequest.Name
    Public ReadOnly Property SelectRequests As New List(Of ISelectRequest) Implements IUnionSelectRequest.SelectRequests

    Public ReadOnly Property SQL As String Implements IBaseRequest.SQL
      Get
        ' Requests are joined in list order. With no requests the text is empty, and with one it
        ' is that request's SQL alone.
        Return String.Join(" UNION ", SelectRequests.Select(Function(r) r.SQL))
      End Get
    End Property

    Public Function GetParameterValues() As Dictionary(Of String, Object) Implements IBaseRequest.GetParameterValues
      ' Keys ignore case, so @P_ID and @p_id are treated as one parameter.
      Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
      For Each request As ISelectRequest In SelectRequests
        For Each value As KeyValuePair(Of String, Object) In request.GetParameterValues()
          ' When two requests share a parameter name, the later request's value overwrites the
          ' earlier one.
          values(value.Key) = value.Value
        Next
      Next
      Return values
    End Function
  End Class
End Namespace
