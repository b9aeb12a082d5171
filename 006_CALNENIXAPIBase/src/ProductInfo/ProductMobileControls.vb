' Wraps the generated ProductMobileControls collection without adding behavior. Each constructor
' passes its arguments unchanged to the matching base constructor.
Namespace ProductInfo
    <Serializable()>
    Public Class ProductMobileControls
        Inherits CALNENIX.API.Generated.ProductInfo.ProductMobileControls

        ''' <summary>
        ''' Used during deserialization; the base class rebuilds the collection's state from info
        ''' and context.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


    End Class
End Namespace
