' Removes and uploads activity documents in step with their owning activity. When an item is
' removed, its DocumentDescription and CustomerActivityId are handed to SetFilesToDelete on the
' parent activity's container before the item leaves the list. After a successful save, each
' document still flagged IsFileUploadRequired is uploaded through FileOperation, and the flag is
' cleared only when the returned message reports success.
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.ThirdPartyInterfaces

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerActivityDocuments
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerActivityDocuments

#Region " Variables "
    Private _DocumentsToDelete As Hashtable = Nothing
#End Region

#Region " Constructors and Dispose "

    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

#End Region

#Region " Overrides "

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is ICustomerActivity Then
        If Me.ParentObject.Container IsNot Nothing Then
          ' The item is read before MyBase.RemoveItem runs, because afterwards the index no longer
          ' refers to it. The DirectCast throws if the container is not an ICustomerActivities.
          DirectCast(Me.ParentObject.Container, ICustomerActivities).SetFilesToDelete(Me(index).DocumentDescription, Me(index).CustomerActivityId)
        End If
      End If
      MyBase.RemoveItem(index)
    End Sub

#End Region

#Region " Private methods "

    Private Sub CustomerActivityDocuments_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
      If SaveSuccessful Then
        For Each Doc As ICustomerActivityDocument In Me
          Dim uploadResult As String = ""
          If Doc.IsFileUploadRequired Then
            uploadResult = FileOperation.UploadFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.Document, Doc.DocumentUploadPath, Doc.CustomerActivityId, True, "")
            ' Success is judged only by this phrase in the returned text. Any other message keeps
            ' the flag set, so the next successful save tries the upload again.
            If uploadResult.Contains("has successfully been uploaded") Then
              Doc.IsFileUploadRequired = False
            Else
              ErrorUploadingActivityDocumentIssue.Assert(Doc, True, uploadResult)
              ErrorUploadingActivityDocumentIssue.Assert(Doc, False, uploadResult)
            End If
          End If
        Next

      End If
    End Sub

#End Region

  End Class
End Namespace
