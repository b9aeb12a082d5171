Namespace API.Core
  ''' <summary>
  ''' How a property takes part in searches, and its place among the search fields.
  ''' </summary>
  Public Class SearchAttribute
    Inherits Attribute

    Public Sub New(ByVal SearchType As SearchTypes, ByVal Sequence As Integer)
      Me.SearchType = SearchType
      Me.Sequence = Sequence
    End Sub

    Public ReadOnly Property SearchType As SearchTypes
    Public ReadOnly Property Sequence As Integer
  End Class
End Namespace
