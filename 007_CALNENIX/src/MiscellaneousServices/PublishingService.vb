' Moves screen definitions between a local folder and the server by building upload, download and
' information requests and sending each one synchronously through the application's current
' delivery strategy. Uploads read one local file whose extension is the ScreenFileType name.
' Downloads write whichever parts the response carries, replacing any local file of the same name.
' The older screen methods handle every part in one round trip, while the web methods tag each
' request with a PublishingSourceType and fetch parts one at a time through DownloadFile. Empty
' folder or screen names make the upload and download methods return False without contacting the
' server, and processor exceptions are rethrown.
Imports CALNENIX.Server.BusinessMessages.PublishingServices
Imports CALNENIX.Messaging
Imports Milerel
Imports System.IO
Imports CALNENIX.Common
Imports CALNENIX.Enumerations.Configuration
Imports CALNENIX.Messaging.Authentication

Namespace MiscellaneousServices
<Serializable()> Public Class PublishingService

    Public Shared Function UploadScreen(ByVal Directory As String, ByVal ScreenName As String, ByVal FileType As ScreenFileType) As Boolean
        Dim ScreenUploadRequest As ScreenUploadRequest
        Dim ScreenResponse As ScreenUploadResponse
        Try
            If (String.IsNullOrEmpty(Directory) OrElse String.IsNullOrEmpty(ScreenName)) Then
                Return False
            End If

            ' ChangeExtension replaces any extension already on the screen name, so screen
            ' "Orders.old" with a type whose name is XML becomes Orders.XML inside Directory.
            Dim curScreenFile As String = Path.ChangeExtension(Path.Combine(Directory, ScreenName), FileType.ToString)

            If (IO.File.Exists(curScreenFile)) Then

                ' Overwrite is always set, so the request asks the server to replace a screen of
                ' the same name.
                ScreenUploadRequest _
                    = New ScreenUploadRequest With {
                        .Content = IO.File.ReadAllBytes(curScreenFile),
                        .Overwrite = True,
                        .ScreenName = ScreenName,
                        .FileType = FileType
                    }

                ScreenResponse = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(ScreenUploadRequest)
                ' True means only that the file existed and was sent; the response is never
                ' inspected, and False means the file was not found.
                Return True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ScreenUploadRequest = Nothing
            ScreenResponse = Nothing
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Fetches the screen definition, task definition and workflow rule app in one request and
    ''' writes them as ScreenName with the extensions XML, TASKS and Ruleapp. Each part is written
    ''' only if the response carries it, so a missing part leaves any existing local file untouched.
    ''' The result is True whenever a response arrives, even one with no parts, and False when the
    ''' folder does not exist.
    ''' </summary>
    Public Shared Function DownLoadScreen(ByVal DownloadPath As String, ByVal ScreenName As String) As Boolean
        Dim ScreenDownloadRequest As ScreenDownloadRequest
        Dim ScreenDownload As ScreenDownloadResponse
        Try
            If String.IsNullOrEmpty(DownloadPath) OrElse String.IsNullOrEmpty(ScreenName) Then
                Return False
            End If

            If Directory.Exists(DownloadPath) Then
                Dim curTaskFile As String = Path.Combine(DownloadPath, Path.ChangeExtension(ScreenName, "TASKS"))
                Dim curScreenFile As String = Path.Combine(DownloadPath, Path.ChangeExtension(ScreenName, "XML"))
                Dim workflowFile As String = Path.Combine(DownloadPath, Path.ChangeExtension(ScreenName, "Ruleapp"))

                ScreenDownloadRequest = New ScreenDownloadRequest()
                ScreenDownloadRequest.ScreenName = ScreenName
                ScreenDownload = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(ScreenDownloadRequest)

                If ScreenDownload IsNot Nothing Then
                    If (ScreenDownload.ScreenDefinition IsNot Nothing) Then
                        If (IO.File.Exists(curScreenFile)) Then
                            IO.File.Delete(curScreenFile)
                        End If
                        IO.File.WriteAllBytes(curScreenFile, ScreenDownload.ScreenDefinition)
                    End If
                    If (ScreenDownload.TaskDefinition IsNot Nothing) Then
                        If (IO.File.Exists(curTaskFile)) Then
                            IO.File.Delete(curTaskFile)
                        End If
                        IO.File.WriteAllBytes(curTaskFile, ScreenDownload.TaskDefinition)
                    End If
                    If ScreenDownload.WorkflowRuleApp IsNot Nothing Then
                        If (IO.File.Exists(workflowFile)) Then
                            IO.File.Delete(workflowFile)
                        End If
                        IO.File.WriteAllBytes(workflowFile, ScreenDownload.WorkflowRuleApp)
                    End If

                    Return True
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ScreenDownloadRequest = Nothing
            ScreenDownload = Nothing
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Passes the configuration layer and the IncludeHashsum flag to the server and returns its
    ''' ScreenInfo DataSet, or Nothing when no response arrives.
    ''' </summary>
    Public Shared Function GetScreenList(ScreenType As ConfigurationLayerType, IncludeHashsum As Boolean) As DataSet
        Dim ScreenListRequest As ScreenInformationRequest
        Dim ScreenList As ScreenInformationResponse
        Try
            ScreenListRequest = New ScreenInformationRequest()
            ScreenListRequest.ScreenType = ScreenType
            ScreenListRequest.IncludeHashsum = IncludeHashsum

            ScreenList = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(ScreenListRequest)
            If ScreenList IsNot Nothing Then
                Return ScreenList.ScreenInfo
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ScreenListRequest = Nothing
            ScreenList = Nothing
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Works like UploadScreen but marks the request as a web screen upload; result stays False
    ''' unless the local file exists and is sent.
    ''' </summary>
    Public Shared Function UploadWebScreen(ByVal directory As String, ByVal screenName As String, ByVal fileType As ScreenFileType) As Boolean
        Dim result As Boolean
        If Not IsScreenValid(directory, screenName) Then
            Return False
        End If
        Dim request As ScreenUploadRequest
        Dim response As ScreenUploadResponse

        Try
            Dim curScreenFile As String = Path.ChangeExtension(Path.Combine(directory, screenName), fileType.ToString)

            If (File.Exists(curScreenFile)) Then

                request =
                    New ScreenUploadRequest With {
                        .Content = File.ReadAllBytes(curScreenFile),
                        .Overwrite = True,
                        .ScreenName = screenName,
                        .FileType = fileType,
                        .PublishingSource = PublishingSourceType.WebScreen
                    }
                ' The response is not examined, so True reports only that the send returned
                ' without throwing.
                response = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(request)
                result = True
            End If
            Return result
        Catch ex As Exception
            Throw ex
        Finally
            request = Nothing
            response = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fetches one part of a screen per call. Dll requests are tagged WebDll and all other types
    ''' WebScreen, and the response is cast to ScreenDownloadWebDllResponse or
    ''' ScreenDownloadResponse to match. The result is True only when the requested part was present
    ''' and written; for dll and RULEAPP an empty byte array also counts as absent. For example, a
    ''' CSS request whose response has no CssDefinition returns False and leaves any existing .CSS
    ''' file in place.
    ''' </summary>
    Protected Shared Function DownloadFile(ByVal downloadPath As String, ByVal screenName As String, ByVal downloadFileType As FileType) As Boolean
        Dim result As Boolean

        If Not IsScreenValid(downloadPath, screenName) Then
            Return False
        End If
        Dim request As ScreenDownloadRequest
        ' Declared as the common base type because the concrete response class depends on the
        ' publishing source chosen below.
        Dim response As MessageWithAccessToken
        Try
            If Directory.Exists(downloadPath) Then
                request = New ScreenDownloadRequest()
                request.ScreenName = screenName
                ' The dll part comes from a separate publishing source, so it needs its own
                ' request and cannot arrive together with the XML, tasks or CSS parts.
                If downloadFileType = FileType.dll Then
                    request.PublishingSource = PublishingSourceType.WebDll
                Else
                    request.PublishingSource = PublishingSourceType.WebScreen
                End If


                response = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(request)
                If response IsNot Nothing Then
                    Select Case downloadFileType
                        Case FileType.XML
                            Dim curScreenFile As String = Path.Combine(downloadPath, Path.ChangeExtension(screenName, "XML"))
                            If CType(response, ScreenDownloadResponse).ScreenDefinition IsNot Nothing Then
                                If (File.Exists(curScreenFile)) Then
                                    File.Delete(curScreenFile)
                                End If
                                File.WriteAllBytes(curScreenFile, CType(response, ScreenDownloadResponse).ScreenDefinition)
                                result = True
                            End If
                        Case FileType.Tasks
                            Dim curTaskFile As String = Path.Combine(downloadPath, Path.ChangeExtension(screenName, "TASKS"))
                            If CType(response, ScreenDownloadResponse).TaskDefinition IsNot Nothing Then
                                If (File.Exists(curTaskFile)) Then
                                    File.Delete(curTaskFile)
                                End If
                                File.WriteAllBytes(curTaskFile, CType(response, ScreenDownloadResponse).TaskDefinition)
                                result = True
                            End If
                        Case FileType.CSS
                            Dim curCssfile As String = Path.Combine(downloadPath, Path.ChangeExtension(screenName, "CSS"))
                            If CType(response, ScreenDownloadResponse).CssDefinition IsNot Nothing Then
                                If (File.Exists(curCssfile)) Then
                                    File.Delete(curCssfile)
                                End If
                                File.WriteAllBytes(curCssfile, CType(response, ScreenDownloadResponse).CssDefinition)
                                result = True
                            End If
                        Case FileType.dll
                            Dim curDllfile As String = Path.Combine(downloadPath, Path.ChangeExtension(screenName, "dll"))
                            If CType(response, ScreenDownloadWebDllResponse).DllContent IsNot Nothing AndAlso CType(response, ScreenDownloadWebDllResponse).DllContent.Length > 0 Then

                                If (File.Exists(curDllfile)) Then
                                    File.Delete(curDllfile)
                                End If
                                File.WriteAllBytes(curDllfile, CType(response, ScreenDownloadWebDllResponse).DllContent)
                                result = True
                            End If
                        Case FileType.RULEAPP
                            Dim curRuleApp As String = Path.Combine(downloadPath, Path.ChangeExtension(screenName, "RULEAPP"))
                            If CType(response, ScreenDownloadResponse).WorkflowRuleApp IsNot Nothing AndAlso CType(response, ScreenDownloadResponse).WorkflowRuleApp.Length > 0 Then
                                If (File.Exists(curRuleApp)) Then
                                    File.Delete(curRuleApp)
                                End If
                                File.WriteAllBytes(curRuleApp, CType(response, ScreenDownloadResponse).WorkflowRuleApp)
                                result = True
                            End If
                    End Select
                End If
            End If
            Return result

        Catch ex As Exception
            Throw ex
        Finally
            request = Nothing
            response = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Makes four separate requests, one per part. The result is True only when the XML, tasks and
    ''' CSS parts were all written; the rule app is saved when present but does not affect the
    ''' result. All four downloads run before the result is combined, so one missing part does not
    ''' stop the others from being saved.
    ''' </summary>
    Public Shared Function DownLoadWebScreen(ByVal DownloadPath As String, ByVal ScreenName As String) As Boolean

        Dim bDownLoadCSS As Boolean
        Dim bDownLoadTask As Boolean
        Dim bDownLoadXML As Boolean
        Dim bDownLoadRuleApp As Boolean

        bDownLoadXML = DownloadFile(DownloadPath, ScreenName, FileType.XML)
        bDownLoadTask = DownloadFile(DownloadPath, ScreenName, FileType.Tasks)
        bDownLoadCSS = DownloadFile(DownloadPath, ScreenName, FileType.CSS)
        bDownLoadRuleApp = DownloadFile(DownloadPath, ScreenName, FileType.RULEAPP)

        Return bDownLoadXML And bDownLoadTask And bDownLoadCSS
    End Function

    ''' <summary>
    ''' Saves the compiled web dll as ScreenName.dll; returns False when the server sends no content
    ''' or an empty array.
    ''' </summary>
    Public Shared Function DownLoadWebDLL(ByVal DownloadPath As String, ByVal ScreenName As String) As Boolean

        Return DownloadFile(DownloadPath, ScreenName, FileType.dll)
    End Function

    ''' <summary>
    ''' Saves only the workflow rule app as ScreenName.RULEAPP, tagged as a web screen request;
    ''' returns False when the response has none or an empty one.
    ''' </summary>
    Public Shared Function DownLoadWorkFlowFile(ByVal DownloadPath As String, ByVal ScreenName As String) As Boolean

        Return DownloadFile(DownloadPath, ScreenName, FileType.RULEAPP)
    End Function

    ''' <summary>
    ''' Works like GetScreenList but limits the listing to web screens by tagging the request with
    ''' the WebScreen publishing source.
    ''' </summary>
    Public Shared Function GetWebScreenList(ScreenType As ConfigurationLayerType, IncludeHashsum As Boolean) As DataSet
        Dim ScreenListRequest As ScreenInformationRequest
        Dim ScreenList As ScreenInformationResponse
        Try
            ScreenListRequest = New ScreenInformationRequest()
            ScreenListRequest.ScreenType = ScreenType
            ScreenListRequest.IncludeHashsum = IncludeHashsum
            ScreenListRequest.PublishingSource = PublishingSourceType.WebScreen
            ScreenList = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(ScreenListRequest)
            If ScreenList IsNot Nothing Then
                Return ScreenList.ScreenInfo
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ScreenListRequest = Nothing
            ScreenList = Nothing
        End Try
        Return Nothing
    End Function

#Region "Private methods"

    ''' <summary>
    ''' Only null and empty strings are rejected, so whitespace-only names pass and later reach path
    ''' building.
    ''' </summary>
    Private Shared Function IsScreenValid(ByVal directory As String, ByVal screenName As String) As Boolean
        If (String.IsNullOrEmpty(directory) OrElse String.IsNullOrEmpty(screenName)) Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region "Protected types"
    ''' <summary>
    ''' Selects which part DownloadFile requests; each member maps to one response field and one
    ''' fixed file extension there.
    ''' </summary>
    Protected Enum FileType
        XML
        Tasks
        CSS
        dll
        RULEAPP
    End Enum
#End Region


    ''' <summary>
    ''' Uploads a file in the same way as UploadWebScreen but tags it as a user-generated dll; the
    ''' local extension still comes from the ScreenFileType name, and True means only that the file
    ''' existed and was sent.
    ''' </summary>
    Public Shared Function UploadUserGeneratedDll(ByVal directory As String, ByVal screenName As String, ByVal fileType As ScreenFileType) As Boolean
        Dim result As Boolean
        If Not IsScreenValid(directory, screenName) Then
            Return False
        End If
        Dim request As ScreenUploadRequest
        Dim response As ScreenUploadResponse

        Try
            Dim curScreenFile As String = Path.ChangeExtension(Path.Combine(directory, screenName), fileType.ToString)

            If (File.Exists(curScreenFile)) Then

                request =
                    New ScreenUploadRequest With {
                        .Content = File.ReadAllBytes(curScreenFile),
                        .Overwrite = True,
                        .ScreenName = screenName,
                        .FileType = fileType,
                        .PublishingSource = PublishingSourceType.UserGeneratedDll
                    }
                response = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(request)
                result = True
            End If
            Return result
        Catch ex As Exception
            Throw ex
        Finally
            request = Nothing
            response = Nothing
        End Try
    End Function
End Class

End Namespace
