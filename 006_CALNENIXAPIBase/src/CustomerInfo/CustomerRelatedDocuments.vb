' Uploads pending files for related documents once a save has succeeded. The AfterSave handler
' visits every document in the list and uploads only those flagged IsFileUploadRequired.
' COMMITTEEMINUTES documents go to the customer image path and all others to the customer private
' path, named after the master and sub customer ids. Success is judged from the text of the
' returned message. On success the flag is cleared; on failure the flag is left set and an upload
' issue is asserted.
Option Explicit On
Option Strict On

Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.ThirdPartyInterfaces

Namespace CustomerInfo

    <System.Serializable()> _
    Public Class CustomerRelatedDocuments
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerRelatedDocuments

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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
        ''' A failed save uploads nothing and leaves every flag as it was.
        ''' </summary>
        Private Sub CustomerRelatedDocuments_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                Dim result As String
                For Each customerRelatedDocument As ICustomerRelatedDocument In Me
                    result = ""
                    If customerRelatedDocument.IsFileUploadRequired Then
                        If customerRelatedDocument.RelatedDocumentCodeString = "COMMITTEEMINUTES" Then
                            ' The target name joins the master id, a hyphen and the sub id, so
                            ' master "000123" with sub 0 becomes "000123-0".
                            result = CALNENIX.ThirdPartyInterfaces.FileOperation.UploadFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.CustomerDataImagePath,
                                                                                     customerRelatedDocument.RelatedDocumentPath,
                                                                                     customerRelatedDocument.MasterCustomerId & "-" & customerRelatedDocument.SubCustomerId.ToString,
                                                                                     True,
                                                                                     "")
                        Else
                            result = CALNENIX.ThirdPartyInterfaces.FileOperation.UploadFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.CustomerDataPrivatePath,
                                                                                     customerRelatedDocument.RelatedDocumentPath,
                                                                                     customerRelatedDocument.MasterCustomerId & "-" & customerRelatedDocument.SubCustomerId.ToString,
                                                                                     True,
                                                                                     "")
                        End If

                        ' Only this exact, case-sensitive phrase counts as success; any other
                        ' message, including an empty one, is treated as a failure.
                        If result.Contains("has successfully been uploaded") Then
                            customerRelatedDocument.IsFileUploadRequired = False
                        Else
                            ' The issue is asserted twice, once with True and once with False as
                            ' its second argument, both carrying the returned message.
                            ' IsFileUploadRequired stays set, so the document is picked up again
                            ' after the next successful save.
                            Call ErrorUploadingRelatedDocumentIssue.Assert(customerRelatedDocument, True, result)
                            Call ErrorUploadingRelatedDocumentIssue.Assert(customerRelatedDocument, False, result)
                        End If

                    End If
                Next
            End If
        End Sub

    End Class

End Namespace
