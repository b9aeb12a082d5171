' Gives an object a settable string Key for keyed lookups.
Namespace API.Core

    Public Interface IKeyedObject

#Region " Properties "

        Property Key() As String

#End Region

    End Interface

End Namespace
