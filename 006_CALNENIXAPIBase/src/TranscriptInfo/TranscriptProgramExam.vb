' Extends the generated transcript program exam object. Validate runs its own integrity step,
' which has no checks, before the base rules, and BuildRow fills the passing grade code from the
' linked program.
Namespace TranscriptInfo
  <Serializable()>
  Public Class TranscriptProgramExam
    Inherits CALNENIX.API.Generated.TranscriptInfo.TranscriptProgramExam
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(Container As Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    Public Sub New(Container As Core.IBusinessObjectCollection, Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub
#Region " Business Rules "

    Public Overrides Sub Validate()

#Region "Data Integrity"

      ValidateDataIntegrity()

#End Region

      MyBase.Validate()
    End Sub

    ''' <summary>
    ''' After the base builds the row, a non-empty passing grade code on ProgramInfo overwrites this
    ''' object's value. With no program, or an empty code, the base value stays.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      If Not ProgramInfo Is Nothing AndAlso Not String.IsNullOrEmpty(ProgramInfo.PassingGradeCodeString) Then
        PassingGradeCodeString = ProgramInfo.PassingGradeCodeString
      End If
    End Sub

#Region "Data Integrity"

    Private Sub ValidateDataIntegrity()
    End Sub

#End Region

#End Region

  End Class
End Namespace
