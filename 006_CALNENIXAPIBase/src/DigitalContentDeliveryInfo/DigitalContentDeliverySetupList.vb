' Extends the generated list of delivery setups so stored files follow the rows. Removing a saved
' row queues its product id and file name. A successful save first deletes the queued files
' through FileOperation, then uploads the file of every FILE setup still flagged for upload. A
' list reset drops the queue, so files of rows removed before a refill are not deleted.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.ThirdPartyInterfaces

Namespace DigitalContentDeliveryInfo

  <Serializable()>
  Public Class DigitalContentDeliverySetupList
    Inherits CALNENIX.API.Generated.DigitalContentDeliveryInfo.DigitalContentDeliverySetupList

    Private _deletedFilesList As ArrayList

#Region " Constructors "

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

#End Region


    ''' <summary>
    ''' Only rows already saved have a stored file to delete; new rows and out-of-range indexes are
    ''' not queued, and the base removal still runs.
    ''' </summary>
    Protected Overrides Sub RemoveItem(index As Integer)

      If Me.Count > index Then
        If Not Me(index).IsNewObjectFlag Then
          If _deletedFilesList Is Nothing Then _deletedFilesList = New ArrayList
          _deletedFilesList.Add(New Tuple(Of Long, String)(Me(index).ProductId, Me(index).FileName))
        End If
      End If

      MyBase.RemoveItem(index)
    End Sub

    ''' <summary>
    ''' The product id as text and the file name identify each stored file. The queue is cleared
    ''' only after every deletion completes; an exception stops the loop and leaves the queue in
    ''' place.
    ''' </summary>
    Public Overrides Sub RemoveDeletedFiles()
      Try
        If Not _deletedFilesList Is Nothing Then
          For Each item As Tuple(Of Long, String) In _deletedFilesList
            FileOperation.DeleteFile(UploadResourceType.DigitalDelivery, item.Item2, item.Item1.ToString)
          Next
          _deletedFilesList = Nothing
        End If
      Catch ex As Exception
      End Try
    End Sub



#Region " Event Handlers "

    Private Sub FillCompleted(sender As Object, e As ComponentModel.ListChangedEventArgs) Handles MyBase.ListChanged
      If e.ListChangedType = System.ComponentModel.ListChangedType.Reset Then
        _deletedFilesList = Nothing
      End If
    End Sub

    ''' <summary>
    ''' The upload is keyed by the parent object's UniqueKey and counts as done only when the reply
    ''' contains the success phrase; the flag is then cleared so later saves skip it. Any other
    ''' reply or exception raises the upload error issue on that setup with the text.
    ''' </summary>
    Private Sub DigitalContentDeliverySetupList_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
      If SaveSuccessful Then
        RemoveDeletedFiles()

        For Each setup As IDigitalContentDeliverySetup In Me

          Dim response As String = ""

          If setup.ContentSourceCodeString.Equals("FILE") AndAlso setup.IsFileUploadRequired Then
            Try
              response = FileOperation.UploadFile(UploadResourceType.DigitalDelivery, setup.FilePath, DirectCast(setup, IBusinessObject).ParentObject.UniqueKey, True, "")

              If response.Contains("has successfully been uploaded") Then
                setup.IsFileUploadRequired = False
              Else
                ProductInfo.ErrorUploadingRelatedDocumentIssue.Assert(setup, True, response)
              End If

            Catch ex As Exception
              ProductInfo.ErrorUploadingRelatedDocumentIssue.Assert(setup, True, ex.Message)
            End Try
          End If
        Next

      End If
    End Sub

#End Region

  End Class

End Namespace
