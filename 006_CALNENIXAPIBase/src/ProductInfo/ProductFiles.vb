' Extends the generated product-file collection so that files are uploaded once the collection has
' saved. After a successful save, each file flagged as needing upload is sent to product storage
' under its product's unique key. The flag is cleared on success; otherwise the upload message is
' attached to the file through ErrorUploadingRelatedDocumentIssue.
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Server
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.ThirdPartyInterfaces

Namespace ProductInfo
    <Serializable()>
    Public Class ProductFiles
        Inherits CALNENIX.API.Generated.ProductInfo.ProductFiles

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        ''' <summary>
        ''' Nothing is uploaded when the save failed, so the records and the upload flags stay in
        ''' step.
        ''' </summary>
        Private Sub ProductFiles_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
            Dim message As String
            If SaveSuccessful Then
                For Each productFile As IProductFile In Me
                    message = ""
                    If productFile.IsFileUploadRequired Then
                        ' UploadFile returns a text message rather than a status. Success is
                        ' detected only by the phrase "has successfully been uploaded" in that
                        ' text, so any change to the message breaks this check.
                        message = FileOperation.UploadFile(UploadResourceType.Products, productFile.FilePath, productFile.Product.UniqueKey, True, "")
                        If message.Contains("has successfully been uploaded") Then
                            ' Clearing the flag stops the next successful save from uploading the
                            ' same file again. On failure the flag stays set, so the file is tried
                            ' again on a later save.
                            productFile.IsFileUploadRequired = False
                        Else
                            ErrorUploadingRelatedDocumentIssue.Assert(productFile, True, message)
                            ErrorUploadingRelatedDocumentIssue.Assert(productFile, False, message)
                        End If
                    End If
                Next
            End If
        End Sub
    End Class
End Namespace
