Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.BaseObjects
Imports CALNENIX.API.Core

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisementFiles
        Inherits Generated.AdvertisingInfo.AdvertisementFiles
        ''' <summary>
        ''' Initializes a new instance of <see cref="AdvertisementFiles">AdvertisementFiles</see>
        ''' </summary>
        ''' <param name="info">The SerializationInfo</param>
        ''' <param name="context">The StreamingContext</param>
        ''' <remarks>This deserialization constructor is required for .NET binary serialization support</remarks>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisementFiles">AdvertisementFiles</see>
        ''' </summary>
        ''' <remarks>This constructor creates a new independent (root level) collection</remarks>
        Public Sub New()
            ' Initialize the object
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisementFiles">AdvertisementFiles</see>
        ''' </summary>
        ''' <param name="OrgId">the identity of the parent organization (for an association object) or empty string (for a root collection object)</param>
        ''' <param name="OrgUnitId">the identity of the parent organization unit (for an association object) or empty string (for a root collection object)</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Initialize the object
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisementFiles">AdvertisementFiles</see>
        ''' </summary>
        ''' <param name="Name">the Member Name of the object in the parent object</param>
        ''' <param name="ParentObject">the Parent Object</param>
        ''' <remarks>This constructor creates a new dependent (aggregate) collection</remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Initialize the object
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Runs after the collection saves. Each file still flagged for upload is uploaded, using
        ''' the parent object's UniqueKey as the target. When the save failed, nothing is uploaded
        ''' and the flags stay set.
        ''' </summary>
        Private Sub ProductFiles_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                For Each obj As IAdvertisementFile In Me
                    Dim Response As String = ""
                    If obj.IsFileUploadRequired Then
                        ' The file's ParentObject must be set, because its UniqueKey is read here.
                        Response = ThirdPartyInterfaces.FileOperation.UploadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.AdvertisingInfo, obj.FilePath, (CType(obj, IBusinessObject)).ParentObject.UniqueKey, True, "")
                        ' Success is recognised only by this text in the response. Any other
                        ' response, including an empty one, leaves IsFileUploadRequired True, so
                        ' the upload is tried again after the next successful save.
                        If Response.Contains("has successfully been uploaded") Then
                            obj.IsFileUploadRequired = False
                        Else
                            Base.CustomerInfo.ErrorUploadingRelatedDocumentIssue.Assert(obj, True, Response)
                            Base.CustomerInfo.ErrorUploadingRelatedDocumentIssue.Assert(obj, False, Response)
                        End If
                    End If
                Next obj
            End If
        End Sub

    End Class
End Namespace
