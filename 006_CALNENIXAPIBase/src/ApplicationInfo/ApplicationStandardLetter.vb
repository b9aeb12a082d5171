' Keeps a standard letter record in step with its document file on the file server. Choosing a
' local file through FullLocalPath fills FileName. The FileName setter rejects a name already used
' by another letter of the same organization and unit, and puts the previous name back.
' UploadFileOnTheServer later sends the local file and clears FullLocalPath; after a rename it
' also removes the file stored under the original name. DowloadFileForPreview and
' DeleteFileFromServer reach the same file by FileName, and every server call keys it by OrgId and
' OrgUnitId joined with a hyphen.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports System.IO
Imports CALNENIX.Enumerations
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Namespace ApplicationInfo
    <Serializable()> _
    Public Class ApplicationStandardLetter
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationStandardLetter
#Region "Constructors"

        ''' <summary>
        ''' Used by serialization. Do not use this constructor.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates a new object.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            'for daa object
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new object.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates a new object populated with data from the DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates an instance of this class
        ''' </summary>
        ''' <param name="Schema">Metadata about this class.</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
            'place non-database dependent setup code here
        End Sub
#End Region
#Region "Properties"
        Public Overrides Property PersonalizedFlag() As Boolean
            Get
                Return MyBase.PersonalizedFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.PersonalizedFlag = value

                ' A personalized letter has no view, so the ViewName code is emptied and the field
                ' locked; turning the flag off only unlocks the field and does not restore the old
                ' code.
                If MyBase.PersonalizedFlag Then
                    ViewName.Code = ""
                    Me.ReadOnly("ViewName") = True
                Else
                    Me.ReadOnly("ViewName") = False
                End If
            End Set
        End Property

        Public Overrides Property FileName() As String
            Get
                Return MyBase.FileName
            End Get
            Set(ByVal value As String)
                ' Stays empty for a new letter, so there any non-empty name counts as a change and
                ' is checked against the other letters.
                Dim sExistingName As String = ""

                'Get the original file name 
                If Me.IsNewObjectFlag = False Then
                    sExistingName = Me.GetOriginalPropertyValue("FileName").ToString
                End If

                ' The new name is stored before the checks, so a rejected name is set briefly and
                ' then replaced by the earlier one below.
                MyBase.FileName = value

                If Not String.IsNullOrEmpty(value) Then
                    ' Each non-empty assignment first clears any earlier overwrite issue; an empty
                    ' assignment leaves the issue as it was and skips every check.
                    UploadFileOverwriteIssue.Assert(False, Me)
                    ' The duplicate check runs only while a local file is chosen. Example: the
                    ' original name is "Welcome.docx", and the new name "Renewal.docx" is already
                    ' used by another letter here. The issue is raised and FileName goes back to
                    ' "Welcome.docx". A change that differs only in case, such as "WELCOME.docx",
                    ' is not checked.
                    If Not String.IsNullOrEmpty(Me.FullLocalPath) Then
                        If Not String.Equals(sExistingName, value, StringComparison.InvariantCultureIgnoreCase) Then
                            If IsFileNameAlreadyUsed() Then
                                UploadFileOverwriteIssue.Assert(True, Me)
                                MyBase.FileName = sExistingName
                                ' Tells listeners that FileName went back to the earlier name.
                                NotifyPropertyChanged("FileName")
                            End If
                        End If
                    End If
                End If

            End Set
        End Property

        Public Overrides ReadOnly Property CanChangeFile As Boolean
            Get
                ' The file can be replaced only before the letter is first saved.
                If Me.ObjectState = BusinessObjectState.NewObject Then
                    Return True
                End If
                Return False
            End Get
        End Property

        Public Overrides Property Subsystem() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.Subsystem
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Runs on every assignment, even when the same subsystem is set again.
                MyBase.Subsystem = value

                'reset the letter type based on new subsystem chosen
                MyBase.LetterTypeCode.ResetCodeValue()
            End Set
        End Property

        Public Overrides Property FullLocalPath() As String
            Get
                Return MyBase.FullLocalPath
            End Get
            Set(ByVal value As String)
                ' The base value is stored first because the FileName setter below runs its
                ' duplicate check only when FullLocalPath is non-empty.
                MyBase.FullLocalPath = value
                If Not String.IsNullOrEmpty(value) Then
                    Me.ReadOnly("FileName") = False
                    ' On a loaded letter FileName is emptied first; for an empty value the setter
                    ' only stores it, and the next line supplies the new name.
                    If Not Me.IsNewObjectFlag Then
                        Me.FileName = ""
                    End If
                    ' Only the file part of the path is kept, so "C:\Letters\Welcome.docx" becomes
                    ' "Welcome.docx", and it goes through the FileName setter and its duplicate
                    ' check.
                    Me.FileName = System.IO.Path.GetFileName(value)
                End If
                ' FileName stays editable for a new letter or while a local file is chosen, and is
                ' locked otherwise, including when an empty path is set after an upload.
                Me.ReadOnly("FileName") = If(Me.IsNewObjectFlag OrElse Not String.IsNullOrWhiteSpace(MyBase.FullLocalPath), False, True)
            End Set
        End Property
#End Region
#Region "Methods"
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' A new letter must have a local file to upload; a loaded letter may be saved without
            ' one.
            ValidationIssues.Assert((Me.IsNewObjectFlag AndAlso String.IsNullOrWhiteSpace(Me.FullLocalPath)), New InvalidFileSpecified(Me))
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded letters start with FileName locked; choosing a new local file through
            ' FullLocalPath unlocks it.
            Me.ReadOnly("FileName") = True
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            'place set default code
        End Sub

        Public Overrides Function DowloadFileForPreview() As String
            Dim TempDirectory As String = System.IO.Path.GetTempPath()
            ' The file is fetched by FileName from the standard letter store under the
            ' organization and unit key; for example, OrgId "ABC" and OrgUnitId "MAIN" give
            ' "ABC-MAIN".
            Dim ImportFileContent() As Byte = ThirdPartyInterfaces.FileOperation.DownLoadFile(UploadResourceType.StandardLetter, Me.FileName, Me.BusinessContext.OrgId & "-" & Me.BusinessContext.OrgUnitId)
            ' A failed download raises the issue and returns an empty string instead of a path.
            If ImportFileContent Is Nothing Then
                ErrorUploadingDocumentIssue.Assert(Me, True, "Error in dowloading the file " & Me.FileName)
                Return ""
            End If

            Dim NewFullFileName As String = System.IO.Path.Combine(TempDirectory, Me.FileName)

            ' An earlier copy with the same name in the temporary folder is replaced, so the
            ' returned path holds the bytes just downloaded.
            If IO.File.Exists(NewFullFileName) Then IO.File.Delete(NewFullFileName)
            System.IO.File.WriteAllBytes(NewFullFileName, ImportFileContent)

            Return NewFullFileName
        End Function

        Public Overrides Function DeleteFileFromServer() As Boolean
            ' An empty string from the call means success; any other text is taken as the error
            ' message and raised as an issue.
            Dim iReturn As String = CALNENIX.ThirdPartyInterfaces.FileOperation.DeleteFile(UploadResourceType.StandardLetter, Me.FileName, Me.BusinessContext.OrgId & "-" & Me.BusinessContext.OrgUnitId)
            If iReturn.Length > 0 Then
                ErrorUploadingDocumentIssue.Assert(Me, True, iReturn)
                Return False
            End If
            Return True
        End Function

        Public Overrides Function UploadFileOnTheServer() As Boolean
            ' Nothing is sent unless both a file name and a local path are set, and in that case
            ' the method still returns True.
            If Not String.IsNullOrEmpty(Me.FileName) AndAlso Not String.IsNullOrWhiteSpace(Me.FullLocalPath) Then
                Dim iReturn As String = ThirdPartyInterfaces.FileOperation.UploadFile(UploadResourceType.StandardLetter, Me.FullLocalPath, Me.BusinessContext.OrgId & "-" & Me.BusinessContext.OrgUnitId, True, Me.FileName)
                ' The local path is cleared whether or not the upload succeeded; through its
                ' setter this locks FileName again on a loaded letter.
                Me.FullLocalPath = ""
                ' Success is detected only by this text appearing in the reply; any other reply
                ' becomes the issue text.
                If Not iReturn.Contains("has successfully been uploaded") Then
                    ErrorUploadingDocumentIssue.Assert(Me, True, iReturn)
                    Return False
                End If

                ' The letter was renamed, so its file under the original name is removed after
                ' the new one is uploaded. The result of that delete is not checked.
                If Me.ObjectState <> BusinessObjectState.NewObject AndAlso Not String.Equals(Me.GetOriginalPropertyValue("FileName").ToString(), Me.FileName, StringComparison.InvariantCultureIgnoreCase) Then
                    ThirdPartyInterfaces.FileOperation.DeleteFile(UploadResourceType.StandardLetter, Me.GetOriginalPropertyValue("FileName").ToString(), Me.BusinessContext.OrgId & "-" & Me.BusinessContext.OrgUnitId)
                End If
            End If

            Return True
        End Function

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' A new letter can always be deleted. Otherwise both usage checks must pass, and
                ' AndAlso stops after the first failed check, so at most one blocking issue is
                ' raised per read.
                If Me.IsNewObjectFlag OrElse (LetterNotUsedInContactTracking() AndAlso LetterNotUsedInFundRaisingCredit()) Then
                    Return True
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Looks for any CUS_ACTIVITY row with this organization, unit and letter; finding one
        ''' raises the blocking issue and returns False.
        ''' </summary>
        Private Function LetterNotUsedInContactTracking() As Boolean
            Dim oHash As Hashtable = New Hashtable
            oHash.Add("ORG_ID", Me.OrganizationId)
            oHash.Add("ORG_UNIT_ID", Me.OrganizationUnitId)
            oHash.Add("LETTER_ID", Me.LetterId)
            If Not CALNENIX.API.Base.AbstractInfo.AbstractCommon.IsRecordExists("CUS_ACTIVITY", oHash, Nothing) Then
                Return True
            End If
            CannotDeleteStandardLetterIssue.Assert(True, Me, "Cannot delete because a contact tracking record exists with this standard letter.")
            Return False
        End Function

        ''' <summary>
        ''' Same test against FND_CREDIT, where the letter is matched through
        ''' ACK_STANDARD_LETTER_ID.
        ''' </summary>
        Private Function LetterNotUsedInFundRaisingCredit() As Boolean
            Dim oHash As Hashtable = New Hashtable
            oHash.Add("ORG_ID", Me.OrganizationId)
            oHash.Add("ORG_UNIT_ID", Me.OrganizationUnitId)
            oHash.Add("ACK_STANDARD_LETTER_ID", Me.LetterId)
            If Not CALNENIX.API.Base.AbstractInfo.AbstractCommon.IsRecordExists("FND_CREDIT", oHash, Nothing) Then
                Return True
            End If
            CannotDeleteStandardLetterIssue.Assert(True, Me, "Cannot delete because a fundraising credit record exists with this standard letter.")
            Return False
        End Function

        Private Function IsFileNameAlreadyUsed() As Boolean
            ' Asks whether another letter in the same organization and unit, with a different
            ' LetterId, already has this FileName.
            Dim oRequest As New SqlObjects.ExistsRequest("APP_STANDARD_LETTER")
            With oRequest
                .Tables.Add("APP_STANDARD_LETTER")
                .QueryParameters.Add("APP_STANDARD_LETTER", "ORG_ID", "ORG_ID", Me.OrganizationId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                .QueryParameters.Add("APP_STANDARD_LETTER", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                .QueryParameters.Add("APP_STANDARD_LETTER", "LETTER_ID", "LETTER_ID", Me.LetterId, ParameterDirection.Input, SqlObjects.QueryOperatorType.NotEqualTo)
                .QueryParameters.Add("APP_STANDARD_LETTER", "FILE_NAME", "FILE_NAME", Me.FileName, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
            End With
            Dim oRequestResults As SqlObjects.IQueryResult = [Global].App.Execute(CType(oRequest, SqlObjects.IBaseRequest))


            ' If the request fails or returns Nothing, no Return is reached and the function
            ' yields the Boolean default False, so the name is accepted.
            If oRequestResults IsNot Nothing AndAlso oRequestResults.Success Then
                Return oRequestResults.DataSet.Tables(0).Rows.Count > 0
            End If
        End Function
#End Region

    End Class
End Namespace
