' Manages a collection of procurements, with file handling after save and bulk approval. After a
' successful save, AfterSave goes through every item, uploads pending files and deletes images
' that are flagged or belong to deleted items. ProcessApproval loads each requested procurement by
' id and sets its approval and receipt flags according to the option string. It then saves, which
' in turn triggers the file handling in AfterSave.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.ThirdPartyInterfaces
Imports CALNENIX.API.BusinessInterfaceDB

Namespace FundRaisingInfo
    <Serializable()> _
    Public Class FundRaisingProcurements
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProcurements

        ''' <summary>
        ''' Handles the case where the view objects need to be deserialized
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ' Specifies the objects that should be loaded for organization unit obtained by user.[Do not remove this Sub]
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Files are touched only after a successful save.
        ''' </summary>
        Private Sub FundRaisingProcurements_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                For Each objFundRaisingProcurement As IFundRaisingProcurement In Me
                    Dim message As String = ""

                    If objFundRaisingProcurement.IsFileUploadRequired Then
                        message = FileOperation.UploadFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.FRProcurement, objFundRaisingProcurement.FilePath, objFundRaisingProcurement.UniqueKey, True)

                        ' Success is judged by this phrase in the returned message. Clearing the
                        ' flag and path keeps a later save from uploading the same file again.
                        If message.Contains("has successfully been uploaded") Then
                            objFundRaisingProcurement.IsFileUploadRequired = False
                            objFundRaisingProcurement.FilePath = ""
                        Else
                            ' On failure the flag and path stay set, so the next successful save
                            ' tries the upload again.
                            CustomerInfo.ErrorUploadingRelatedDocumentIssue.Assert(objFundRaisingProcurement, True, message)

                            CustomerInfo.ErrorUploadingRelatedDocumentIssue.Assert(objFundRaisingProcurement, False, message)
                        End If
                    End If
                    ' A delete also runs for items in the Deleted state. The flag and the name are
                    ' cleared whatever message DeleteFile returns.
                    If objFundRaisingProcurement.IsImageFileDeleteRequired OrElse objFundRaisingProcurement.ObjectState = Enumerations.BusinessObjectState.Deleted Then
                        message = FileOperation.DeleteFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.FRProcurement, objFundRaisingProcurement.ImageNameToDelete.ToString, objFundRaisingProcurement.UniqueKey)

                        objFundRaisingProcurement.IsImageFileDeleteRequired = False
                        objFundRaisingProcurement.ImageNameToDelete = ""
                    End If

                Next
            End If
        End Sub
        Public Overrides Sub ProcessApproval(ByVal ProcessOption As String, ByVal ProcurementIdArray As System.Collections.ArrayList)
            ' The filter is reset before the loop and after each id, so each Fill is narrowed to
            ' exactly one procurement.
            Me.Filter.Reset()
            Dim EachProcurmentId As Long
            Dim objFundRaisingProcurement As IFundRaisingProcurement
            For Each EachProcurmentId In ProcurementIdArray

                ' Ids of zero or less are skipped.
                If EachProcurmentId > 0 Then
                    Me.Filter.Add("FundRaisingProcurementId", EachProcurmentId)
                    MyBase.Fill(True, True, True)
                    objFundRaisingProcurement = CType(Me.FindObject("FundRaisingProcurementId", EachProcurmentId), IFundRaisingProcurement)
                    ' RECEIVE sets AutoCreateReceipt, APPROVE sets ApprovedFlag, and
                    ' APPROVEANDRECEIVE sets both. Any other string, including a different letter
                    ' case, and any id that is not found leave the item unchanged.
                    If objFundRaisingProcurement IsNot Nothing AndAlso ProcessOption = "RECEIVE" Then
                        objFundRaisingProcurement.AutoCreateReceipt = True
                    ElseIf objFundRaisingProcurement IsNot Nothing AndAlso ProcessOption = "APPROVE" Then
                        objFundRaisingProcurement.ApprovedFlag = True
                    ElseIf objFundRaisingProcurement IsNot Nothing AndAlso ProcessOption = "APPROVEANDRECEIVE" Then
                        objFundRaisingProcurement.ApprovedFlag = True
                        objFundRaisingProcurement.AutoCreateReceipt = True
                    End If
                    Me.Filter.Reset()

                End If
            Next
            ' A save happens only when something was loaded and changed. An array holding only 0
            ' therefore causes no save.
            If Me.Count > 0 And Me.IsDirty Then
                Me.Save()
            End If


        End Sub

    End Class

End Namespace
