' Expands hotel room blocks that span several nights into one entry per night when the collection
' is validated. Validate runs the base validation first and, only if that succeeds, AddRoomDates
' walks the existing items. For each new item with more than one night, it appends copies dated on
' the following nights.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo
<Serializable()>
Public Class HotelBlockingRooms
    Inherits CALNENIX.API.Generated.MiscellaneousInfo.HotelBlockingRooms

#Region " Construction "
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

    ''' <summary>
    ''' Iterating backwards from the original count means rooms appended during the loop sit at
    ''' higher indexes and are never revisited, so copies are not expanded again. Example: a new
    ''' room on the 10th with Nights 3 adds rooms dated the 11th and 12th. Each copy takes the
    ''' product, customers, block, currency, rate, room counts and room type; Nights is not set on
    ''' the copies.
    ''' </summary>
    Private Sub AddRoomDates()
        Dim Add As Boolean
        Dim roomDate As DateTime
        Dim room As IHotelBlockingRoom
        Dim newroom As IHotelBlockingRoom
        Dim idx As Integer

        idx = Me.Count
        Do While idx > 0
            idx -= 1
            room = Me.Item(idx)
            Add = False
            With room
                roomDate = .RoomDate

                If .ObjectState = Enumerations.BusinessObjectState.New_ AndAlso
                 .Nights > 1 Then
                    For i = 1 To .Nights - 1
                        roomDate = roomDate.AddDays(1)

                        newroom = Me.CreateNew
                        Me.Add(newroom)
                        newroom.ProductId = .ProductId
                        newroom.FacilityMasterCustomer = .FacilityMasterCustomer
                        newroom.FacilitySubCustomer = .FacilitySubCustomer
                        newroom.BlockId = .BlockId
                        newroom.CurrencyCode = .CurrencyCode
                        newroom.RoomDate = roomDate
                        newroom.RoomRate = .RoomRate
                        newroom.RoomsBlocked = .RoomsBlocked
                        newroom.RoomsReserved = .RoomsReserved
                        newroom.RoomTypeCode = .RoomTypeCode

                        Add = True
                    Next
                End If

            End With
        Loop

    End Sub

#Region " Overidded Methods "
    ''' <summary>
    ''' Expansion happens after base validation, so the rows it adds are not checked by
    ''' MyBase.Validate in this call.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        Dim result As Boolean

        result = MyBase.Validate()
        If result Then
            AddRoomDates()
        End If

        Return result
    End Function

#End Region
End Class ' HotelBlockingRooms
End Namespace
