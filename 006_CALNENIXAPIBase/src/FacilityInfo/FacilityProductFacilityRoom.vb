' Exposes a facility product room's name and dimensions by reading them from its RoomDetail
' object. Each of the four overridden read-only properties applies the same guard, a non-empty
' FacilityRoomId string and a present RoomDetail. When the guard fails, the property returns an
' empty name or zero.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.Data
Imports CALNENIX.API.Base.ExhibitionInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.API.IssueTypes

Namespace FacilityInfo

    <Serializable()> _
    Public Class FacilityProductFacilityRoom
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityProductFacilityRoom

        Private _FacilityRoomName As String = String.Empty
        Private _FacilityRoomLength, _FacilityRoomWidth, _FacilityRoomSquareArea As Decimal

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

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


#End Region

#Region "Declarations"

        Public Overrides ReadOnly Property FacilityRoomName() As String
            Get
                ' Nothing is cached: every read goes back to RoomDetail, so a changed room shows
                ' up on the next access.
                If FacilityRoomId.ToString.Length > 0 AndAlso Not RoomDetail Is Nothing Then
                    Return RoomDetail.Description
                End If

                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property FacilityRoomLength() As Decimal
            Get
                If FacilityRoomId.ToString.Length > 0 AndAlso Not RoomDetail Is Nothing Then
                    ' Length, Width and RoomSquareArea are passed through as stored; the area is
                    ' not computed here from length times width.
                    Return RoomDetail.Length
                End If

                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FacilityRoomWidth() As Decimal
            Get
                ' This is the same guard as for the name and length, so all four properties must
                ' be kept in step if the condition changes.
                If FacilityRoomId.ToString.Length > 0 AndAlso Not RoomDetail Is Nothing Then
                    Return RoomDetail.Width
                End If

                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FacilityRoomSquareArea() As Decimal
            Get
                If FacilityRoomId.ToString.Length > 0 AndAlso Not RoomDetail Is Nothing Then
                    ' A missing RoomDetail gives 0 here, so a caller cannot tell an unknown room
                    ' from one of zero area.
                    Return RoomDetail.RoomSquareArea
                End If

                Return 0
            End Get
        End Property

#End Region

    End Class
End Namespace
