Namespace SqlObjects
  Public Interface IUpdateRequest
    Inherits ISelectRequest

    ''' <summary>
    ''' The columns set and their values; Parameters hold the WHERE conditions.
    ''' </summary>
    ReadOnly Property UpdateParameters As ParameterItemCollection
  End Interface
End Namespace
