Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Facilities: a company kept as a meeting facility with its rooms, saved through 006's rules
  ''' (which look the facility's customer up) and read back.
  ''' </summary>
  Public Class FacilityTests
    Private Const Hall As String = "000000910001"

    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function NewFacilities() As ICustomerFacilities
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerFacilities"), ICustomerFacilities)
    End Function

    Private Shared Function AddRoom(facility As ICustomerFacility, id As String) As IMeetingFacilityRoom
      Dim room As IMeetingFacilityRoom = facility.MeetingFacilityRooms.AddNew()
      room.FacilityRoomId = id
      room.Description = "Ballroom"
      room.RoomTypeCode = room.RoomTypeCode.List("HALL").ToCodeObject()
      Return room
    End Function

    <Fact>
    Public Sub FacilityIsSavedWithItsRooms()
      Dim facilities As ICustomerFacilities = NewFacilities()
      facilities.Filter.Add("FacilityMasterCustomer", Hall)
      facilities.Fill()
      Dim facility As ICustomerFacility = If(facilities.Count = 0, facilities.AddNew(), facilities(0))
      facility.FacilityMasterCustomer = Hall
      facility.ConferenceRooms = 2
      Dim id As String = "R" & Guid.NewGuid().ToString("N").Substring(0, 8)
      Dim room As IMeetingFacilityRoom = AddRoom(facility, id)
      room.Length = 40
      room.Width = 25
      CustomerTests.AssertSaved(facilities)

      Dim found As ICustomerFacilities = NewFacilities()
      found.Filter.Add("FacilityMasterCustomer", Hall)
      found.Fill()
      Dim saved As ICustomerFacility = Assert.Single(found.Cast(Of ICustomerFacility)())
      Assert.Equal("Grand Hall", saved.FacilityInfo.LastName)
      Dim savedRoom As IMeetingFacilityRoom = CType(CType(saved.MeetingFacilityRooms, IBusinessObjectCollection).FindObject("FacilityRoomId", id), IMeetingFacilityRoom)
      Assert.Equal(1000D, savedRoom.RoomSquareArea)
    End Sub

    ''' <summary>
    ''' An individual may not be a facility, and a room id the facility already has is refused
    ''' (the room keeps none).
    ''' </summary>
    <Fact>
    Public Sub IndividualsAndDuplicateRoomsAreRefused()
      Dim facility As ICustomerFacility = NewFacilities().AddNew()
      facility.FacilityMasterCustomer = "000000910002"
      AddRoom(facility, "A")
      Dim twin As IMeetingFacilityRoom = AddRoom(facility, "A")
      Assert.Equal("", twin.FacilityRoomId)
      facility.Validate()
      Dim issues As IIssue() = facility.ValidationIssues.Cast(Of IIssue)().ToArray()
      Assert.Contains(issues, Function(i) i.GetType().Name = "InvalidFacilityIssue" AndAlso i.Message.Contains("Individual"))
      Assert.Contains(issues, Function(i) i.GetType().Name = "DuplicateRoomIdIssue")
    End Sub

    ''' <summary>
    ''' A room id given again to its own room stays, and a refused duplicate put right to a free
    ''' id is taken without the duplicate error.
    ''' </summary>
    <Fact>
    Public Sub RoomIdsAreKeptOrPutRight()
      Dim facility As ICustomerFacility = NewFacilities().AddNew()
      Dim room As IMeetingFacilityRoom = AddRoom(facility, "A")
      room.FacilityRoomId = "A"
      Assert.Equal("A", room.FacilityRoomId)
      Dim twin As IMeetingFacilityRoom = AddRoom(facility, "A")
      twin.FacilityRoomId = "B"
      Assert.Equal("B", twin.FacilityRoomId)
      Assert.DoesNotContain(facility.ValidationIssues.Cast(Of IIssue)(), Function(i) i.GetType().Name = "DuplicateRoomIdIssue")
    End Sub
  End Class
End Namespace
