' Nominee document record that takes its display text from the program's document definition and
' decides where its file is uploaded. The upload subfolder is built from the award code, the
' nominee id and the nominee name. It is set whenever the URL changes and filled on first read if
' blank. Validate then defaults FullFilePath and marks new rows as needing an upload. It checks
' the document type, that the file exists on disk and that no other document in the same
' collection has the same URL.
Imports System.IO
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace AwardInfo
<Serializable()> Public Class AwardNomineeDocument
    Inherits Global.CALNENIX.API.Generated.AwardInfo.AwardNomineeDocument

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region
#Region " Properties "

    Public Overrides ReadOnly Property DocumentDescription As String
        Get
            If DocumentInfo Is Nothing Then
                Return String.Empty
            Else
                Return DocumentInfo.Description
            End If
        End Get
    End Property

    Public Overrides Property URL As String
        Get
            Return MyBase.URL
        End Get
        Set(value As String)
            ' value must not be Nothing. Trailing spaces are removed before the URL is used for
            ' the folder and file name.
            MyBase.URL = value.TrimEnd
            ' False makes a new row rebuild its folder even when one is already set.
            SetUploadFolder(False)

            If Not AwardProgram Is Nothing AndAlso Not AwardNomineeNomination Is Nothing Then
                ' The stored file name is the nomination's UploadFilePrefix followed by the
                ' trimmed URL.
                ActualFileName = AwardNomineeNomination.UploadFilePrefix & URL
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used in the UI for displaying the document type. If document is required this returns asterisk + document type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property WebDocumentType As String
        Get
            Dim sRetVal As String = String.Empty
            If Not DocumentInfo Is Nothing Then
                If DocumentInfo.RequiredFlag Then
                    sRetVal = "* " & DocumentInfo.DocumentTypeCode.Description
                Else
                    sRetVal = DocumentInfo.DocumentTypeCode.Description
                End If
            End If
            Return sRetVal
        End Get
    End Property

    ''' <summary>
    ''' Set the upload folder in the validate event
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property UploadSubFolder() As String
        Get
            ' Filled on first read for new rows only; for saved rows, whatever is stored is
            ' returned.
            If String.IsNullOrEmpty(MyBase.UploadSubFolder) Then
                SetUploadFolder(True)
            End If

            Return MyBase.UploadSubFolder
        End Get
        Set(ByVal Value As String)
            MyBase.UploadSubFolder = Value
        End Set
    End Property
#End Region

#Region " Methods "

    Public Overrides Sub Validate()
        MyBase.Validate()

        If String.IsNullOrEmpty(FullFilePath) AndAlso Not String.IsNullOrEmpty(URL) Then
            FullFilePath = URL
        End If

        ' Only new documents need their file uploaded.
        IsFileUploadRequired = IsNewObjectFlag

        SetUploadFolder(True)

        ' Raised when the AwardId and AwardDocumentId pair is not one of the program's documents.
        ' IsRecordExist returns True on a failed query, so a failed query does not raise this
        ' issue.
        InvalidDocumentIssue.Assert(IsDocumentValid() = False, Me)
        ' A local path is checked on disk only for new documents that were not uploaded from the
        ' web.
        InvalidFileIssue.Assert(IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(FullFilePath) AndAlso
                                Not FileUploadedFromWebFlag AndAlso Not File.Exists(FullFilePath), Me, FullFilePath)
        DuplicateRecordIssue.Assert(IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(URL) AndAlso
                                    IsDuplicateURL(), Me, "URL")

    End Sub

    Private Function IsDocumentValid() As Boolean
        Dim bRetVal As Boolean = False

        Dim htUniqueKey As New Hashtable
        htUniqueKey.Add("AWARD_ID", AwardId)
        htUniqueKey.Add("AWARD_DOCUMENT_ID", AwardDocumentId)
        bRetVal = AwardCommon.IsRecordExist("AWD_PROGRAM_DOCUMENT", htUniqueKey, Nothing)

        Return bRetVal
    End Function

    Private Function IsDuplicateURL() As Boolean
        Dim bRetVal As Boolean = False
        Dim oDocs As IAwardNomineeDocuments

        oDocs = CType(Container, IAwardNomineeDocuments)
        If Not oDocs Is Nothing Then
            ' The document itself is in the container, so a second entry with the same URL pushes
            ' the count above 1. A Nothing container gives False.
            bRetVal = oDocs.FindAll("URL", URL).Length > 1
        End If

        Return bRetVal
    End Function

    Private Sub SetUploadFolder(ByVal SetIfBlank As Boolean)
        'Set UploadSubFolder based on the object properties.
        If IsNewObjectFlag AndAlso Not AwardProgram Is Nothing AndAlso Not AwardNominee Is Nothing Then
            If Not SetIfBlank OrElse String.IsNullOrEmpty(MyBase.UploadSubFolder) Then
                ' For example, code "AWD", id "100" and name "Name, First" give
                ' "AWD_100_NameFirst" once the comma and space are removed. Reading
                ' NomineeLastFirstName may run a customer query on the nominee.
                MyBase.UploadSubFolder = AwardCommon.RemoveSpecialCharacters(AwardProgram.AwardCode & "_" & AwardNominee.MasterCustomerId & "_" & AwardNominee.NomineeLastFirstName)
            End If
        End If
    End Sub

#End Region
End Class
End Namespace
