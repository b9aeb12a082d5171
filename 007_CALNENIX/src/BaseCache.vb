''' <summary>
''' Empty serializable class with only a public parameterless constructor.
''' </summary>
<Serializable()>
Public Class BaseCache
    Public Sub New()
    End Sub

End Class
