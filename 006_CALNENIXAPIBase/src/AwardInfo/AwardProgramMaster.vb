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
Imports Milerel.DataServices.BL.BusinessLibrary

Namespace AwardInfo
''' <summary>
''' Award program master record. It holds the program's details, passes its active and web flags
''' down to them, and owns the program image.
''' </summary>
<Serializable()> _
Public Class AwardProgramMaster
  Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramMaster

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
  ''' <summary>
  ''' Validate this object, issuing any necessary messages and updating state flags.
  ''' </summary>
  ''' <remarks>
  ''' <table>
  ''' <th><u>Validation Issues Returned</u></th>
  ''' <tr>InvalidAwardProgramMasterIssue: Award does not have at least one detail</tr>
  ''' </table>
  ''' </remarks>
  Public Overrides Sub Validate()
    MyBase.Validate()
    ' A program must have at least one detail unless IgnoreDetailsValidation is set. A Details
    ' collection of Nothing counts as empty.
    InvalidAwardProgramMasterIssue.Assert(Not IgnoreDetailsValidation AndAlso If(Me.Details Is Nothing OrElse Me.Details.Count = 0, True, False), Me)
  End Sub
#End Region

#Region " Interfaced Methods "

#Region " Parent Overridden "

  ''' <summary>
  ''' Adds the Image to ResourceInfo for an Award Tile.
  ''' </summary>
  ''' <remarks>Adds or updates an Image</remarks>
  Public Overrides Sub AddImageResource(ByVal FilePath As String)
    Dim appResource As IApplicationResource = Me.ResourceInfo
    ' A resource with id 0 counts as missing. The image is stored under a subfolder and file name
    ' taken from AwardProgramId; for example, program 42 gives 42.png in folder 42.
    If appResource Is Nothing OrElse appResource.ResourceId = 0 Then
      appResource = DirectCast(Me.Children("ResourceInfo").AddNew, IApplicationResource)
      Me.ResourceId = appResource.ResourceId
      appResource.UploadRootString = FileUploadDownload.UploadResourceType.ProgramFile.ToString
      Me.ResourceInfo.SubFolder = AwardProgramId
      Me.ResourceInfo.FileName = String.Format("{0}.png", AwardProgramId)
      appResource.SystemFlag = False
      appResource.FixedNameFlag = True
      appResource.OverridableFlag = True
      appResource.ResourceTypeCodeString = "IMAGE"
    End If
    ' These lines run for new and existing resources alike. Replacing the image only changes the
    ' local path, and the resize code is always reset to 250X250.
    Me.ImageResizeCode = "250X250"
    appResource.FullLocalPath = FilePath
    appResource.ImageResizeCodeString = ImageResizeCode


  End Sub

  ''' <summary>
  ''' Deletes the Image from ResourceInfo File for an Award Tile.
  ''' </summary>
  ''' <remarks>Deletes the Image</remarks>
  Overrides Sub DeleteImageResource()
    If ResourceInfo IsNot Nothing Then
      ResourceInfo.SystemFlag = False
      Me.Children("ResourceInfo").RemoveAll()
      ' ResourceId goes back to 0 so that the next AddImageResource creates a new resource.
      Me.ResourceId = 0
    End If
  End Sub

  ''' <summary>
  ''' Activates or deactivates the object.
  ''' </summary>
  ''' <value>Pass <see langword="true"/> to activate, <see langword="false"/> to deactivate.  
  ''' If setting value to <see langword="false"/>, child objects that are dependent on the object will be deactivated as well.</value>
  ''' <remarks>
  ''' <table>
  ''' <th><u>Validation Issues Returned</u></th>
  ''' <tr>AwardMasterFlagChangeYesNoIssueBase : Setting ActiveFlag to false requires deactivating child objects, requiring user approval.</tr>
  ''' </table>
  ''' </remarks>
  Overrides Property ActiveFlag As Boolean
    Get
      Return MyBase.ActiveFlag
    End Get
    Set(ByVal value As Boolean)
      Dim key As String = String.Empty

      ' Any issue left from an earlier set is cleared first, so only the current change can raise
      ' it.
      AwardMasterFlagChangeYesNoIssueBase.Assert(False, Me, "ActiveFlag")

      ' Only switching an active program off while at least one detail is still active needs the
      ' user's answer. Until that answer arrives, the issue stays raised and the value is not
      ' changed.
      If Not value AndAlso MyBase.ActiveFlag AndAlso Me.Details.Cast(Of Object).Where(Function(o) o.ActiveFlag = True).Select(Function(o) o).Count > 0 Then


        AwardMasterFlagChangeYesNoIssueBase.Assert(True, Me, "ActiveFlag")
        key = AwardMasterFlagChangeYesNoIssueBase.GetKey(Me, "ActiveFlag")

        'determine user response
        If ValidationIssues(key).Responded Then

          ' Yes sets every detail and then the program to the new value. No leaves both unchanged.
          ' The setter therefore runs twice: once to raise the question and once after the
          ' response.
          If ValidationIssues(key).Response.StandardResponseValue = StandardResponseEnum.Yes Then

            'deactivate all children if we are setting this object to deactive along with any changes made to the object itself
            For Each child As IAwardProgram In Me.Details
              child.ActiveFlag = value
            Next

            'set this property to the new value which will drive the call to Save() to apply the changes to this object and child objects
            MyBase.ActiveFlag = value
          End If

          'remove the issue no matter which response was selected.  If the response was No, then go through normal edit/validation processes
          Me.ValidationIssues.Remove(key)

        End If

      Else
        MyBase.ActiveFlag = value
      End If

      ' Notifies even when nothing changed, so bound views reread the stored value after a refused
      ' or pending change.
      Me.NotifyPropertyChanged("ActiveFlag")

    End Set
  End Property

  Public Overrides Property WebEnabledFlag As Boolean
    Get
      Return MyBase.WebEnabledFlag
    End Get
    Set(ByVal value As Boolean)
      Dim key As String = String.Empty
      AwardMasterFlagChangeYesNoIssueBase.Assert(False, Me, "WebEnabledFlag")

      ' Same flow as ActiveFlag, applied to web access. Turning it off while any detail is still
      ' web enabled asks first, and Yes turns it off on every detail.
      If Not value AndAlso MyBase.WebEnabledFlag AndAlso Me.Details.Cast(Of Object).Where(Function(o) o.WebEnabledFlag = True).Select(Function(o) o).Count > 0 Then

        AwardMasterFlagChangeYesNoIssueBase.Assert(True, Me, "WebEnabledFlag")
        key = AwardMasterFlagChangeYesNoIssueBase.GetKey(Me, "WebEnabledFlag")

        'determine user response
        If ValidationIssues(key).Responded Then

          If ValidationIssues(key).Response.StandardResponseValue = StandardResponseEnum.Yes Then

            'deactivate all children if we are setting this object to deactive along with any changes made to the object itself
            For Each child As IAwardProgram In Details
              child.WebEnabledFlag = value
            Next

            'set this property to the new value which will drive the call to Save() to apply the changes to this object and child objects
            MyBase.WebEnabledFlag = value
          End If

          'remove the issue no matter which response was selected.  If the response was No, then go through normal edit/validation processes
          Me.ValidationIssues.Remove(key)

        End If

      Else

        MyBase.WebEnabledFlag = value
      End If

      Me.NotifyPropertyChanged("WebEnabledFlag")

    End Set
  End Property

  Public Overrides Property ImageResizeCode As String
    Get
      Return MyBase.ImageResizeCode
    End Get
    Set(value As String)
      MyBase.ImageResizeCode = value
    End Set
  End Property

#End Region

#End Region


End Class
End Namespace
