' Sets defaults for a new hotel blocking room and checks its counts and date during validation.
' BuildRow dates the room on the meeting product's start date, takes the current organization's
' currency, and starts with one room for one night. Validate compares blocked rooms with reserved
' rooms, and the room date with the event start and the block's expiration.
Option Strict On
Option Explicit On

Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.Banquet

Namespace MiscellaneousInfo

    <Serializable()> _
     Partial Public Class HotelBlockingRoom
        Inherits CALNENIX.API.Generated.MiscellaneousInfo.HotelBlockingRoom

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


#End Region


#Region "Build Row"
        ''' <summary>
        ''' Builds the unsaved row
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            RoomDate = ProductInfo.MeetingProduct.StartDate

            CurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCode
            RoomsBlocked = 1
            Nights = 1

        End Sub
#End Region

#Region "Overrides"

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Raised when fewer rooms are blocked than reserved, such as 3 blocked against 5
            ' reserved; equal counts pass.
            RoomsBlockedIssue.Assert(RoomsBlocked < RoomsReserved, Me, "Rooms Blocked")

            Dim lRoomDateIssueType As Integer 
            ' The room date passes when it is on or after the event start date and one of these
            ' holds: there is no parent block, the block has no expiration date, or the block does
            ' not expire before the room date. A room dated the day before the start raises the
            ' warning.
            If (ProductInfo.MeetingProduct.StartDate.Date <= RoomDate.Date AndAlso (HotelBlock Is Nothing OrElse HotelBlock.BlockExpirationDate = Nothing OrElse _
                     HotelBlock.BlockExpirationDate >= RoomDate)) Then
                lRoomDateIssueType = 0
            Else
                lRoomDateIssueType = 1
            End If

            RoomDateIssue.Assert(lRoomDateIssueType <> 0, Me)
        End Sub

#End Region

    End Class

End Namespace
