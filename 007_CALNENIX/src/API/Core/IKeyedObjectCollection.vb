' Collection that can test for and locate its items by a string key.
Namespace API.Core

    Public Interface IKeyedObjectCollection
        Inherits System.Collections.ICollection

#Region " Methods "
        Function Contains(ByVal Key As String) As Boolean
        Function IndexOf(ByVal Key As String) As Integer
#End Region

    End Interface

End Namespace
