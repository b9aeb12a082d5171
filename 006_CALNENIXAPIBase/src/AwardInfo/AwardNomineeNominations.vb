' Queues uploaded supporting-document files for deletion and deletes them once the nomination
' collection has saved successfully. SetDeletableFiles records each file as a "file|subfolder"
' entry. When the AfterSave handler reaches the first item flagged
' IsRelatedDocumentDeleteRequired, it tries to delete every queued entry and keeps only the
' entries whose deletion returned an error. Flags are cleared only when no deletion failed, so
' failed files stay queued and flagged for a later successful save.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.DataServices
Imports CALNENIX.API.Extensions
Imports CALNENIX.API.AwardInfo

Namespace AwardInfo

    <Serializable()>
    Public Class AwardNomineeNominations
        Inherits API.Generated.AwardInfo.AwardNomineeNominations

        ''' <summary>
        ''' Entries are "file|subfolder" strings added by SetDeletableFiles and read in AfterSave.
        ''' </summary>
        Private _DeletableFiles As ArrayList = New ArrayList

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

        Public Overrides Sub SetDeletableFiles(ActualFileName As String, UploadSubFolder As String)
            ' Neither part may contain "|", since AfterSave splits on it and uses only the first
            ' two pieces.
            _DeletableFiles.Add(ActualFileName & "|" & UploadSubFolder)
        End Sub

        ''' <summary>
        ''' Runs after each save; an unsuccessful save leaves both the queue and the flags
        ''' untouched.
        ''' </summary>
        Private Sub AwardNomineeNominations_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave

            Dim FileDeletionError As String = String.Empty

            If SaveSuccessful Then

                Dim DeletionAttempted As Boolean = False

                For Each NomineeNominationItem As IAwardNomineeNomination In Me

                    ' Only nominations flagged by a document removal trigger deletion of the
                    ' queued files.
                    If NomineeNominationItem.IsRelatedDocumentDeleteRequired Then

                        ' The queue belongs to the whole collection, so it is processed only once
                        ' per save, even when several items are flagged.
                        If Not DeletionAttempted Then

                            DeletionAttempted = True
                            Dim RemainingFiles As ArrayList = New ArrayList

                            For Each arrNomineeDocumentItem As String In _DeletableFiles

                                Dim arrNomineeDocumentItemList() As String = arrNomineeDocumentItem.Split("|"c)
                                Dim ItemDeletionError As String = ThirdPartyInterfaces.FileOperation.DeleteFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.AwardNominationSupportingDoc, arrNomineeDocumentItemList(0), arrNomineeDocumentItemList(1))

                                ' An empty string from DeleteFile means the deletion succeeded.
                                If ItemDeletionError <> "" Then
                                    FileDeletionError &= ItemDeletionError & Environment.NewLine
                                    RemainingFiles.Add(arrNomineeDocumentItem)
                                End If

                            Next

                            ' Replacing the queue keeps only the failed entries: with a.pdf and
                            ' b.pdf queued and only b.pdf failing, the queue becomes just b.pdf's
                            ' entry.
                            _DeletableFiles = RemainingFiles

                        End If

                        ' FileDeletionError covers the whole pass, so a single failure leaves the
                        ' flag set on every flagged item, not just the first.
                        If FileDeletionError = "" Then
                            NomineeNominationItem.IsRelatedDocumentDeleteRequired = False
                        End If

                    End If

                Next

            End If

        End Sub

    End Class
End Namespace
