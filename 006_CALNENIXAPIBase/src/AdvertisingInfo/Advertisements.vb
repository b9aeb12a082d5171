Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.BaseObjects
Imports CALNENIX.API.Core

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class Advertisements
        Inherits Generated.AdvertisingInfo.Advertisements
        ''' <summary>
        ''' Initializes a new instance of <see cref="Advertisements">Advertisements</see>
        ''' </summary>
        ''' <param name="info">The SerializationInfo</param>
        ''' <param name="context">The StreamingContext</param>
        ''' <remarks>This deserialization constructor is required for .NET binary serialization support</remarks>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="Advertisements">Advertisements</see>
        ''' </summary>
        ''' <remarks>This constructor creates a new independent (root level) collection</remarks>
        Public Sub New()
            ' Initialize the object
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="Advertisements">Advertisements</see>
        ''' </summary>
        ''' <param name="OrgId">the identity of the parent organization (for an association object) or empty string (for a root collection object)</param>
        ''' <param name="OrgUnitId">the identity of the parent organization unit (for an association object) or empty string (for a root collection object)</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Initialize the object
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="Advertisements">Advertisements</see>
        ''' </summary>
        ''' <param name="Name">the Member Name of the object in the parent object</param>
        ''' <param name="ParentObject">the Parent Object</param>
        ''' <remarks>This constructor creates a new dependent (aggregate) collection</remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Initialize the object
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Runs after the collection saves. It deletes the server-side files of advertisements that
        ''' asked for it. When the save failed, no file is deleted and every flag stays set.
        ''' </summary>
        Private Sub Advertisments_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                For Each obj As IAdvertisement In Me
                    If obj.IsAdvertisementFileDeleteRequired Then
                        ' The flag is cleared only when the delete reports success. A failed
                        ' delete stays flagged and is tried again after the next successful save.
                        obj.IsAdvertisementFileDeleteRequired = Not obj.DeleteServerSideAdvertisemetFile()
                    End If
                Next obj
            End If
        End Sub

    End Class
End Namespace
