Namespace Global.Milerel.DataServices.Common.Interfaces

  ''' <summary>
  ''' One filter of a query: entity (TableName) and property (ColumnName), the operator and value,
  ''' and how it joins the previous filter (ExpressionOperator: And, Or).
  ''' </summary>
  <Serializable()>
  Public Class MilerelApiFilterParam
    Public Property TableName As String
    Public Property ColumnName As String
    Public Property FilterOperator As String
    Public Property Value As String
    Public Property ExpressionOperator As String
  End Class

End Namespace
