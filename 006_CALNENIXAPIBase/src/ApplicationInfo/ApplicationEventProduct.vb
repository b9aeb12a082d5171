' Exposes an event product's details as read-only properties, each read straight from a related
' object: product code and short name from ProductInfo, email address and recipient type from
' EventEmailAddressInfo.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo


Namespace ApplicationInfo

<Serializable()>
Public Class ApplicationEventProduct
  Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationEventProduct

#Region "Constructors"
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#Region "Properties"

  ''' <summary>
  ''' Reads through ProductInfo on each access, so the value follows whichever product that object
  ''' holds.
  ''' </summary>
  Public Overrides ReadOnly Property ProductCode As String
    Get
      Return Me.ProductInfo.ProductCode
    End Get
  End Property

  Public Overrides ReadOnly Property ShortName As String
    Get
      Return Me.ProductInfo.ShortName
    End Get
  End Property

  Public Overrides ReadOnly Property EmailAddress As String
    Get
      Return EventEmailAddressInfo.EmailAddress
    End Get
  End Property

  ''' <summary>
  ''' Returns the recipient type's code string, not a code object.
  ''' </summary>
  Public Overrides ReadOnly Property RecipientType As String
    Get
      Return EventEmailAddressInfo.RecipientTypeCodeString
    End Get
  End Property


#End Region

End Class
End Namespace
