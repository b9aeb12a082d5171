' Extends the generated transcript program CE object with its validation. Each Validate call
' clears the "CECreditTypeCode" cache entry, checks that the linked program exists, then runs the
' base rules.
Imports CALNENIX.API.Core

Namespace TranscriptInfo
  <Serializable()>
  Public Class TranscriptProgramCE
    Inherits CALNENIX.API.Generated.TranscriptInfo.TranscriptProgramCE
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub
#Region " Business Rules "

    Public Overrides Sub Validate()
      ' Cleared on every call, before the integrity check and the base rules run.
      App.CodeCache.Clear("CECreditTypeCode")

#Region "Data Integrity"

      ValidateDataIntegrity()

#End Region

      MyBase.Validate()
    End Sub

#Region "Data Integrity"

    Private Sub ValidateDataIntegrity()
      ' Create issue if the program doesn't exists in ProgramCred table
      InvalidProgramIssue.Assert(ProgramInfo Is Nothing, Me)
    End Sub

#End Region

#End Region

  End Class
End Namespace
