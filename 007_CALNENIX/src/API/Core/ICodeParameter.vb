' Named string parameter that can be flagged as a column reference.
Namespace API.Core

    Public Interface ICodeParameter
        Inherits IDisposable

#Region " Properties "
        Property Name() As String
        Property Value() As String
        Property IsColumnReference() As Boolean
#End Region

    End Interface

End Namespace
