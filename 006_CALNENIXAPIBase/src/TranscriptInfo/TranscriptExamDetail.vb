' Extends the generated transcript exam detail. Validation first clears the cached "TestCode"
' codes, then runs its own integrity step and the base validation. Deletion is refused while any
' transcript program is linked, and each refusal raises a details issue.
Option Strict On

Imports CALNENIX.Enumerations

Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Core.Validation

Imports Milerel.ApplicationServices

Namespace TranscriptInfo

  <Serializable()>
  Public Class TranscriptExamDetail
    Inherits CALNENIX.API.Generated.TranscriptInfo.TranscriptExamDetail

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#Region "Public Functions"

    Public Overrides Sub Validate()

      ' Drops the cached "TestCode" entries before the checks below run.
      Global.App.CodeCache.Clear("TestCode")

      Me.ValidateDataIntegrity()

      MyBase.Validate()

    End Sub

#End Region


#Region "Non-persistent Properties"

    Public Overrides ReadOnly Property CanDelete As Boolean
      Get
        Dim Result As Boolean

        ' A TranscriptProgramInfo that is Nothing counts as empty and allows deletion.
        If Me.TranscriptProgramInfo IsNot Nothing AndAlso Me.TranscriptProgramInfo.Count > 0 Then
          Result = False
        Else
          Result = True
        End If

        ' Each read of the property raises the EXAM_DTLS issue whenever deletion is refused.
        DetailsExistsIssue.Assert(Not Result, Me, "EXAM_DTLS")

        Return Result
      End Get
    End Property

#End Region

#Region "Private Functions"

    Private Sub ValidateDataIntegrity()

    End Sub

#End Region
    
  End Class

End Namespace
