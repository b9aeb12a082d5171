Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports System.Text
Imports CALNENIX.Enumerations

Namespace ProductInfo
  ''' <summary>
  ''' Collection of web store settings for a product. New rows get default flags, and images are
  ''' sent to the server after a successful save.
  ''' </summary>
  <Serializable()> _
  Public Class ProductWebControls
    Inherits CALNENIX.API.Generated.ProductInfo.ProductWebControls

#Region " Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor initializes the organization context of the collection
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Protected Methods"

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As IBusinessObject)
      Dim oProduct As IProduct
      Dim oProductAccount As IProductAccount
      Dim icont As IProductWebControl

      ' The item is inserted first, then defaults are applied to it.
      MyBase.InsertItem(index, item)
      icont = CType(item, IProductWebControl)

      'If a new control is created, retrieve the product account information
      ' to set control's taxable flag
      If item.IsNewObjectFlag AndAlso TypeOf ParentObject Is IProduct Then
        oProduct = CType(ParentObject, IProduct)
        ' The account whose EffectiveEndDate is Date.MinValue supplies the taxable flag. If there
        ' is no such account, the flag is left as it is.
        oProductAccount = CType(oProduct.Accounts.FindObject("EffectiveEndDate", Date.MinValue), IProductAccount)

        If oProductAccount IsNot Nothing Then
          icont.TaxableFlag = oProductAccount.TaxableFlag
        End If

        'Set defaults for the Webcontrol.
        icont.ActiveFlag = True
        icont.AddToCartFlag = True
        icont.EcommerceFlag = True
        ' E-commerce availability starts on the product's available date.
        icont.EcommerceBeginDate = oProduct.AvailableDate

      End If

    End Sub

    Private Sub ProductWebControls_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
      'Upload All the Images to server.
      If SaveSuccessful Then
        ' Images are sent only after a successful save, so a failed save leaves server files
        ' untouched.
        UploadAllImagesToServer()
      End If
    End Sub

    ''' <summary>
    ''' Transfer webcontrol images over to the the websites and updates if the images are changed/removed
    ''' </summary>
    ''' <param name="WebControlImageName"></param>
    ''' <param name="GeneratedImageName"></param>
    ''' <param name="ImageContent"></param>
    ''' <remarks></remarks>
    Private Function ImageUpdateToServer(ByVal WebControlImageName As String, ByVal GeneratedImageName As String, ByVal ImageContent() As Byte) As String

      ImageUpdateToServer = ""
      Dim Path As String = String.Empty

      ' An empty file name means the image was removed, and the file under the generated name is
      ' deleted if it exists. A non-empty name with no bytes returns "".
      If WebControlImageName.Length = 0 Then
        If CALNENIX.ThirdPartyInterfaces.FileOperation.ResourceFileExist(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.Images_User, GeneratedImageName, Path, "") Then
          'Delete files if the control's image is deleted.
          ImageUpdateToServer = CALNENIX.ThirdPartyInterfaces.FileOperation.DeleteFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.Images_User, GeneratedImageName, "")
        End If
      Else
        If ImageContent IsNot Nothing AndAlso ImageContent.Length > 0 Then
          'Upload the file.
          ImageUpdateToServer = CALNENIX.ThirdPartyInterfaces.FileOperation.UploadFileAsBytes(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.Images_User, ImageContent, WebControlImageName, "", True)
        End If
      End If
    End Function

    ''' <summary>
    ''' Uploads all the images from the webcontrol to the server for which the images were modified
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UploadAllImagesToServer()

      Dim sb As StringBuilder
      Dim sImageReturnValue As String = String.Empty

      Dim oWebControl As IProductWebControl
      For Each oWebControl In Me
        sb = New StringBuilder
        ' Example: product 1001 gives the generated name "1001.Def.L.png".
        sb.Append(ImageUpdateToServer(oWebControl.LargeImageFileName, oWebControl.ProductId.ToString & ".Def.L.png", oWebControl.DefaultLargeImageBytes))
        sb.Append(ImageUpdateToServer(oWebControl.SmallImageFileName, oWebControl.ProductId.ToString & ".Def.S.png", oWebControl.DefaultSmallImageBytes))
        sb.Append(ImageUpdateToServer(oWebControl.Alt1LargeImageFileName, oWebControl.ProductId.ToString & ".Alt1.L.png", oWebControl.Alt1LargeImageBytes))
        sb.Append(ImageUpdateToServer(oWebControl.Alt1SmallImageFileName, oWebControl.ProductId.ToString & ".Alt1.S.png", oWebControl.Alt1SmallImageBytes))
        sb.Append(ImageUpdateToServer(oWebControl.Alt2LargeImageFileName, oWebControl.ProductId.ToString & ".Alt2.L.png", oWebControl.Alt2LargeImageBytes))
        sb.Append(ImageUpdateToServer(oWebControl.Alt2SmallImageFileName, oWebControl.ProductId.ToString & ".Alt2.S.png", oWebControl.Alt2SmallImageBytes))

        ' The issue is raised only when some call returned text and none of it contains the
        ' success phrase.
        If sb.Length > 0 AndAlso (Not sb.ToString.Contains("successfully been uploaded")) Then
          'Raise Issue.
          ErrorWhileUploadingImageIssue.Assert(oWebControl, sb.ToString.Length > 0, sb.ToString)
        End If
      Next
    End Sub

#End Region

  End Class
End Namespace
