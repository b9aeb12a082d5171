' Wraps the generated IMS role record with a display status and a small cached icon image.
' SetImage reads a local file, shrinks it to 16 by 16, and keeps the bytes and the file's bare
' name. GetImageBytes returns the cached bytes or, for a saved record with a file name and no
' cache, downloads them by name from the application resource store.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace ApplicationInfo

    <Serializable()>
    Public Class ApplicationIMSRole
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationIMSRole

#Region " Class Implementation "

#Region " Declarations "

        ''' <summary>
        ''' Image bytes held between calls; Nothing means not loaded yet or cleared.
        ''' </summary>
        Private _ImageBytes As Byte() = Nothing

#End Region


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub


        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub


        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region


        ''' <summary>
        ''' Depends only on ActiveFlag: True gives "Active", False gives "Inactive".
        ''' </summary>
        Public Overrides ReadOnly Property Status() As String
            Get
                If ActiveFlag Then
                    Return "Active"
                Else
                    Return "Inactive"
                End If
            End Get
        End Property


        Public Overrides Property ImageFileName As String
            Get
                Return MyBase.ImageFileName
            End Get
            Set(ByVal Value As String)
                MyBase.ImageFileName = Value
                ' A null or empty name drops the cached bytes, and with no name GetImageBytes
                ' returns Nothing. A non-empty name keeps them, so SetImage can assign the name
                ' after storing new bytes.
                If String.IsNullOrEmpty(Value) Then
                    _ImageBytes = Nothing
                End If
            End Set
        End Property

        Public Overrides Function SetImage(ImagePath As String) As Boolean
            ' An empty path falls through to the end of the function, which returns the Boolean
            ' default False. A non-empty path returns True after loading.
            If Not String.IsNullOrEmpty(ImagePath) Then
                Dim bytes As Byte()

                Dim ofp As New System.IO.FileStream(ImagePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                ' The buffer is sized to the whole file. A zero-length file gives an empty array,
                ' which skips the resize and is cached as it is.
                bytes = New Byte(CInt(ofp.Length) - 1) {}

                ofp.Read(bytes, 0, CInt(ofp.Length))

                ofp.Close()
                If bytes IsNot Nothing AndAlso bytes.Length > 0 Then
                    bytes = ResizeImage(bytes, 16, 16)
                End If

                _ImageBytes = bytes
                Dim f As System.IO.FileInfo = New IO.FileInfo(ImagePath)
                ImageFileName = f.Name
                Return True

            End If
        End Function

        Public Overrides Function GetImageBytes() As Byte()
            ' Only want to attempt retrieving the image if this is not a new mapping
            ' and if we are just pulling this file up from the database.
            If Not IsNewObjectFlag AndAlso Not (ImageFileName.Length = 0) AndAlso _ImageBytes Is Nothing Then
                Try
                    ' Any download failure is swallowed and leaves the cache as Nothing, so a
                    ' later call tries again.
                    _ImageBytes = CALNENIX.ThirdPartyInterfaces.FileOperation.DownLoadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.ApplicationResources, ImageFileName, "")
                Catch ex As Exception

                End Try
            End If

            Return _ImageBytes
        End Function
#End Region

    End Class

End Namespace
