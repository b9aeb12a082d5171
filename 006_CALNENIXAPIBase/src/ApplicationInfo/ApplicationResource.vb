' Extends the generated resource record with handling for image and other resource files: choosing
' a local file, reading and resizing image bytes, downloading stored files from the server and
' opening them locally. Image bytes live in two caches, the bytes as read or downloaded and the
' bytes after resizing. Setting FileName, FullLocalPath or ImageResizeCode clears some of these
' caches, so the next ResizeImage or GetImageBytes call rebuilds them. ImageSize parses the resize
' code into a target size that ImageHeight and ImageWidth expose and ResizeImage applies.
' SetReadOnly recomputes which fields may be edited whenever the path or resource type changes and
' after a fill.
Imports System.IO
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Utilities


Namespace ApplicationInfo

    <Serializable>
    Partial Public Class ApplicationResource
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationResource

#Region " Member Variables "

        ''' <summary>
        ''' Bytes to store or show: the resized image when a target size applies, else the same
        ''' array as _OriginalImageBytes; cleared whenever the name, path or resize code changes.
        ''' </summary>
        Private _ImageBytes As Byte() = Nothing
        ''' <summary>
        ''' Bytes as read from the local file or downloaded; ResizeImage reads the file again only
        ''' while this is Nothing.
        ''' </summary>
        Private _OriginalImageBytes As Byte() = Nothing
        ''' <summary>
        ''' Cached result of ImageSize; an empty Size means either not yet parsed or no size named.
        ''' </summary>
        Private _ImageSize As Drawing.Size = Nothing
        ''' <summary>
        ''' Pixel dimensions of the last image decoded from a local file; they keep their old values
        ''' when a file cannot be decoded, and they feed the maximum-size check in Validate.
        ''' </summary>
        Private _OriginalHeight As Integer
        Private _OriginalWidth As Integer

#End Region

#Region " Constructors "

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Public Properties "

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                ' Unsaved objects can always be deleted; saved ones also need the base rule to
                ' allow it and must not be system resources.
                Dim RetVal = IsNewObjectFlag OrElse (MyBase.CanDelete AndAlso Not SystemFlag)

                ' Raises the issue whenever deletion is refused, each time the property is read.
                CannotDeleteSystemResourceIssue.Assert(Not RetVal, Me, "You cannot delete a system resource file.")

                Return RetVal
            End Get
        End Property

        Public Overrides Property FileName() As String
            Get
                Return MyBase.FileName
            End Get
            Set(ByVal value As String)
                MyBase.FileName = value
                ' Resizing uses the file name and its extension, so cached resized bytes are
                ' discarded whenever the name changes.
                _ImageBytes = Nothing
                If String.IsNullOrEmpty(value) Then
                    ' With an empty name ResizeImage skips both reading and resizing, so for image
                    ' resources it just copies the original bytes back into _ImageBytes.
                    If IsImageResource Then
                        ResizeImage()
                    End If
                    UserFriendlyName = String.Empty
                Else
                    ' The friendly name follows the file name without its extension (logo.png
                    ' gives logo), except that a fixed-name resource keeps a non-blank friendly
                    ' name.
                    If (Not FixedNameFlag) OrElse String.IsNullOrWhiteSpace(UserFriendlyName) Then
                        UserFriendlyName = Path.GetFileNameWithoutExtension(value)
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ImageResizeCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ImageResizeCode
            End Get
            Set(ByVal value As API.Core.ICode)
                MyBase.ImageResizeCode = value
                ' Clearing the cached size makes ImageSize reparse the new code before ResizeImage
                ' applies it.
                _ImageSize = Nothing
                ResizeImage()
            End Set
        End Property

        Public Overrides Property FullLocalPath As String
            Get
                Return MyBase.FullLocalPath
            End Get
            Set(value As String)
                MyBase.FullLocalPath = value

                ' A new local file drops both byte caches so ResizeImage reads it fresh; an empty
                ' path leaves the cached bytes alone.
                If Not String.IsNullOrEmpty(value) Then
                    _ImageBytes = Nothing
                    _OriginalImageBytes = Nothing
                    ' FileName is unlocked on the object and in the schema so the assignment below
                    ' is accepted.
                    [ReadOnly]("FileName") = False
                    Schema.Item("FileName").IsReadOnly.OnUpdate = False
                    FileName = Path.GetFileName(value)
                    ' Saved fixed-name resources keep their stored name. Passing through an empty
                    ' name first blanks UserFriendlyName, so the setter then rebuilds it from the
                    ' original name.
                    If FixedNameFlag AndAlso Not IsNewObjectFlag Then
                        FileName = ""
                        FileName = GetOriginalPropertyValue("FileName")
                    End If
                End If

                ' FileName stays editable for new objects; saved ones can edit it only when the
                ' name is not fixed and a local file is chosen.
                [ReadOnly]("FileName") = Not IsNewObjectFlag AndAlso (FixedNameFlag OrElse String.IsNullOrWhiteSpace(MyBase.FullLocalPath))

                SetReadOnly()
            End Set

        End Property

        ''' <summary>
        ''' The size the resize code names as &lt;width&gt;X&lt;height&gt; (e.g. 250X250); NONE, an empty
        ''' code or other text names none.
        ''' </summary>
        Private ReadOnly Property ImageSize As Drawing.Size
            Get
                ' A code such as 250x250 is uppercased before splitting, so lower case works.
                ' 800X600X1 splits into three parts and names no size. A 0X0 code parses to the
                ' same value as Nothing, so it counts as no size and is reparsed on every read.
                If _ImageSize = Nothing Then
                    Dim parts() As String = If(ImageResizeCodeString, String.Empty).ToUpperInvariant().Split("X"c)
                    Dim width, height As Integer
                    If parts.Length = 2 AndAlso Integer.TryParse(parts(0), width) AndAlso Integer.TryParse(parts(1), height) Then
                        _ImageSize = New Drawing.Size(width, height)
                    End If
                End If
                Return _ImageSize
            End Get
        End Property

        Public Overrides ReadOnly Property ImageHeight() As Integer
            Get
                ' Zero in either dimension means no resize, because ResizeImage resizes only when
                ' both are above zero.
                If ImageSize <> Nothing Then
                    Return ImageSize.Height
                Else
                    Return 0
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property ImageWidth() As Integer
            Get
                If ImageSize <> Nothing Then
                    Return ImageSize.Width
                Else
                    Return 0
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property UploadResourceTypeEnum() As Server.BusinessMessages.FileUploadDownload.UploadResourceType
            Get
                ' Blank or unrecognised upload roots fall back to the enum value 15. The parse
                ' ignores case.
                Dim RetVal As Server.BusinessMessages.FileUploadDownload.UploadResourceType = 15

                Try
                    If Not String.IsNullOrWhiteSpace(UploadRootString) Then
                        RetVal = System.Enum.Parse(GetType(Server.BusinessMessages.FileUploadDownload.UploadResourceType), UploadRootString, True)
                    End If
                Catch ex As Exception
                    RetVal = 15
                End Try

                Return RetVal
            End Get
        End Property

        Public Overrides ReadOnly Property IsImageResource As Boolean
            Get
                ' The comparison ignores case, so Image or image also count.
                Return String.Equals(ResourceTypeCodeString, "IMAGE", StringComparison.CurrentCultureIgnoreCase)
            End Get
        End Property

        Public Overrides Property ResourceTypeCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ResourceTypeCode
            End Get
            Set(ByVal value As API.Core.ICode)
                MyBase.ResourceTypeCode = value
                ' Locks are re-evaluated because whether ImageResizeCode is editable depends on
                ' IsImageResource.
                SetReadOnly()
            End Set
        End Property

#End Region

#Region " Public Event Handlers "

        ''' <summary>
        ''' Steps run in this order: require a file for new resources, clear the resize code for
        ''' non-images, revert name edits, read the image, then check its size.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Raises the issue for a new resource that has neither a chosen file nor a CopyFrom
            ' source.
            InvalidPropertyValueIssue.Assert(IsNewObjectFlag AndAlso
                                             String.IsNullOrWhiteSpace(FullLocalPath) AndAlso CopyFrom Is Nothing,
                                             Me,
                                             "FullLocalPath",
                                             "You have not selected any file to be uploaded.")

            ' SetReadOnly locks ImageResizeCode for non-image resources, so it is unlocked here
            ' before the code is reset.
            If Not IsImageResource Then
                [ReadOnly]("ImageResizeCode") = False
                ImageResizeCode.ResetCodeValue()
            End If

            ' A saved resource without a new file keeps its stored name; any edit to FileName is
            ' reverted.
            If Not IsNewObjectFlag AndAlso
               String.IsNullOrWhiteSpace(FullLocalPath) AndAlso
               IsPropertyValueChanged("FileName") Then
                FileName = GetOriginalPropertyValue("FileName")
            End If

            ' The image is read and resized before the size check, because that step fills
            ' _OriginalHeight and _OriginalWidth.
            If (IsNewObjectFlag AndAlso IsImageResource AndAlso _ImageBytes Is Nothing) OrElse
               Not String.IsNullOrWhiteSpace(FullLocalPath) Then
                SetImage()
            End If

            ' The issue is raised only when all of these hold: the resource is new or has a chosen
            ' file, it is an image, its resize code is NONE, both maximums are positive, and
            ' either dimension is too large. For example, a maximum of 800 by 600 with a 1024 by
            ' 500 image fails on width, while any other resize code passes.
            InvalidPropertyValueIssue.Assert(Not ((Not IsNewObjectFlag AndAlso
                                              String.IsNullOrWhiteSpace(FullLocalPath)) OrElse
                                              Not IsImageResource OrElse
                                              Not String.Equals(ImageResizeCodeString, "NONE", StringComparison.CurrentCultureIgnoreCase) OrElse
                                              MaxImageHeight <= 0 OrElse MaxImageWidth <= 0 OrElse
                                              (_OriginalHeight <= MaxImageHeight AndAlso _OriginalWidth <= MaxImageWidth)),
                                             Me,
                                             "ImageSize",
                                             String.Format("Incorrect image size.{4}Maximum allowed size (width, height) is ({0}, {1}) pixels.{4}Your current image size (width, height) is ({2}, {3}) pixels.",
                                                           MaxImageWidth,
                                                           MaxImageHeight,
                                                           _OriginalWidth,
                                                           _OriginalHeight,
                                                           Environment.NewLine))
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            ' Loaded records start with FileName locked; SetReadOnly then sets the locks for the
            ' path and the resize code.
            [ReadOnly]("FileName") = True
            SetReadOnly()
        End Sub

#End Region

#Region " Public Methods "

        Public Overrides Function SetImage() As Boolean
            Return SetImage(FullLocalPath)
        End Function

        Public Overrides Function SetImage(ImagePath As String) As Boolean
            ResizeImage(ImagePath)
            ' A failed decode still counts as success, because the raw file bytes are cached even
            ' when the image cannot be read.
            Return _ImageBytes IsNot Nothing
        End Function

        Public Overrides Function GetImageBytes() As Byte()
            Return GetImageBytes(False)
        End Function

        Public Overrides Function GetImageBytes(SuppressError As Boolean) As Byte()
            ' Only image resources that have a name and no cached bytes load anything; otherwise
            ' the cache is returned as it is, possibly Nothing.
            If IsImageResource AndAlso FileName.Length > 0 AndAlso _ImageBytes Is Nothing Then
                ' New objects, or those with a chosen file, read from disk. Saved ones download
                ' the stored bytes and use them unresized for both caches.
                If IsNewObjectFlag OrElse Not String.IsNullOrWhiteSpace(FullLocalPath) Then
                    SetImage()
                Else
                    _OriginalImageBytes = GetResourceBytes(SuppressError)
                    _ImageBytes = _OriginalImageBytes
                End If
            End If

            Return _ImageBytes
        End Function

        Public Overrides Function DownloadResource() As String
            ' Builds a temp file name from the root, subfolder and name; for example, IMAGES,
            ' icons and a.png give __IMAGES_icons_a.png in the temp folder.
            Return DownloadResource(Path.Combine(Path.GetTempPath,
                                                 String.Format("__{0}_{1}_{2}",
                                                               UploadRootString,
                                                               Subfolder,
                                                               FileName)))
        End Function

        Public Overrides Function DownloadResource(LocalFullPath As String) As String
            Dim bw As BinaryWriter = Nothing

            ' An empty target falls back to the temp-folder path built above.
            If String.IsNullOrEmpty(LocalFullPath) Then Return DownloadResource()

            Dim ResourceBytes As Byte()
            ' Images go through GetImageBytes, so a locally chosen image is written resized; other
            ' files are always downloaded from the server.
            If IsImageResource Then
                ResourceBytes = GetImageBytes()
            Else
                ResourceBytes = GetResourceBytes(False)
            End If

            If Not ResourceBytes Is Nothing Then
                Try
                    Dim di As DirectoryInfo = New DirectoryInfo(Path.GetDirectoryName(LocalFullPath))
                    If Not di.Exists Then di.Create()

                    Dim fs As FileStream = New FileStream(LocalFullPath, FileMode.Create, FileAccess.Write)
                    bw = New BinaryWriter(fs)
                    ' FileMode.Create truncates any existing file, so seeking to the end leaves
                    ' the write at position zero.
                    bw.BaseStream.Seek(0, SeekOrigin.End)
                    bw.Write(ResourceBytes)
                    bw.Close()
                Catch ex As Exception
                    ErrorDownloadingDocumentIssue.Assert(Me,
                                                         True,
                                                         String.Format("Unable to download resource file at '{0}'.",
                                                                       LocalFullPath))
                    ' On failure the issue is raised and Nothing is returned, so callers know
                    ' nothing was written.
                    LocalFullPath = Nothing
                Finally
                    If Not bw Is Nothing Then bw.Close()
                    ResourceBytes = Nothing
                End Try
            Else
                ' When no bytes are available, no file is written and Nothing is returned.
                LocalFullPath = Nothing
            End If

            Return LocalFullPath
        End Function

        Public Overrides Function OpenFile() As Boolean
            ' Passing Nothing makes DownloadResource use the temp-folder path.
            Return OpenFile(Nothing)
        End Function

        ''' <summary>
        ''' Returns False only when an exception is caught; a download that yields no path still
        ''' returns True without opening anything.
        ''' </summary>
        Public Overrides Function OpenFile(LocalFullPath As String) As Boolean
            Dim DownloadFilePath As String = String.Empty
            Dim proc As Process

            Try
                DownloadFilePath = DownloadResource(LocalFullPath)

                If Not String.IsNullOrEmpty(DownloadFilePath) Then
                    proc = New Process()
                    ' Shell execute opens the file with the program the system associates with its
                    ' extension.
                    proc.StartInfo.UseShellExecute = True
                    proc.StartInfo.FileName = DownloadFilePath
                    proc.Start()
                    proc.Close()
                End If
            Catch ex As Exception
                ErrorDownloadingDocumentIssue.Assert(Me,
                                                     True,
                                                     String.Format("Unable to open file: '{0}'{1}Error: {2}",
                                                                   DownloadFilePath,
                                                                   Environment.NewLine,
                                                                   ex.Message))

                Return False
            End Try

            Return True
        End Function

#End Region

#Region " Private Methods "

        Private Sub ResizeImage()
            ResizeImage(FullLocalPath)
        End Sub

        Private Sub ResizeImage(ImagePath As String)
            Dim bi As Drawing.Image = Nothing
            Dim fstream As System.IO.FileStream = Nothing
            Dim eMessage As String = Nothing

            ' The file is read only when the resource is an image, a path and a name are present,
            ' and no original bytes are cached yet.
            If IsImageResource AndAlso
               Not String.IsNullOrEmpty(ImagePath) AndAlso
               _OriginalImageBytes Is Nothing AndAlso
               Not String.IsNullOrEmpty(FileName) Then
                fstream = New System.IO.FileStream(ImagePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                Try
                    ' The whole file is read into memory first, then the stream is rewound so the
                    ' same stream can be decoded to get its dimensions.
                    Dim readdata(fstream.Length - 1) As Byte
                    fstream.Read(readdata, 0, fstream.Length)
                    fstream.Seek(0, System.IO.SeekOrigin.Begin)
                    Try
                        bi = Drawing.Image.FromStream(fstream)
                    Catch ex As Exception
                        eMessage = ex.Message
                    End Try
                    ' A decode failure only raises a warning; the raw bytes are still kept below,
                    ' and the stored dimensions stay as they were.
                    GenericWarningIssue.Assert(Not String.IsNullOrEmpty(eMessage),
                                               Me,
                                               "FullLocalPath",
                                               "Unable to load image. This file may be corrupt. " & eMessage)

                    If bi IsNot Nothing Then
                        _OriginalHeight = bi.Height
                        _OriginalWidth = bi.Width
                    End If

                    _OriginalImageBytes = readdata
                Finally
                    If bi IsNot Nothing Then bi.Dispose()
                    fstream.Close()
                End Try
            End If

            If _OriginalImageBytes IsNot Nothing AndAlso
               _OriginalImageBytes.Length > 0 AndAlso
               Not String.IsNullOrEmpty(FileName) AndAlso
               ImageHeight > 0 AndAlso
               ImageWidth > 0 Then
                ' When the resize code names a size, the image is resized to it; height is passed
                ' before width.
                _ImageBytes = [Global].ResizeImage(_OriginalImageBytes, ImageHeight, ImageWidth, FileName)
            ElseIf _OriginalImageBytes IsNot Nothing AndAlso
                   _OriginalImageBytes.Length > 0 AndAlso
                   Not String.IsNullOrEmpty(FileName) AndAlso
                   Path.GetExtension(ImagePath) <> Path.GetExtension(FileName) AndAlso
                   _OriginalHeight > 0 AndAlso
                   _OriginalWidth > 0 Then
                ' Without a target size, an image whose extension differs from FileName's, such as
                ' photo.bmp saved as photo.png, is passed through ResizeImage at its original
                ' size.
                _ImageBytes = [Global].ResizeImage(_OriginalImageBytes, _OriginalHeight, _OriginalWidth, FileName)
            Else
                ' Otherwise the original bytes are used as they are, even when they are Nothing.
                _ImageBytes = _OriginalImageBytes
            End If
        End Sub

        ''' <summary>
        ''' Method that gets byte array for resource to upload/download data
        ''' </summary>
        ''' <param name="SuppressError">Boolean to suppress error when object is invalid</param>
        ''' <returns>Byte array containing data from resource</returns>
        ''' <remarks></remarks>
        Private Function GetResourceBytes(SuppressError As Boolean) As Byte()
            Dim bytes As Byte() = Nothing

            ' Only saved resources with a name are fetched from the server; new ones return
            ' Nothing.
            If Not IsNewObjectFlag AndAlso FileName.Length > 0 Then
                Try
                    bytes = ThirdPartyInterfaces.FileOperation.DownLoadFile(UploadResourceTypeEnum, FileName, Subfolder)
                Catch ex As Exception
                    ' With SuppressError set, the failure is silent and Nothing is returned.
                    If Not SuppressError Then
                        ErrorDownloadingDocumentIssue.Assert(Me, False, "")
                        ' The server's message is compared in upper case to tell a missing file
                        ' from other failures.
                        If ex.Message.ToUpper().Contains("COULD NOT FIND FILE") Then
                            ErrorDownloadingDocumentIssue.Assert(Me,
                                                                 True,
                                                                 String.Format("File '{0}' not found on server.",
                                                                               FileName))
                        Else
                            ErrorDownloadingDocumentIssue.Assert(Me,
                                                                 True,
                                                                 String.Format("Unable to download file '{0}'",
                                                                               FileName))
                        End If
                    End If
                End Try
            End If

            Return bytes
        End Function

        Private Sub SetReadOnly()
            ' The local path can be changed on new objects, or on saved ones flagged as
            ' overridable.
            [ReadOnly]("FullLocalPath") = Not IsNewObjectFlag AndAlso Not OverridableFlag
            ' The resize choice is editable only for image resources with a local file chosen,
            ' since only then is there an image to resize.
            [ReadOnly]("ImageResizeCode") = Not (IsImageResource AndAlso Not String.IsNullOrWhiteSpace(FullLocalPath))
        End Sub

#End Region

    End Class

End Namespace
