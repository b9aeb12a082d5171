Namespace SqlObjects
  ''' <summary>
  ''' One row when some row matches, none otherwise.
  ''' </summary>
  <Serializable()>
  Public Class ExistsRequest
    Inherits SelectRequest

    Public Sub New(name As String)
      MyBase.New(name)
    End Sub

    Public Overrides ReadOnly Property SQL As String
      Get
        Return "SELECT 1 AS [Exists] WHERE EXISTS (SELECT *" & FromClause() & WhereClause() & ")"
      End Get
    End Property
  End Class
End Namespace
