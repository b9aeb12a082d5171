' Adds file handling to the generated submission file record. Setting FileName from a local path
' keeps the full path, stores only the bare file name, and, when the file exists, derives the file
' type and whole-megabyte size and marks the file for upload. Validate checks the size against the
' call submission type's maximum and the type against that type's allowed file-type controls.
Imports System.IO
Imports CALNENIX.API.Core

Namespace AbstractInfo
  <Serializable()>
  Public Class AbstractSubmissionFile
    Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionFile

#Region " Declarations "

    ''' <summary>
    ''' The full value last given to FileName; only the bare name is saved in the row.
    ''' </summary>
    Private _FilePath As String = String.Empty
    ''' <summary>
    ''' Set to True only when FileName points at an existing file, or when a caller sets it.
    ''' </summary>
    Private _IsFileUploadRequired As Boolean = False

#End Region

#Region " Constructors "

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region " Public Properties "

    Public Overrides Property FileName() As String
      'The file name may or may not include the path.
      'The set function uses the path to get the file type and file size. The final file name is saved without the directory information.
      Set(Value As String)
        _FilePath = Value

        ' For example, C:\docs\paper.pdf is stored as paper.pdf. If GetFileName returns empty,
        ' such as for a path ending in a separator, the raw value is kept.
        Dim strFileName As String = Path.GetFileName(Value)
        If String.IsNullOrEmpty(strFileName) Then
          strFileName = Value
        End If
        MyBase.FileName = strFileName

        If Not String.IsNullOrEmpty(_FilePath) Then
          Dim oFileInfo As FileInfo = New FileInfo(_FilePath)

          If oFileInfo.Exists Then
            If oFileInfo.Extension.Length > 0 Then
              ' Extension includes the dot, so .pdf is looked up as pdf.
              FileTypeCode = FileTypeCode.List(oFileInfo.Extension.Substring(1)).ToCodeObject
            End If
            [ReadOnly]("FileSizeMB") = False
            ' Rounds up to whole megabytes. For example, 1,500,000 bytes / 1,048,576 ≈ 1.43,
            ' stored as 2, and any non-empty file counts as at least 1.
            FileSizeMB = CInt(Math.Ceiling(oFileInfo.Length / 1048576))
            [ReadOnly]("FileSizeMB") = True
            _IsFileUploadRequired = True
          End If
        End If
      End Set
      Get
        Return MyBase.FileName
      End Get
    End Property

    Public Overrides ReadOnly Property FilePath As String
      Get
        Return _FilePath
      End Get
    End Property

    Public Overrides Property IsFileUploadRequired As Boolean
      Set(ByVal value As Boolean)
        _IsFileUploadRequired = value
      End Set
      Get
        Return _IsFileUploadRequired
      End Get
    End Property

#End Region

#Region " Row Handling "

    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      ' Read-only flags for the Save functionality related fields are below.
      [ReadOnly]("FileSizeMB") = True
    End Sub

#End Region

#Region " Business Object Lifecycle "

    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      [ReadOnly]("FileSizeMB") = True
    End Sub

#End Region

#Region " Validation "

    Public Overrides Sub Validate()
      MyBase.Validate()

      ' Rule for file type code string and file size
      InvalidSubmissionFileIssue.Assert(AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.MaxFileSizeMB > 0 AndAlso FileSizeMB > AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.MaxFileSizeMB, Me, "FileSize")
      ' An empty file type is not checked.
      InvalidSubmissionFileIssue.Assert(FileTypeCodeString.Length > 0 AndAlso Not IsValidFileTypeCode(), Me, "FileType")
    End Sub

#End Region

#Region " FileType Control Check "

    ''' <summary>
    ''' The type is valid when at least one file-type control of the submission's call submission
    ''' type has the same FileTypeCode.
    ''' </summary>
    Private Function IsValidFileTypeCode() As Boolean
      Dim oBOs As IBusinessObject() = CType(AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeFileTypeControls, IBusinessObjectCollection).FindAll("FileTypeCode", FileTypeCodeString)
      If oBOs IsNot Nothing AndAlso oBOs.Length > 0 Then
        Return True
      End If
      Return False
    End Function

#End Region

  End Class
End Namespace
