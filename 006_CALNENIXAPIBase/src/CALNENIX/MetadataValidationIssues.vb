' Serializable class whose only member is an empty parameterless constructor.
Imports CALNENIX.API.Base
Namespace Global.CALNENIX
<Serializable()>
Public Class MetadataValidationIssues


    Public Sub New()

    End Sub

End Class
End Namespace
