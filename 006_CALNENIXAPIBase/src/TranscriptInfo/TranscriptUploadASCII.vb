' Extends the generated transcript upload ASCII object. Its constructors forward to the base, and
' its Validate runs an integrity step with no checks before the base rules.
Namespace TranscriptInfo
  <Serializable()>
  Public Class TranscriptUploadASCII
    Inherits CALNENIX.API.Generated.TranscriptInfo.TranscriptUploadASCII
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

#Region "Data Integrity"

    ''' <summary>
    ''' Rules added here run before MyBase.Validate.
    ''' </summary>
    Private Sub ValidateDataIntegrity()

    End Sub

#End Region

#End Region

  End Class
End Namespace
