' Extends the generated procurement detail object with read-only display names taken from its
' related location and procurement records.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

    <Serializable()> _
    Public Class FundRaisingProcurementDetail
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProcurementDetail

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

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Properties"

        ''' <summary>
        ''' Returns the related location's name, or an empty string when LocationInfo does not
        ''' resolve.
        ''' </summary>
        Public Overrides ReadOnly Property LocationName As String
            Get
                If LocationInfo IsNot Nothing Then
                    Return LocationInfo.LocationName
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Returns the related procurement's name, or an empty string when ProcurementInfo does not
        ''' resolve.
        ''' </summary>
        Public Overrides ReadOnly Property ProcurementItemName As String
            Get
                If ProcurementInfo IsNot Nothing Then
                    Return ProcurementInfo.ProcurementName
                End If
                Return String.Empty
            End Get
        End Property
#End Region

    End Class

End Namespace
