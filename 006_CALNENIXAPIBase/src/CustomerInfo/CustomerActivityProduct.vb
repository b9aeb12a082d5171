' Customer activity product whose constructors all pass straight to the generated base class. Its
' only added behaviour is taking the product name from the linked product information.
Namespace CustomerInfo
<Serializable()>
Public Class CustomerActivityProduct
    Inherits Generated.CustomerInfo.CustomerActivityProduct
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Overrides ReadOnly Property ProductName As String
        Get
            ' Falls back to an empty string rather than Nothing when no product information is
            ' linked, so callers need no null check on the result.
            If Not (ProductInfo Is Nothing) Then
                Return ProductInfo.ShortName
            End If
            Return String.Empty
        End Get
    End Property
End Class
End Namespace
