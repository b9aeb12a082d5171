' Market detail row linking a market code to a product within a subsystem. Changing the subsystem
' clears both product fields, and Validate flags a product code or parent product that does not
' resolve to ProductInfo.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations

Namespace MarketingInfo
<Serializable()> Public Class MarketingMarketDetail
    Inherits CALNENIX.API.Generated.MarketingInfo.MarketingMarketDetail

    #Region "Constructors"

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
    
    #Region "Public"

#Region "Validation"

    Public Overrides Sub Validate()
        MyBase.Validate()

        InvalidProductIssue.Assert((ProductCode.Length > 0 OrElse ParentProduct.Length > 0) AndAlso ProductInfo Is Nothing, Me)
    End Sub

#End Region

#Region "Properties"

    Public Overrides Property Subsystem() As ICode
        Get
            Return MyBase.Subsystem
        End Get
        Set(ByVal value As ICode)
            ' Reads value.Code, so value must not be Nothing. Reassigning the same subsystem keeps
            ' the product fields.
            If SubsystemString <> value.Code Then
                MyBase.Subsystem = value
                ProductCode = ""
                ParentProduct = ""
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ProductDescription() As String
        Get
            ' There is no null check here, so ProductInfo must resolve before the description is
            ' read.
            Return ProductInfo.LongName
        End Get
    End Property

#End Region

  #End Region

End Class
End Namespace
