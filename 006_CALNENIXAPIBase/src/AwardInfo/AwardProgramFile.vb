Option Explicit On

Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.Interfaces
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.Server.BusinessMessages
Imports CALNENIX.API.Core.Extensions
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Validation.Issues
Imports CALNENIX.API.Core.Validation.Responses
Imports Milerel.DataServices.AL.ActivityLibrary
Imports Milerel.DataServices.BL.BusinessLibrary


Namespace AwardInfo
''' <summary>
''' File entry of an award program. Its name, description and storage come from its application
''' resource.
''' </summary>
<Serializable()> _
  Public Class AwardProgramFile
  Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramFile

#Region " Constructors "

#Region " Deserialization "
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

    ' Insert code here to handle any custom fields added to the class that
    ' may require special handling during serialization or deserialization

  End Sub
#End Region

#Region " Overloaded - New "
  ''' <summary>
  ''' Create a new empty object.
  ''' </summary>
  ''' <remarks>For use by serialization routines.  Parent collection cannot be defined.</remarks>
  Public Sub New()
    MyBase.New()

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection, populated from a data row.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <param name="Row">Reference to data row.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Create a new empty object using the provided schema.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

#End Region

#End Region

#Region " Business Methods "

#End Region

#Region " Interfaced Properties "

#Region " Parent Overridden "

  Public Overrides ReadOnly Property FileDescription As String
    Get
      ' Without a resource, these display properties return an empty string, never Nothing.
      If ResourceInfo IsNot Nothing Then
        Return ResourceInfo.Description
      End If
      Return String.Empty
    End Get
  End Property

  Public Overrides ReadOnly Property FileName As String
    Get
      If ResourceInfo IsNot Nothing Then
        Return ResourceInfo.FileName
      End If
      Return String.Empty
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      If ResourceInfo IsNot Nothing Then
        Return ResourceInfo.UserFriendlyName
      End If
      Return String.Empty
    End Get
  End Property

  Public Overrides ReadOnly Property CanDelete As Boolean
    Get
      If Not Me.IsNewObjectFlag Then
        ' New files are always deletable. A saved file needs the base check, and its resource when
        ' one is loaded, to allow deletion.
        If Not MyBase.CanDelete OrElse (ResourceInfo IsNot Nothing AndAlso Not ResourceInfo.CanDelete) Then
          Return False
        End If
      End If

      Return True
    End Get
  End Property

#End Region

#End Region

#Region " Interfaced Methods "

#Region " Parent Overridden "
  Protected Overrides Sub BuildRow()
    MyBase.BuildRow()
    ' Every new file row gets an application resource. CreateResource keeps a resource that is
    ' already attached.
    CreateResource()
  End Sub

  Public Overrides Sub SetDefaults()
    MyBase.SetDefaults()

    ' Unlike documents, the order is always overwritten here, using the same max-plus-one rule:
    ' orders 1 and 3 give 4.
    Me.SortOrder = GetMaxSortOrder() + 1
  End Sub

  Public Overrides Sub OnFillComplete()
    MyBase.OnFillComplete()
    ' Loaded files that have a resource get Description required, matching files created through
    ' CreateResource.
    If ResourceId > 0 AndAlso ResourceInfo IsNot Nothing Then
      ResourceInfo.Required("Description") = True
    End If
  End Sub
#End Region

#End Region

#Region "Private Methods"
  Private Function GetMaxSortOrder() As Integer
    If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IAwardProgram Then
      Dim pfCol = DirectCast(ParentObject, IAwardProgram)
      Return CInt(pfCol.Files.Cast(Of Object).Select(Function(obj) obj.SortOrder).Max)
    End If
    Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_PROGRAM_FILE WHERE AWARD_ID={0} ", AwardId))
  End Function

  Private Sub CreateResource()
    Dim appResource As IApplicationResource = Me.ResourceInfo
    If appResource Is Nothing Then
      ' The resource is added as a child and its id is copied to ResourceId, which ties the file
      ' row to it. Files go under a subfolder named by AwardId. Their name is not fixed, unlike
      ' the program image.
      appResource = DirectCast(Me.Children("ResourceInfo").AddNew, IApplicationResource)
      Me.ResourceId = appResource.ResourceId
      appResource.UploadRootString = FileUploadDownload.UploadResourceType.ProgramFile.ToString
      appResource.SubFolder = AwardId
      appResource.Required("Description") = True
      appResource.SystemFlag = False
      appResource.FixedNameFlag = False
      appResource.OverridableFlag = True

    End If 'appresource
  End Sub
#End Region

End Class
End Namespace
