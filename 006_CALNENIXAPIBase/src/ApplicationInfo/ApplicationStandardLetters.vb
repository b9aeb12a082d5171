' Extends the generated standard-letter collection so that, once the collection has saved, each
' letter it contains uploads its file to the server through
' ApplicationStandardLetter.UploadFileOnTheServer.
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationStandardLetters
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationStandardLetters


    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Each letter uploads its own file, and only after a successful save. A failed save uploads
    ''' nothing.
    ''' </summary>
    Private Sub ApplicationStandardLetters_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
      If SaveSuccessful Then
        ' Only the letters in the collection when AfterSave fires are visited. An exception from
        ' one upload leaves the handler, so the letters after it in the list are not uploaded.
        For Each standardLetter As ApplicationStandardLetter In Me
          standardLetter.UploadFileOnTheServer()
        Next
      End If
    End Sub
  End Class
End Namespace
