' Represents a product image whose file data lives in an attached application resource
' (ResourceInfo). FileName and ToolTip read through that resource and give an empty string when it
' is absent. CanDelete combines the image's own rule with the resource's rule. BuildRow first
' makes sure a resource exists, then places the image after the highest DisplayOrder already in
' its Container.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations.CodeNames
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace ProductInfo
<Serializable()>
Public Class ProductImage
    Inherits CALNENIX.API.Generated.ProductInfo.ProductImage

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub

    Public Overrides ReadOnly Property FileName() As String
        Get
            If ResourceInfo IsNot Nothing Then
                Return ResourceInfo.FileName
            End If
            Return String.Empty
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTip() As String
        Get
            If ResourceInfo IsNot Nothing Then
                ' Text that is empty or only whitespace counts as missing. The order of preference
                ' is tooltip text, then friendly name, then file name.
                If Not String.IsNullOrWhiteSpace(ResourceInfo.TooltipText) Then
                    Return ResourceInfo.TooltipText
                ElseIf Not String.IsNullOrWhiteSpace(ResourceInfo.UserFriendlyName) Then
                    Return ResourceInfo.UserFriendlyName
                Else
                    Return ResourceInfo.FileName
                End If
            End If
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' New images can always be deleted. A saved image needs its own rule to allow it, and its
    ''' resource too when one is attached.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            If Not IsNewObjectFlag Then
                If Not MyBase.CanDelete OrElse (ResourceInfo IsNot Nothing AndAlso Not ResourceInfo.CanDelete) Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' The resource is set up before the display order is assigned, so every newly built image
        ' is linked to a resource.
        CreateImageResource()
        If Container IsNot Nothing AndAlso Container.Count > 0 Then
            ' Max is taken over every image in Container, with no filter by product. Existing
            ' orders 1, 2 and 5 give the new image 6.
            DisplayOrder = (From v As API.ProductInfo.IProductImage In Container Select v.DisplayOrder).Max + 1
        Else
            DisplayOrder = 1
        End If
    End Sub

    Private Sub CreateImageResource()
        ' An image that already has a resource keeps it unchanged. Only a missing one is created
        ' and configured.
        Dim imageResource As IApplicationResource = ResourceInfo
        If imageResource Is Nothing Then
            ' The resource is added through the Children collection, and its ResourceId is copied
            ' onto the image to link the two.
            imageResource = CType(Children("ResourceInfo").AddNew(), IApplicationResource)
            ResourceId = imageResource.ResourceId
            ' The new resource is filed under the products upload root, with a subfolder named
            ' after ProductId. It is marked as overridable and not a system resource, with no
            ' resizing and an image type code.
            imageResource.UploadRootString = UploadResourceType.Products.ToString
            imageResource.Subfolder = ProductId
            imageResource.SystemFlag = False
            imageResource.FixedNameFlag = False
            imageResource.OverridableFlag = True
            imageResource.ImageResizeCodeString = "NONE"
            imageResource.ResourceTypeCodeString = "IMAGE"
        End If
    End Sub

End Class
End Namespace
