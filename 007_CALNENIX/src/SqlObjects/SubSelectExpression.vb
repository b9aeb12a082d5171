Namespace SqlObjects
  ''' <summary>
  ''' A select request used inside another request, e.g. as the items of an IsInExpression. Its
  ''' parameters are sent with the outer request.
  ''' </summary>
  <Serializable()>
  Public Class SubSelectExpression
    Implements ISqlExpression

    Public Sub New(name As String, request As ISelectRequest)
      Me.Name = name
      Me.Request = request
    End Sub

    Public Property Name As String
    Public Property Request As ISelectRequest
    Public Property [Alias] As String Implements ISqlExpression.Alias

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      Return Request.SQL
    End Function
  End Class
End Namespace
