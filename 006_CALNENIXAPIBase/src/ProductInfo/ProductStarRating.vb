' Adds small behaviours to the generated product star rating record: it stamps the time when a
' rating is flagged inappropriate, returns the review date without its time part, and derives
' whether an order is attached.
Imports CALNENIX.API.Core

Namespace ProductInfo
<Serializable()> _
Public Class ProductStarRating
    Inherits CALNENIX.API.Generated.ProductInfo.ProductStarRating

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

    Public Overrides Property InappropriateFlag As Boolean
        Get
            Return MyBase.InappropriateFlag
        End Get
        Set(value As Boolean)
            ' Only an actual change is written. Turning the flag on stamps InappropriateFlagDate
            ' with the server time, while turning it off leaves the earlier stamp in place.
            If value <> MyBase.InappropriateFlag Then
                MyBase.InappropriateFlag = value
                If value Then
                    InappropriateFlagDate = Global.App.ServerDateTime
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads drop the time of day; writes store the value unchanged.
    ''' </summary>
    Public Overrides Property ReviewDate As Date
        Get
            Return MyBase.ReviewDate.Date
        End Get
        Set(ByVal value As Date)
            MyBase.ReviewDate = value
        End Set
    End Property

    ''' <summary>
    ''' True when OrderNumber is non-empty.
    ''' </summary>
    Public Overrides ReadOnly Property HasAssociatedOrderFlag As Boolean
        Get
            Return OrderNumber.Length > 0
        End Get
    End Property

End Class
End Namespace
