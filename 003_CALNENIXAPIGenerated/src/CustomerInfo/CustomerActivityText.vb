' Exposes one customer activity text record as two typed properties, the activity id and its text,
' over the base business object's field store. The names passed to Getter and Setter must match
' those in CustomerActivityTextList's schema. PropertyDescriptors supplies the bindable list in
' that order.
Imports CALNENIX.Global

Namespace CustomerInfo
<Serializable(), System.ComponentModel.Description("Customer Activity Text")>
Public Class CustomerActivityText
    Inherits Core.BusinessObject
    Implements API.CustomerInfo.ICustomerActivityText

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' CustomerActivityTextList is the collection type for these items and the class that
            ' defines their schema.
            Return GetType(CustomerActivityTextList)
        End Get
    End Property

    Public Overridable Property CustomerActivityId As Long Implements API.CustomerInfo.ICustomerActivityText.CustomerActivityId
        Get
            Return Getter(Of Long)("CustomerActivityId")
        End Get
        Set(value As Long)
            Setter(Of Long)("CustomerActivityId", value)
        End Set
    End Property

    Public Overridable Property ActivityText As String Implements API.CustomerInfo.ICustomerActivityText.ActivityText
        Get
            Return Getter(Of String)("ActivityText")
        End Get
        Set(value As String)
            Setter(Of String)("ActivityText", value)
        End Set
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Attributes(0) As Attribute
        ' PropNames(1) declares two slots, one for each property.
        Dim PropNames(1) As String

        PropNames(0) = "CustomerActivityId"
        PropNames(1) = "ActivityText"

        Attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Returns only the Bindable(True) properties of the type App resolves for the interface,
        ' ordered CustomerActivityId first, then ActivityText.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerActivityText)), Attributes).Sort(PropNames)
    End Function

End Class
End Namespace
