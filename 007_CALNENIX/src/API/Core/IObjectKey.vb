' Key made of string parts, parsed from a unique key string or from a schema plus a data row.
Namespace API.Core

    Public Interface IObjectKey

#Region " Properties "

        ReadOnly Property KeyParts() As String()

#End Region

#Region " Methods "

        Sub Parse(ByVal UniqueKey As String)
        Sub Parse(ByVal Schema As ISchema, ByVal Row As DataRow)
        Function ToString() As String

#End Region

    End Interface

End Namespace
