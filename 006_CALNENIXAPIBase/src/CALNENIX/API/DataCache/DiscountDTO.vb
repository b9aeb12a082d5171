' Carries one discount's values as plain settable properties with no logic; the Serializable
' attribute lets runtime serializers that require it accept instances.
Imports CALNENIX.API.Base
Namespace Global.CALNENIX.API.DataCache
<Serializable>
Public Class DiscountDTO

    Public Property DiscountId As String
    Public Property Percentage As Decimal
    ''' <summary>
    ''' Nothing here relates QuantityFrom to QuantityTo; both stay zero until set.
    ''' </summary>
    Public Property QuantityFrom As Integer
    Public Property QuantityTo As Integer
    Public Property Description As String
    Public Property Subsystem As String
    Public Property ProductClassCode As String
    Public Property ActiveFlag As Boolean
    Public Property CanDisplayOnline As Boolean

End Class
End Namespace
