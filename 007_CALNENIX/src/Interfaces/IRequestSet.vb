Namespace Interfaces
  ''' <summary>
  ''' The requests sent together in one GetData or SaveData call, in the order they run.
  ''' </summary>
  Public Interface IRequestSet
    Inherits ICollection

    Default ReadOnly Property Item(Index As Integer) As IRequest
    Function Add(Item As IRequest) As Integer
    Function Add(List As IRequestSet) As Integer
    Sub Remove(Item As IRequest)
  End Interface
End Namespace
