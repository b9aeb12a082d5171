' Carries the outcome of one request, and the constructor chosen decides that outcome. The DataSet
' form marks success with its affected row count. The message form marks failure with an empty
' DataSet and zero rows affected.
Namespace SqlObjects
  <Serializable()>
  Public Class QueryResult
    Implements IQueryResult

    Public Sub New(dataSet As DataSet, rowsAffected As Integer)
      Me.Success = True
      Me.DataSet = dataSet
      Me.RowsAffected = rowsAffected
    End Sub

    Public Sub New(ParamArray messages() As String)
      Me.Success = False
      Me.DataSet = New DataSet()
      ' The ValidationMessages initializer runs before this body, so the list already exists for
      ' AddRange.
      ValidationMessages.AddRange(messages)
    End Sub

    Public ReadOnly Property Success As Boolean Implements IQueryResult.Success
    Public ReadOnly Property DataSet As DataSet Implements IQueryResult.DataSet
    Public ReadOnly Property ValidationMessages As New List(Of String) Implements IQueryResult.ValidationMessages
    Public ReadOnly Property RowsAffected As Integer Implements IQueryResult.RowsAffected

    Public ReadOnly Property UserFriendErrorMessage As String Implements IQueryResult.UserFriendErrorMessage
      Get
        ' On success no messages are added, so this yields an empty string. E.g. messages "A" and
        ' "B" give A and B on separate lines.
        Return String.Join(Environment.NewLine, ValidationMessages)
      End Get
    End Property

    Public Function Unpack() As DataSet Implements IQueryResult.Unpack
      Return DataSet
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
      DataSet.Dispose()
    End Sub
  End Class
End Namespace
