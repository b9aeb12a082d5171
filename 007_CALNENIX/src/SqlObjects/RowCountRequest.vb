Namespace SqlObjects
  ''' <summary>
  ''' The number of rows that match, in the first column of the only row.
  ''' </summary>
  <Serializable()>
  Public Class RowCountRequest
    Inherits SelectRequest

    Public Sub New(name As String)
      MyBase.New(name)
    End Sub

    Public Overrides ReadOnly Property SQL As String
      Get
        Return "SELECT COUNT(*) AS [RowCount]" & FromClause() & WhereClause()
      End Get
    End Property
  End Class
End Namespace
