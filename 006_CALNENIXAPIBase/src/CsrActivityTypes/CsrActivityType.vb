Namespace CsrActivityTypes
    ''' <summary>
    ''' A customer-service activity type: one code of the list ListCode, shown in the order RecOrder.
    ''' CsrActivityTypeDTO is built from it.
    ''' </summary>
    <Serializable()>
    Public Class CsrActivityType
        Public Property ListCode As String
        Public Property RecOrder As String
        Public Property ReadOnlyFlag As Boolean
        Public Property Description As String
        Public Property SelfCodeId As Long
    End Class
End Namespace
