' Computes an advertising product's remaining sale quantity per issue as sale minus sold, rather
' than reading a stored value, and reports availability from that result. The advertising
' product's per-issue filter matches its AvailableForSale criterion against this availability.
Option Explicit On

Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisingProductQuantityByIssueView
        Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingProductQuantityByIssueView

#Region "Construct"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Default Implementation"

        Public Overrides ReadOnly Property RestrictedRemainingForSaleQuantity As Long
            Get
                Return (MyBase.RestrictedSaleQuantity - MyBase.RestrictedSoldQuantity)
            End Get
        End Property

        Public Overrides ReadOnly Property HasQuantityAvailableForSale As Boolean
            Get
                ' Only a positive remainder counts as available. Sale 10 with 10 sold gives 0 and
                ' false, and an oversold row gives a negative remainder and also false.
                Return (Me.RestrictedRemainingForSaleQuantity > 0)
            End Get
        End Property

#End Region

    End Class
End Namespace
