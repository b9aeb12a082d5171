' Holds the supporting documents of an award nomination and ties their lifetime to file storage.
' Removing a document from a nomination marks its stored file for deletion on the parent's
' container, and a successful save uploads every document still flagged for upload.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.DataServices
Imports CALNENIX.API.Extensions
Imports CALNENIX.API.AwardInfo

Namespace AwardInfo

    <Serializable()>
    Public Class AwardNomineeDocuments
        Inherits API.Generated.AwardInfo.AwardNomineeDocuments

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            ' The cast to the container and parent types is only reached when the parent is a
            ' nomination and has a container, so documents held elsewhere are removed without
            ' touching file state.
            If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IAwardNomineeNomination AndAlso ParentObject.Container IsNot Nothing Then
                ' Me(index) is read before MyBase.RemoveItem, so the file name and subfolder of
                ' the outgoing item are recorded while it is still in the list.
                CType(ParentObject.Container, IAwardNomineeNominations).SetDeletableFiles(Me(index).ActualFileName, Me(index).UploadSubFolder)
                CType(ParentObject, IAwardNomineeNomination).IsRelatedDocumentDeleteRequired = True
            End If

            MyBase.RemoveItem(index)
        End Sub

        Private Sub AwardNomineeDocuments_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then

                For Each docItem As IAwardNomineeDocument In Me
                    Dim FileUploadingError As String = ""
                    ' Only documents flagged for upload are sent, so documents saved earlier are
                    ' not uploaded again.
                    If docItem.IsFileUploadRequired Then
                        FileUploadingError = ThirdPartyInterfaces.FileOperation.UploadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.AwardNominationSupportingDoc, docItem.FullFilePath, docItem.UploadSubFolder, True, docItem.ActualFileName)
                        ' Success is detected only by this text appearing in the returned string;
                        ' any other text counts as failure and leaves IsFileUploadRequired True,
                        ' so a later successful save attempts the upload again.
                        If FileUploadingError.Contains("has successfully been uploaded") Then
                            docItem.IsFileUploadRequired = False
                        Else
                            ErrorUploadingRelatedDocumentIssue.Assert(docItem, True, FileUploadingError)
                            ErrorUploadingRelatedDocumentIssue.Assert(docItem, False, FileUploadingError)
                        End If
                    End If
                Next

            End If
        End Sub

    End Class
End Namespace
