' Manages the certification collection, sending image file changes to the certification image
' store after a successful save and blocking removal of certifications that customers hold.
' AfterSave goes through each certification and uploads new small and large images or deletes
' replaced ones, depending on that certification's flags. It then records either a success issue
' or an error issue carrying the status text. RemoveItem uses the same registration count query as
' the requirements collection and leaves the item in place with a CannotDeleteCertificationIssue
' when registrations exist.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.SqlObjects
Imports CALNENIX.ThirdPartyInterfaces

Namespace CertificationInfo
<Serializable()>
Public Class Certifications
    Inherits Generated.CertificationInfo.Certifications


#Region "Constructors"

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

    Private Sub Certifications_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave

        Dim sResult As String = ""
        If SaveSuccessful Then
            For Each oCertification As ICertification In Me
                ' Reset for each certification so a status from the previous one is not reported
                ' again.
                sResult = ""
                If oCertification.IsSmallImageUpdateRequired Then
                    sResult = ImageUpdate(oCertification.SmallImageFullPath)
                End If

                If oCertification.IsLargeImageUpdateRequired Then
                    sResult = ImageUpdate(oCertification.LargeImageFullPath)
                End If

                ' Deletes use the original property value, the file name from before the edit, and
                ' are skipped when that name was empty.
                If oCertification.IsSmallImageDeleteRequired _
                    AndAlso Not String.IsNullOrEmpty(oCertification.GetOriginalPropertyValue("SmallImageFile")) Then
                    sResult = ImageUpdate(oCertification.GetOriginalPropertyValue("SmallImageFile"), True)
                End If

                If oCertification.IsLargeImageDeleteRequired _
                     AndAlso Not String.IsNullOrEmpty(oCertification.GetOriginalPropertyValue("LargeImageFile")) Then
                    sResult = ImageUpdate(oCertification.GetOriginalPropertyValue("LargeImageFile"), True)
                End If

                ' Each later operation overwrites sResult, so only the last status is checked.
                ' Example: a successful small upload followed by a failed large delete is reported
                ' as an error. When no operation ran, sResult is empty, the error issue is
                ' asserted with False, and the text is empty.
                If sResult.Contains("successful") Then
                    SuccessWhileUploadingImage.Assert(oCertification, (sResult.Length > 0), sResult)
                Else
                    ErrorWhileUploadingImageIssue.Assert(oCertification, (sResult.Length > 0), sResult)
                End If

            Next

        End If
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)

        Dim oCertification As ICertification = MyBase.Item(index)
        If oCertification.IsNewObjectFlag OrElse Not IsCertificationRegistrationsExist(oCertification) Then
            MyBase.RemoveItem(index)
        Else
            ' The item stays in the collection and the issue is recorded on that certification.
            CannotDeleteCertificationIssue.Assert(True, MyBase.Item(index))
        End If

    End Sub

#Region "Upload Download Image Operations"

    ''' <summary>
    ''' Uploads pass the full local path with True, while deletes pass only the stored file name.
    ''' The returned status text is what AfterSave checks for "successful".
    ''' </summary>
    Private Function ImageUpdate(ImageName As String, Optional IsDelete As Boolean = False) As String
        Dim sStatus As String = ""
        If IsDelete Then
            sStatus = FileOperation.DeleteFile(UploadResourceType.CertificationImagesPath, ImageName, "")
        Else
            sStatus = FileOperation.UploadFile(UploadResourceType.CertificationImagesPath, ImageName, "", True, "")
        End If
        Return sStatus
    End Function

#End Region

    Private Function IsCertificationRegistrationsExist(oCertification As ICertification) As Boolean
        Dim oRowCountRequest As New RowCountRequest("CRT_CUS_CERTIFICATION")
        oRowCountRequest.Tables.Add("CRT_CUS_CERTIFICATION", "CRT_CUS_CERTIFICATION")
        oRowCountRequest.QueryParameters.Add("CRT_CUS_CERTIFICATION", "ORG_ID", "ORG_ID", oCertification.OrganizationId)
        oRowCountRequest.QueryParameters.Add("CRT_CUS_CERTIFICATION", "ORG_UNIT_ID", "ORG_UNIT_ID", oCertification.OrganizationUnitId)
        oRowCountRequest.QueryParameters.Add("CRT_CUS_CERTIFICATION", "CERTIFICATION_CODE", "CERTIFICATION_CODE", oCertification.CertificationCode)
        Dim oResult As IQueryResult = Global.App.Execute(oRowCountRequest)
        ' True only when the query succeeds and the count in the first cell is above zero. Any
        ' failure returns False, which lets RemoveItem delete the certification.
        If oResult.Success AndAlso
                (oResult.DataSet.Tables(0).Rows.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows(0)(0) > 0) Then
            Return True
        End If
        Return False
    End Function
End Class
End Namespace
