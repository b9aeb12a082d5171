Namespace Global.Milerel.DataServices.Common.Interfaces

  ''' <summary>
  ''' A column to return: a property of an entity, or, without a TableName, a constant.
  ''' </summary>
  <Serializable()>
  Public Class ResultColumnType
    Public Property TableName As String
    Public Property ColumnName As String
    Public Property ConstantValue As Object
  End Class

End Namespace
