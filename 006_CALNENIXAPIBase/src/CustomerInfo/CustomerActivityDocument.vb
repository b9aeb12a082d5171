' Checks, after base validation, whether the file at the document's upload path can be opened
' exclusively, and reports an upload issue when it cannot. Constructors pass straight to the
' generated base class, and the upload-required flag lives in a private field.
Namespace CustomerInfo
<Serializable()>
Public Class CustomerActivityDocument
    Inherits Generated.CustomerInfo.CustomerActivityDocument

    ''' <summary>
    ''' Backing store for the overridden IsFileUploadRequired. It starts False on every new
    ''' instance.
    ''' </summary>
    Private _IsFileUploadRequired As Boolean = False
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Overrides Property IsFileUploadRequired As Boolean
        Get
            Return _IsFileUploadRequired
        End Get
        Set(value As Boolean)
            _IsFileUploadRequired = value
        End Set
    End Property

   
    Public Overrides Sub Validate()
        MyBase.Validate()
        Dim fs As System.IO.FileStream
        Dim hasIllegalFileDescription As Boolean = False
        'check document filename validations
        Try
            ' Opening with FileShare.None fails while any other process holds the file open. Any
            ' exception, including a missing file or a bad path, sets the flag.
            fs = System.IO.File.Open(DocumentUploadPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
        Catch ex As Exception
            hasIllegalFileDescription = True
        Finally
            If Not IsNothing(fs) Then
                fs.Close()
            End If
            fs = Nothing
        End Try

        ' The Assert call receives the flag and the message together with this object.
        ErrorUploadingRelatedDocumentIssue.Assert(Me, hasIllegalFileDescription, "Please save and close the file before uploading.")

    End Sub

End Class
End Namespace
