' Extends the generated contract-contact business object with a check that only one contact in the
' owning collection is marked primary. The constructors pass straight to the base class. Setting
' PrimaryContactFlag stores the value first, then searches the container for flagged contacts and
' reports the result through InvalidPrimaryContactFlagIssue.
Imports CALNENIX.API.Core

Namespace AdvertisingInfo

  <Serializable()> _
  Public Class AdvertisingContractContact
    Inherits Generated.AdvertisingInfo.AdvertisingContractContact


#Region " Constructors "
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
#End Region

#Region "Properties"
    Public Overrides Property PrimaryContactFlag() As Boolean
      Get
        Return MyBase.PrimaryContactFlag
      End Get
      Set(ByVal Value As Boolean)
        MyBase.PrimaryContactFlag = Value
        Dim invalidFlag As Boolean
        If Value Then
          ' The base value is stored before this search, so the search sees the new flag; a result
          ' of two or more flagged contacts makes the flag invalid.
          Dim foundChildBO() As IBusinessObject = Container.FindAll("PrimaryContactFlag", True)
          If Not foundChildBO Is Nothing Then
            invalidFlag = foundChildBO.Length > 1
          End If
        End If
        ' invalidFlag stays False when the value is False or FindAll returns Nothing, so those
        ' cases pass False to Assert.
        InvalidPrimaryContactFlagIssue.Assert(invalidFlag, Me)
      End Set
    End Property
#End Region

  End Class

End Namespace
