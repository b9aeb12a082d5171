' Extends the generated contract-media business object so that changing the media code checks the
' media record it points to. The constructors pass straight to the base class. The setter stores
' the code, reads the related Media, and reports the result through InActiveMediaIssue.
Imports CALNENIX.API.Core
Namespace AdvertisingInfo
  <Serializable()> _
  Public Class AdvertisingContractMedia
    Inherits Generated.AdvertisingInfo.AdvertisingContractMedia

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Overrides Property MediaCode() As String
      Get
        Return MyBase.MediaCode
      End Get
      Set(value As String)
        Dim invalidFlag As Boolean = False
        MyBase.MediaCode = value
        ' This reduces to Media Is Nothing OrElse Not Media.ActiveFlag, so a missing or inactive
        ' media sets the flag.
        invalidFlag = Not (Not (Media Is Nothing) AndAlso (Media Is Nothing OrElse Media.ActiveFlag))
        InActiveMediaIssue.Assert(invalidFlag, Me)
      End Set
    End Property

  End Class
End Namespace
