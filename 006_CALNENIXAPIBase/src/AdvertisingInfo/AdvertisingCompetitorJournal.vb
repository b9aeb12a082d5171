' Extends the generated competitor-journal record with a delete guard. A journal that still has
' competitor ads cannot be deleted, and a CannotDeleteIssue is raised whenever such ads exist.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AdvertisingInfo

Namespace AdvertisingInfo

<Serializable()> Public Class AdvertisingCompetitorJournal
    Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingCompetitorJournal
#Region "Serialization support"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Constructors"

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

#Region "Public Property Overrides"

    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            Dim boolCancelDelete As Boolean

            boolCancelDelete = MyBase.CanDelete
            If boolCancelDelete Then
                ' The ad count is checked only when the base class allows deletion. For example,
                ' two competitor ads make the result False.
                boolCancelDelete = Me.CompetitorAds.Count = 0
            End If

            ' The issue is asserted whenever ads exist, even when the base class has already
            ' refused deletion.
            CannotDeleteIssue.Assert(Me.CompetitorAds.Count > 0, Me)

            Return boolCancelDelete
        End Get
    End Property

#End Region
End Class
End Namespace
