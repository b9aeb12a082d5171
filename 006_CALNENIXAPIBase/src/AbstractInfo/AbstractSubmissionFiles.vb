' Keeps stored submission files in step with the collection. Removing an item hands the file name
' it was loaded with to the parent submission's FileNamesToDelete. After a successful save, each
' item flagged for upload has its old stored file deleted, and the new file is uploaded into a
' folder built from the call code, submission type code and submission id.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports System.Runtime.Serialization
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.ThirdPartyInterfaces

Namespace AbstractInfo

    <Serializable()> _
    Public Class AbstractSubmissionFiles
        Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionFiles

#Region " Constructors "
        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Sub New()
            MyBase.new()
        End Sub

        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

#End Region
        ''' <summary>
        ''' The original file name is read before the base removal, because afterwards index points
        ''' at a different item or past the end.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim lOldFileName As String = String.Empty

            If Me(index).GetOriginalPropertyValue("FileName") IsNot Nothing Then
                lOldFileName = Me(index).GetOriginalPropertyValue("FileName").ToString
            End If

            MyBase.RemoveItem(index)

            ' Nothing is queued when the item had no original file name or the parent is not an
            ' IAbstractSubmission.
            If lOldFileName.Length > 0 AndAlso TypeOf Me.ParentObject Is CALNENIX.API.AbstractInfo.IAbstractSubmission Then
                DirectCast(Me.ParentObject, CALNENIX.API.AbstractInfo.IAbstractSubmission).FileNamesToDelete(lOldFileName)
            End If
        End Sub

#Region " Event Handlers "

        ''' <summary>
        ''' Runs only when the save succeeded, so files are never touched for a failed save.
        ''' </summary>
        Private Sub AbstractSubmissionFiles_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If (SaveSuccessful) Then
                For Each lItem As CALNENIX.API.AbstractInfo.IAbstractSubmissionFile In Me
                    Dim lResult As String = ""

                    If lItem.IsFileUploadRequired Then
                        ' The flag is cleared before the upload whatever the result, so a failed
                        ' upload is not tried again on the next save.
                        lItem.IsFileUploadRequired = False

                        If lItem.GetOriginalPropertyValue("FileName") IsNot Nothing Then
                            lResult = FileOperation.DeleteFile(UploadResourceType.AbstractSubmissionFile, lItem.GetOriginalPropertyValue("FileName").ToString, lItem.AbstractSubmissionInfo.AbstractCallCode + "\" + lItem.AbstractSubmissionInfo.SubmissionTypeCode + "\" + lItem.AbstractSubmissionId.ToString)
                        End If

                        lResult = FileOperation.UploadFile(UploadResourceType.AbstractSubmissionFile, lItem.FilePath, lItem.AbstractSubmissionInfo.AbstractCallCode + "\" + lItem.AbstractSubmissionInfo.SubmissionTypeCode + "\" + lItem.AbstractSubmissionId.ToString, True, "")

                        ' Success is recognised only by this phrase in the returned text; any
                        ' other text raises the upload issue, carrying that text.
                        If Not lResult.Contains("has successfully been uploaded") Then
                            ' log it 
                            ErrorUploadingRelatedDocumentIssue.Assert(lItem, True, lResult)
                            ErrorUploadingRelatedDocumentIssue.Assert(lItem, False, lResult)
                        End If
                    End If
                Next
            End If
        End Sub
#End Region
    End Class
End Namespace
