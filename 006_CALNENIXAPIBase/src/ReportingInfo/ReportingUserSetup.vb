' Extends the generated reporting user setup with rules for its setup code, default flag, initial
' rows and copying. The SetupCode setter trims the code and pushes it to every parameter and file.
' The DefaultFlag setter uses ConfirmDefaultFlagChangeIssue to keep one default per container, and
' OnDefaultFlagChanged clears the other defaults once the change is confirmed. BuildRow seeds
' parameters and files from the application. CopySetup fills a new setup through the shared
' oUserSetup field, which it must set before CreateUserParameters and CreateUserFiles run.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.ReportingInfo

Namespace ReportingInfo
    <Serializable()> _
    Public Class ReportingUserSetup
        Inherits Generated.ReportingInfo.ReportingUserSetup

#Region "Class Variables"

        ''' <summary>
        ''' Working fields for CopySetup. oUserSetupList and oUserSetup hold the container and the
        ''' new copy. oUserParam and oUserFile hold the child row that CreateUserParameters and
        ''' CreateUserFiles are currently filling.
        ''' </summary>
        Dim oUserSetupList As IReportingUserSetupList
        Dim oUserSetup As IReportingUserSetup
        Dim oUserParam As IReportingUserParameter
        Dim oUserFile As IReportingUserFile

#End Region

#Region " Public Sub New() "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Instantiates a new instance.
        ''' </summary>
        ''' <param name="Container">Containing collection.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance from a database row.
        ''' </summary>
        ''' <param name="Container">Containing collection.</param>
        ''' <param name="Row">Data row from which to initialize this instance.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance.
        ''' </summary>
        ''' <param name="Schema">Schema to use to initialize database structure.</param>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


#End Region

#Region " Public Overrides Property SetupCode() As String "

        Public Overrides Property SetupCode() As String
            Get
                Return MyBase.SetupCode
            End Get
            Set(ByVal Value As String)

                ' Trims before storing, e.g. " DAILY " is kept as "DAILY", so Value must not be
                ' Nothing. The trimmed code is then pushed to every parameter and file.
                MyBase.SetupCode = Value.Trim()

                SetValueInOtherObjects()

            End Set
        End Property

#End Region

#Region " Public Overrides Property DefaultFlag() As Boolean "

        Public Overrides Property DefaultFlag() As Boolean
            Get

                Return MyBase.DefaultFlag

            End Get
            Set(ByVal Value As Boolean)

                Dim iCurrentVal As Boolean = MyBase.DefaultFlag
                Dim igsIssue As IIssue = Nothing
                Dim oObjectArr As IBusinessObject() = Nothing
                Dim bExist As Boolean = False
                Dim bConfirmed As Boolean = True
                Dim strName As String = ""

                ' The new value is stored first, so FindAll below also returns this setup;
                ' comparing setup codes is what leaves it out.
                MyBase.DefaultFlag = Value

                If iCurrentVal <> Value Then
                    If Value = True Then

                        If Not Me.Container Is Nothing Then

                            ' Collects every setup in the container whose flag is True. bExist
                            ' becomes True when any of them has a different code, and strName
                            ' keeps the last such code for the message.
                            oObjectArr = Me.Container.FindAll("DefaultFlag", True)

                            If Not oObjectArr Is Nothing AndAlso oObjectArr.Length > 0 Then

                                Dim oileSetup As IReportingUserSetup

                                For Each oileSetup In oObjectArr
                                    If Not Utilities.StringsEqual(SetupCode, oileSetup.SetupCode) Then
                                        bExist = True
                                        strName = oileSetup.SetupCode
                                    End If
                                Next
                            End If
                        End If

                        ' Adds the confirmation issue when another default exists and removes it
                        ' otherwise, then reads it back by key.
                        ConfirmDefaultFlagChangeIssue.Assert(bExist, Me, strName)
                        igsIssue = CType(ValidationIssues.Item(ConfirmDefaultFlagChangeIssue.GetKey(Me)), IIssue)

                        ' This is True only when a response was selected and it is not the No
                        ' entry; a missing issue or no selected response gives False.
                        bConfirmed = (Not igsIssue Is Nothing AndAlso Not igsIssue.Responses.SelectedResponse Is Nothing AndAlso igsIssue.Responses.SelectedResponse.Value <> igsIssue.Responses.Item(StandardResponseEnum.No).Value)

                        ' The issue is removed as soon as it is read, so an answer only counts if
                        ' it was selected before this setter ran.
                        If Not igsIssue Is Nothing Then
                            ValidationIssues.Remove(igsIssue)
                        End If

                        'If user not confirm then keep the value 

                        If Not bConfirmed And bExist Then
                            ' Example: setups A (default) and B. Setting B to True without a
                            ' non-No answer puts B back to False and leaves A as the default.
                            MyBase.DefaultFlag = False
                        End If

                        If bConfirmed And bExist Then
                            ' With a confirmed answer, A is cleared instead and B becomes the
                            ' single default. When no other default exists, the new True value
                            ' stands and no question is asked.
                            OnDefaultFlagChanged()
                        End If

                    End If

                End If

                ' Raised on every set, including when the value did not change or was reverted
                ' above.
                NotifyPropertyChanged("DefaultFlag")

            End Set
        End Property
#End Region

#Region " Public Function CopySetup() As IReportingUserSetup "

        Public Function CopySetup() As IReportingUserSetup
            ' The copy is made only when the container is a reporting user setup list. Otherwise
            ' oUserSetup is returned as it stands: either Nothing or the copy from an earlier
            ' call.
            If Not Me.Container Is Nothing AndAlso TypeOf Me.Container Is IReportingUserSetupList Then
                oUserSetupList = CType(Me.Container, IReportingUserSetupList)
                oUserSetup = oUserSetupList.AddNew
                'logic to copy setup details
                With oUserSetup
                    .Application = Me.Application
                    ' The copy starts as a non-default setup with priority 0. Setting False never
                    ' enters the confirmation branch of the DefaultFlag setter.
                    .DefaultFlag = False
                    .JobPriority = 0

                    Dim iCount As Integer
                    'delete all previous parameters
                    If .Parameters.Count > 0 Then
                        ' Clears any parameters and files the new setup already has, walking from
                        ' the last index down so RemoveAt does not shift entries still to be
                        ' visited. This setup's own rows are copied in afterwards.
                        For iCount = .Parameters.Count - 1 To 0 Step -1
                            .Parameters.RemoveAt(iCount)
                        Next iCount
                    End If

                    If .Files.Count > 0 Then
                        For iCount = .Files.Count - 1 To 0 Step -1
                            .Files.RemoveAt(iCount)
                        Next iCount
                    End If

                End With

                'logic to copy parameters
                CreateUserParameters()

                'logic to copy files
                CreateUserFiles()

            End If
            Return oUserSetup
        End Function

#End Region

#Region " Protected Overrides Sub BuildRow() "

        Protected Overrides Sub BuildRow()
            ' After the base row is built, adds one user parameter for each application parameter
            ' and one user file for each application file.
            MyBase.BuildRow()

            Dim oTargetParam As IReportingApplicationParameter
            Dim oUserParameter As IReportingUserParameter
            Dim oSourceFiles As IReportingApplicationFile
            Dim oUserFiles As IReportingUserFile


            For Each oTargetParam In ApplicationInfo.ApplicationParameters
                oUserParameter = Parameters.AddNew
                With oUserParameter
                    .ParameterName = oTargetParam.ParameterName
                    ' ORG_ID and ORG_UNIT_ID are matched after ToUpper, so "org_id" also counts.
                    ' They take the business context's ids when the new parameter's own
                    ' DefaultValue is empty; every other case copies the application default.
                    If Utilities.StringsEqual(.ParameterName.ToUpper(), "ORG_ID") AndAlso (.DefaultValue.Length = 0) Then

                        .DefaultValue = Me.BusinessContext.OrgId
                    ElseIf Utilities.StringsEqual(.ParameterName.ToUpper(), "ORG_UNIT_ID") AndAlso (.DefaultValue.Length = 0) Then
                        .DefaultValue = Me.BusinessContext.OrgUnitId
                    Else
                        .DefaultValue = oTargetParam.DefaultValue
                    End If
                    .HelpText = oTargetParam.HelpText
                    .PromptFlag = False
                End With
            Next

            For Each oSourceFiles In ApplicationInfo.ApplicationFiles
                oUserFiles = Files.AddNew
                With oUserFiles
                    .FileSeq = oSourceFiles.FileSeq
                    .FileName = oSourceFiles.FileName
                    .FileTypeCode = oSourceFiles.FileTypeCode
                    .PrintStyleCode = oSourceFiles.PrintStyleCode
                    .Copies = 1
                    .DeleteFlag = False
                    .PrintFlag = False
                End With
            Next

        End Sub

#End Region

#Region " Private Sub OnDefaultFlagChanged() "

        Private Sub OnDefaultFlagChanged()

            Dim oObjectArr As IBusinessObject() = Nothing

            If Not Me.Container Is Nothing Then
                ' Clears DefaultFlag on each other default setup. That assignment goes through the
                ' setter with False, which skips the confirmation, so this does not recurse.
                oObjectArr = Me.Container.FindAll("DefaultFlag", True)

                If Not oObjectArr Is Nothing AndAlso oObjectArr.Length > 0 Then

                    Dim oileSetup As IReportingUserSetup

                    For Each oileSetup In oObjectArr
                        If Not Utilities.StringsEqual(Me.SetupCode, oileSetup.SetupCode) Then
                            oileSetup.DefaultFlag = False
                        End If
                    Next

                End If
            End If
        End Sub

#End Region

#Region "Private Sub SetValueInOtherObjects() "

        Private Sub SetValueInOtherObjects()
            Dim oUserParam As IReportingUserParameter
            Dim oFiles As IReportingUserFile

            For Each oUserParam In Me.Parameters
                ' Uses the stored, already trimmed code. The local oUserParam here hides the field
                ' of the same name.
                oUserParam.SetupCode = MyBase.SetupCode
            Next

            For Each oFiles In Me.Files
                oFiles.SetupCode = MyBase.SetupCode
            Next

        End Sub

#End Region

#Region "Private Sub RenderControls() "

        Private Sub RenderControls()

            Dim oUserParam As IReportingUserParameter
            Dim oApplParam As IReportingApplicationParameter

            ' Finds the matching application parameter by name, then branches on date type "D" or,
            ' for other types, on the upper-cased control type, so "chk" matches CHK.
            For Each oUserParam In Parameters

                oApplParam = GetApplParameter(oUserParam.ParameterName)

                If Not oApplParam Is Nothing Then

                    If Utilities.StringsEqual(oApplParam.DatatypeCodeString, "D") Then

                    Else

                        Select Case oApplParam.ControltypeCodeString.ToUpper()

                            Case "CHK"

                            Case "CHECKBOX"

                        End Select
                    End If
                End If

            Next

        End Sub

#End Region

#Region "Private Function GetApplParameter(ByVal ParamName As String) As IReportingApplicationParameter "

        Private Function GetApplParameter(ByVal ParamName As String) As IReportingApplicationParameter

            Return CType(ApplicationInfo.ApplicationParameters.FindObject("ParameterName", ParamName), IReportingApplicationParameter)

        End Function

#End Region

#Region " Private Sub CreateUserParameters() "

        Private Sub CreateUserParameters()
            Dim oParameter As IReportingUserParameter

            For Each oParameter In Parameters
                ' Adds to oUserSetup, so CopySetup must have set it first. Name, default value,
                ' help text and prompt flag are copied unchanged.
                oUserParam = oUserSetup.Parameters.AddNew
                With oUserParam
                    .ParameterName = oParameter.ParameterName
                    .DefaultValue = oParameter.DefaultValue
                    .HelpText = oParameter.HelpText
                    .PromptFlag = oParameter.PromptFlag
                End With
            Next
        End Sub

#End Region

#Region " Private Sub CreateUserFiles() "

        Private Sub CreateUserFiles()
            Dim oFiles As IReportingUserFile

            For Each oFiles In Files
                ' Copies sequence, name, type and print style from this setup's files, but resets
                ' copies to 1 and both flags to False, as BuildRow does.
                oUserFile = oUserSetup.Files.AddNew
                With oUserFile
                    .FileSeq = oFiles.FileSeq
                    .FileName = oFiles.FileName
                    .FileTypeCode = oFiles.FileTypeCode
                    .PrintStyleCode = oFiles.PrintStyleCode
                    .Copies = 1
                    .DeleteFlag = False
                    .PrintFlag = False
                End With
            Next
        End Sub

#End Region

    End Class

End Namespace
