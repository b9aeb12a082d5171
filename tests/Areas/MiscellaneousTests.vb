Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Miscellaneous: hotel blocking, the rooms a meeting holds at a hotel, through 006's rules
  ''' (db/seed.sql: the meeting 94100 from 2030-06-10, the hotel HB0000000001 with KING rooms).
  ''' </summary>
  Public Class MiscellaneousTests
    Private Const Hotel As String = "HB0000000001"

    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Masters(Optional fill As Boolean = True) As IHotelBlockingMasters
      Dim found As IHotelBlockingMasters = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MiscellaneousInfo, "HotelBlockingMasters"), IHotelBlockingMasters)
      found.Filter.Add("ProductId", "94100")
      If fill Then found.Fill()
      Return found
    End Function

    Private Shared Function NewMaster(masters As IHotelBlockingMasters) As IHotelBlockingMaster
      Dim master As IHotelBlockingMaster = masters.AddNew()
      master.ProductId = 94100
      master.FacilityMasterCustomer = Hotel
      Return master
    End Function

    Private Shared Function AddRoom(master As IHotelBlockingMaster) As IHotelBlockingRoom
      Dim block As IHotelBlockingBlock = master.Blocks.AddNew()
      block.BlockTypeCode = block.BlockTypeCode.List("GROUP").ToCodeObject()
      Dim room As IHotelBlockingRoom = block.Rooms.AddNew()
      room.RoomTypeCode = room.RoomTypeCode.List("KING").ToCodeObject()
      room.RoomRate = 150D
      Return room
    End Function

    ''' <summary>
    ''' A new block's room for two nights is saved as a row per night, the contact comes from the
    ''' hotel's facility record, and its 30 rooms reserved at one comp per 10 earn 3 more comps
    ''' (an earlier run's master is kept).
    ''' </summary>
    <Fact>
    Public Sub HotelBlockIsSavedWithARoomPerNight()
      Dim blocking As IHotelBlockingMasters = Masters()
      Dim master As IHotelBlockingMaster = If(blocking.Count = 0, NewMaster(blocking), blocking(0))
      master.CompRoomsPer = 10
      Dim earned As Decimal = master.CompensatoryEarned
      Dim room As IHotelBlockingRoom = AddRoom(master)
      room.RoomsBlocked = 20
      room.RoomsReserved = 15
      room.Nights = 2
      CustomerTests.AssertSaved(blocking)

      Dim saved As IHotelBlockingMaster = Assert.Single(Masters().Cast(Of IHotelBlockingMaster)())
      Assert.Equal("Harbor Hotel", saved.ContactName)
      Dim block As IHotelBlockingBlock = CType(CType(saved.Blocks, IBusinessObjectCollection).FindObject("BlockId", room.BlockId), IHotelBlockingBlock)
      Dim rooms As IHotelBlockingRoom() = block.Rooms.Cast(Of IHotelBlockingRoom)().OrderBy(Function(r) r.RoomDate).ToArray()
      Assert.Equal({#6/10/2030 9:00:00 AM#, #6/11/2030 9:00:00 AM#}, rooms.Select(Function(r) r.RoomDate))
      Assert.Equal(earned + 3D, saved.CompensatoryEarned)
    End Sub

    ''' <summary>
    ''' Refused: fewer rooms blocked than reserved, a room dated before the meeting starts, and
    ''' more than 10,000 rooms per comp.
    ''' </summary>
    <Fact>
    Public Sub BlockedRoomsDatesAndCompRatesAreChecked()
      Dim blocking As IHotelBlockingMasters = Masters(False)
      NewMaster(blocking).CompRoomsPer = 10001
      Dim room As IHotelBlockingRoom = AddRoom(blocking(0))
      room.RoomsBlocked = 5
      room.RoomsReserved = 6
      room.RoomDate = #6/9/2030#
      blocking(0).Validate()
      Dim issues As String() = AccountingTests.IssueKinds(blocking(0))
      Assert.Contains("RoomsBlockedIssue", issues)
      Assert.Contains("RoomDateIssue", issues)
      Assert.Contains("CompensatoryPerIssue", issues)
    End Sub

    ''' <summary>A comp rate put right clears its issue on the next Validate.</summary>
    <Fact>
    Public Sub CorrectedCompRateClearsItsIssue()
      Dim master As IHotelBlockingMaster = NewMaster(Masters(False))
      master.CompRoomsPer = 10001
      master.Validate()
      master.CompRoomsPer = 10
      master.Validate()
      Assert.DoesNotContain("CompensatoryPerIssue", AccountingTests.IssueKinds(master))
    End Sub
  End Class
End Namespace
