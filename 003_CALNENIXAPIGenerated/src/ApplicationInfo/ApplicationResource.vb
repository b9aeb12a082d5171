' Wraps one application resource record as a business object, with the stored fields reached
' through the base class's Getter and Setter by field name. A second group of values (upload type,
' image flag, local path, image size limits, copy source) lives in plain Friend fields that other
' code in this assembly fills, so those values never pass through Getter or Setter. The
' file-handling methods all throw NotImplementedException here, so they only work on a class that
' overrides them. The shared PropertyDescriptors gives the bindable properties in the order of the
' stored field list.
Imports System.ComponentModel
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace ApplicationInfo

   <Serializable>
   <Description("Application Resource")>
   Public Class ApplicationResource
      Inherits BusinessObject
      Implements IApplicationResource

      Sub New()
         MyBase.New()
      End Sub

      Sub New(Container As IBusinessObjectCollection)
         ' Passing Nothing for the row ties the object to Container without an existing DataRow,
         ' unlike the next overload, which wraps a row that is already loaded.
         MyBase.New(Container, Nothing)
      End Sub
      Sub New(Container As IBusinessObjectCollection, Row As DataRow)
         MyBase.New(Container, Row)
      End Sub
      Sub New(Schema As ISchema)
         MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor, used when a serialized instance is rebuilt; restoring its
      ''' state is left entirely to BusinessObject.
      ''' </summary>
      Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub

      Public Overrides ReadOnly Property ContainerType As Type
         Get
            ' Tells the base which collection type holds these objects, so code that works from an
            ' item can reach its container type.
            Return GetType(ApplicationResources)
         End Get
      End Property

      Public Overridable Property ResourceId As String Implements IApplicationResource.ResourceId
         Get
            ' The string key must match a schema property name exactly; a misspelling compiles and
            ' fails only when the getter runs.
            Return Getter("ResourceId")
         End Get
         Set(value As String)
            Setter("ResourceId", value)
         End Set
      End Property

      Public Overridable Property FileName As String Implements IApplicationResource.FileName
         Get
            Return Getter("FileName")
         End Get
         Set(value As String)
            Setter("FileName", value)
         End Set
      End Property

      Public Overridable Property UploadRoot As ICode Implements IApplicationResource.UploadRoot
         Get
            ' The code is held as an ICode object; UploadRootString below is the text view of this
            ' same stored field.
            Return Getter("UploadRoot")
         End Get
         Set(value As ICode)
            Setter("UploadRoot", value)
         End Set
      End Property
      Public Property UploadRootString As String Implements IApplicationResource.UploadRootString
         Get
            ' Reads the same field as UploadRoot but passes True to Getter, so the String and
            ' ICode properties share one stored value and can never disagree.
            Return Getter("UploadRoot", True)
         End Get
         Set(value As String)
            ' The text is not stored directly: it is looked up through the current UploadRoot's
            ' List, turned into a code object and assigned through the UploadRoot setter, so it
            ' goes through the same Setter path as a direct ICode assignment.
            UploadRoot = UploadRoot.List(value).ToCodeObject()
         End Set
      End Property

      Public Overridable Property Subfolder As String Implements IApplicationResource.Subfolder
         Get
            Return Getter("Subfolder")
         End Get
         Set(value As String)
            Setter("Subfolder", value)
         End Set
      End Property

      Public Overridable Property ResourceTypeCode As ICode Implements IApplicationResource.ResourceTypeCode
         Get
            Return Getter("ResourceTypeCode")
         End Get
         Set(value As ICode)
            Setter("ResourceTypeCode", value)
         End Set
      End Property
      Public Property ResourceTypeCodeString As String Implements IApplicationResource.ResourceTypeCodeString
         Get
            Return Getter("ResourceTypeCode", True)
         End Get
         Set(value As String)
            ' Same lookup-then-assign pattern as UploadRootString, aimed at ResourceTypeCode.
            ResourceTypeCode = ResourceTypeCode.List(value).ToCodeObject()
         End Set
      End Property

      Public Overridable Property Description As String Implements IApplicationResource.Description
         Get
            Return Getter("Description")
         End Get
         Set(value As String)
            Setter("Description", value)
         End Set
      End Property

      Public Overridable Property SystemFlag As Boolean Implements IApplicationResource.SystemFlag
         Get
            ' Boolean flags use the same name-keyed Getter as the string fields; the conversion to
            ' Boolean happens on return.
            Return Getter("SystemFlag")
         End Get
         Set(value As Boolean)
            Setter("SystemFlag", value)
         End Set
      End Property

      Public Overridable Property OverridableFlag As Boolean Implements IApplicationResource.OverridableFlag
         Get
            Return Getter("OverridableFlag")
         End Get
         Set(value As Boolean)
            Setter("OverridableFlag", value)
         End Set
      End Property

      Public Overridable Property UserFriendlyName As String Implements IApplicationResource.UserFriendlyName
         Get
            Return Getter("UserFriendlyName")
         End Get
         Set(value As String)
            Setter("UserFriendlyName", value)
         End Set
      End Property

      Public Overridable Property TooltipText As String Implements IApplicationResource.TooltipText
         Get
            Return Getter("TooltipText")
         End Get
         Set(value As String)
            Setter("TooltipText", value)
         End Set
      End Property

      Public Overridable Property ImageResizeCode As ICode Implements IApplicationResource.ImageResizeCode
         Get
            Return Getter("ImageResizeCode")
         End Get
         Set(value As ICode)
            Setter("ImageResizeCode", value)
         End Set
      End Property
      Public Property ImageResizeCodeString As String Implements IApplicationResource.ImageResizeCodeString
         Get
            Return Getter("ImageResizeCode", True)
         End Get
         Set(value As String)
            ' Same lookup-then-assign pattern as UploadRootString, aimed at ImageResizeCode.
            ImageResizeCode = ImageResizeCode.List(value).ToCodeObject()
         End Set
      End Property

      Public Overridable Property Command As String Implements IApplicationResource.Command
         Get
            Return Getter("Command")
         End Get
         Set(value As String)
            Setter("Command", value)
         End Set
      End Property

      Public Overridable ReadOnly Property AddedBy As String Implements IApplicationResource.AddedBy
         Get
            ' The audit properties have no setter, so they only show values already present in the
            ' underlying storage.
            Return Getter("AddedBy")
         End Get
      End Property

      Public Overridable ReadOnly Property AddedOn As Date Implements IApplicationResource.AddedOn
         Get
            Return Getter("AddedOn")
         End Get
      End Property

      Public Overridable ReadOnly Property ChangedBy As String Implements IApplicationResource.ChangedBy
         Get
            Return Getter("ChangedBy")
         End Get
      End Property

      Public Overridable ReadOnly Property ChangedOn As Date Implements IApplicationResource.ChangedOn
         Get
            Return Getter("ChangedOn")
         End Get
      End Property

      Public Overridable ReadOnly Property ConcurrencyId As String Implements IApplicationResource.ConcurrencyId
         Get
            ' Exposed as String here, whatever type the stored value has.
            Return Getter("ConcurrencyId")
         End Get
      End Property

      ''' <summary>
      ''' This and the Friend fields below are not in the name-keyed storage and are missing from
      ''' the PropertyDescriptors list; only code in this assembly can assign them.
      ''' </summary>
      Friend _UploadResourceTypeEnum As UploadResourceType
      Public Overridable ReadOnly Property UploadResourceTypeEnum As UploadResourceType Implements IApplicationResource.UploadResourceTypeEnum
         Get
            Return _UploadResourceTypeEnum
         End Get
      End Property

      Friend _IsImageResource As Boolean
      Public Overridable ReadOnly Property IsImageResource As Boolean Implements IApplicationResource.IsImageResource
         Get
            Return _IsImageResource
         End Get
      End Property

      ''' <summary>
      ''' Starts as String.Empty, so a new instance reads as an empty path rather than Nothing until
      ''' a caller sets it.
      ''' </summary>
      Friend _FullLocalPath As String = String.Empty
      Public Overridable Property FullLocalPath As String Implements IApplicationResource.FullLocalPath
         Get
            Return _FullLocalPath
         End Get
         Set(value As String)
            _FullLocalPath = value
         End Set
      End Property

      Friend _ImageHeight As Integer
      ''' <summary>
      ''' Read-only to callers outside the assembly; the value stays 0 until assembly code writes
      ''' _ImageHeight.
      ''' </summary>
      Public Overridable ReadOnly Property ImageHeight As Integer Implements IApplicationResource.ImageHeight
         Get
            Return _ImageHeight
         End Get
      End Property

      Friend _ImageWidth As Integer
      Public Overridable ReadOnly Property ImageWidth As Integer Implements IApplicationResource.ImageWidth
         Get
            Return _ImageWidth
         End Get
      End Property

      Friend _MaxImageHeight As Integer
      ''' <summary>
      ''' Plain field with no validation; 0 is the default until a caller sets a limit.
      ''' </summary>
      Public Overridable Property MaxImageHeight As Integer Implements IApplicationResource.MaxImageHeight
         Get
            Return _MaxImageHeight
         End Get
         Set(value As Integer)
            _MaxImageHeight = value
         End Set
      End Property

      Friend _MaxImageWidth As Integer
      Public Overridable Property MaxImageWidth As Integer Implements IApplicationResource.MaxImageWidth
         Get
            Return _MaxImageWidth
         End Get
         Set(value As Integer)
            _MaxImageWidth = value
         End Set
      End Property

      Public Overridable Property FixedNameFlag As Boolean Implements IApplicationResource.FixedNameFlag
         Get
            ' Unlike the Friend-backed properties around it, this one is stored through
            ' Getter/Setter and appears in the PropertyDescriptors order list.
            Return Getter("FixedNameFlag")
         End Get
         Set(value As Boolean)
            Setter("FixedNameFlag", value)
         End Set
      End Property

      Friend _CopyFrom As IApplicationResource
      ''' <summary>
      ''' Holds another resource by reference exactly as given; no fields are copied when it is set.
      ''' </summary>
      Public Overridable Property CopyFrom As IApplicationResource Implements IApplicationResource.CopyFrom
         Get
            Return _CopyFrom
         End Get
         Set(value As IApplicationResource)
            _CopyFrom = value
         End Set
      End Property

      Public Overridable Function GetImageBytes() As Byte() Implements IApplicationResource.GetImageBytes
         ' Each I/O method in this group throws on call; code that holds an IApplicationResource
         ' must have an instance of an overriding type before calling any of them.
         Throw New NotImplementedException(" GetImageBytes is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      Public Overridable Function GetImageBytes(ByVal SuppressError As Boolean) As Byte() Implements IApplicationResource.GetImageBytes
         Throw New NotImplementedException(" GetImageBytes is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      Public Overridable Function SetImage(ByVal ImagePath As String) As Boolean Implements IApplicationResource.SetImage
         Throw New NotImplementedException(" SetImage is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      Public Overridable Function DownloadResource(LocalFullPath As String) As String Implements IApplicationResource.DownloadResource
         Throw New NotImplementedException(" DownloadResource is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      Public Overridable Function DownloadResource() As String Implements IApplicationResource.DownloadResource
         Throw New NotImplementedException(" DownloadResource is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      Public Overridable Function SetImage() As Boolean Implements IApplicationResource.SetImage
         Throw New NotImplementedException(" SetImage is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      Public Overridable Function OpenFile() As Boolean Implements IApplicationResource.OpenFile
         Throw New NotImplementedException(" OpenFile is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      Public Overridable Function OpenFile(LocalFullPath As String) As Boolean Implements IApplicationResource.OpenFile
         Throw New NotImplementedException(" OpenFile is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      ''' <summary>
      ''' Builds the bindable descriptor list for data binding, starting from the type App maps to
      ''' IApplicationResource rather than from ApplicationResource itself.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
         Dim properties() As String = {
            "ResourceId",
            "FileName",
            "UploadRoot",
            "Subfolder",
            "ResourceTypeCode",
            "Description",
            "SystemFlag",
            "OverridableFlag",
            "UserFriendlyName",
            "TooltipText",
            "ImageResizeCode",
            "Command",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "FixedNameFlag"}
         ' Passed as a filter, so only properties carrying Bindable(True) come back from the type
         ' cache.
         Dim attributes As Attribute() = {New BindableAttribute(True)}
         Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationResource)), attributes)
         ' PropertyDescriptorCollection.Sort puts the listed names first, in array order
         ' (ResourceId, FileName, UploadRoot, …), and any other returned descriptor after them in
         ' the default order; names not present are skipped.
         Return pdc.Sort(properties)

      End Function

   End Class

End Namespace
