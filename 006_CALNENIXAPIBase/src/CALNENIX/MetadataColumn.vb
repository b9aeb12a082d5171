' Declares a serializable class with no members beyond an empty parameterless constructor.
Imports CALNENIX.API.Base
Imports CALNENIX.API.Core.Validation

Namespace Global.CALNENIX

    <Serializable()> _
    Public Class MetadataColumn
        Public Sub New()
        End Sub
    End Class

End Namespace
