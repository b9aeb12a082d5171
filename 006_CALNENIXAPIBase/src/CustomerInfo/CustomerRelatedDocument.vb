' Extends the generated customer related document object with a locally held upload-required flag
' and extra validation. For newly added records, Validate tries to open the file at
' RelatedDocumentPath exclusively, and any failure to open is reported as the file still being
' open.
Imports CALNENIX.API.Core

Namespace CustomerInfo

    <Serializable()>
    Public Class CustomerRelatedDocument
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerRelatedDocument
        ''' <summary>
        ''' Backing field for the overridden IsFileUploadRequired. It starts as False, and the
        ''' property reads and writes only this field.
        ''' </summary>
        Private _IsFileUploadRequired As Boolean = False

#Region "Constructor"
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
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

        Public Overrides Property IsFileUploadRequired As Boolean
            Get
                Return _IsFileUploadRequired
            End Get
            Set(value As Boolean)
                _IsFileUploadRequired = value
            End Set
        End Property

#Region "Common Validations for class"

        Public Overrides Sub Validate()
            Dim fs As IO.FileStream
            Dim strError As String = String.Empty
            Dim blnIsFileOpen As Boolean = False
            MyBase.Validate()
            Call CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", False)

            ' Add assertion to check if the current file is open, if yes then throw exception

            If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                Try
                    If strError.Length > 0 Then

                    End If
                    ' FileShare.None makes the open fail while another process holds the file, so
                    ' a document still open elsewhere triggers the error below.
                    fs = IO.File.Open(Me.RelatedDocumentPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)

                Catch ex As Exception
                    ' Every exception sets the flag, including a missing path or denied access, so
                    ' those cases also get the "save and close" message.
                    blnIsFileOpen = True
                Finally
                    ' Closing in Finally releases the exclusive handle on both paths, so
                    ' validation leaves no lock on the file.
                    If Not IsNothing(fs) Then fs.Close()
                    fs = Nothing
                End Try
                ErrorUploadingRelatedDocumentIssue.Assert(Me, blnIsFileOpen, "Please save and close the file before uploading.")
            End If

        End Sub


#End Region

    End Class
End Namespace
