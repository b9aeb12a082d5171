' Describes the MTG_ROOM_SCHEDULE_SEARCH_VW database view as a list of room schedule search rows.
' InitializeClass names the list and resolves its list and item interfaces to registered classes.
' InitializeSchema builds one Schema named after the list interface, declares each column through
' the AddValue and AddCode helpers, and adds the schema to Schemas. Only
' MeetingRoomScheduleMasterId has a key position, so that id alone identifies a row.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MeetingInfo
  ''' <summary>
  ''' Rows of the room schedule search view: a room reservation with its customer, facility and order line.
  ''' </summary>
  <Serializable()> _
  Public Class MeetingRoomScheduleSearchViewList
    Inherits BusinessObjectCollection
    Implements API.MeetingInfo.IMeetingRoomScheduleSearchViewList

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced; a name passed in with a parent object is kept.
      If Me.Name.Length = 0 Then Me.Name = "MeetingRoomScheduleSearchViewList"
      Me.CALNENIXNamespace = NamespaceEnum.MeetingInfo
      Me._ListInterface = GetType(API.MeetingInfo.IMeetingRoomScheduleSearchViewList)
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(API.MeetingInfo.IMeetingRoomScheduleSearchView)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema
      oSchema.Name = Me._ListInterface.FullName
      oSchema.ItemCaption = "Meeting Room Schedule Search View"
      oSchema.TableName = "MTG_ROOM_SCHEDULE_SEARCH_VW"
      ' The object type is View here, whereas the notification and INV610 schemas declare a Table.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
      ' AddValue returns the property info it was given, so the With block can set KeyPosition on
      ' it after the call.
      With AddValue(oSchema, New LongValuePropertyInfo, "MeetingRoomScheduleMasterId", "MTG_ROOM_SCHEDULE_MASTER_ID", GetType(Long))
        .KeyPosition = 1
      End With
      AddValue(oSchema, New StringValuePropertyInfo, "ShipMasterCustomerId", "SHIP_MASTER_CUSTOMER_ID", GetType(String))
      AddValue(oSchema, New IntegerValuePropertyInfo, "ShipSubCustomerId", "SHIP_SUB_CUSTOMER_ID", GetType(Integer))
      AddValue(oSchema, New StringValuePropertyInfo, "CustomerName", "CUSTOMER_NAME", GetType(String))
      AddValue(oSchema, New StringValuePropertyInfo, "CustomerLastFirstName", "CUSTOMER_LAST_FIRST_NAME", GetType(String))
      AddValue(oSchema, New StringValuePropertyInfo, "PrimaryContact", "PRIMARY_CONTACT", GetType(String))
      AddValue(oSchema, New DateValuePropertyInfo, "StartDatetime", "START_DATETIME", GetType(Date))
      AddValue(oSchema, New DateValuePropertyInfo, "ReservationStartDate", "RESERVATION_START_DATE", GetType(Date))
      AddValue(oSchema, New DateValuePropertyInfo, "EndDatetime", "END_DATETIME", GetType(Date))
      AddValue(oSchema, New DateValuePropertyInfo, "ReservationEndDate", "RESERVATION_END_DATE", GetType(Date))
      AddValue(oSchema, New StringValuePropertyInfo, "FacilityMasterCustomer", "FACILITY_MAST_CUST", GetType(String))
      AddValue(oSchema, New IntegerValuePropertyInfo, "FacilitySubCustomer", "FACILITY_SUB_CUST", GetType(Integer))
      AddValue(oSchema, New StringValuePropertyInfo, "FacilityName", "FACILITY_NAME", GetType(String))
      AddValue(oSchema, New StringValuePropertyInfo, "FacilityLastFirstName", "FACILITY_LAST_FIRST_NAME", GetType(String))
      ' This info is created first and kept in a variable because its PropertyType and two code
      ' parameters are set after the AddValue call.
      Dim oFacilityRoomId As New CodePropertyInfo
      AddValue(oSchema, oFacilityRoomId, "FacilityRoomId", "FACILITY_ROOM_ID", GetType(FacilityRoomLookup))
      oFacilityRoomId.PropertyType = PropertyTypeEnum.Code
      ' Both parameters are flagged True and name FACILITY_MAST_CUST and FACILITY_SUB_CUST, which
      ' this schema also declares. The room lookup is therefore scoped by the facility customer
      ' pair of the same row.
      oFacilityRoomId.Parameters.Add(New CodeParameter("FacilityMasterCustomer", "FACILITY_MAST_CUST", True))
      oFacilityRoomId.Parameters.Add(New CodeParameter("FacilitySubCustomer", "FACILITY_SUB_CUST", True))
      AddValue(oSchema, New StringValuePropertyInfo, "RoomName", "ROOM_NAME", GetType(String))
      ' AddCode's last two arguments are a code type and a subsystem, like the Type and Subsystem
      ' parameters used in other schemas. The reservation status is looked up under
      ' ROOM_RESERVATION_STATUS in MTG, and the line status below under LINE_STATUS in ORD.
      AddCode(oSchema, "RoomReservationStatusCode", "ROOM_RESERVATION_STATUS_CODE", "ROOM_RESERVATION_STATUS", "MTG")
      AddValue(oSchema, New StringValuePropertyInfo, "OrderNumber", "ORDER_NO", GetType(String))
      AddValue(oSchema, New DecimalValuePropertyInfo, "OrderLineNumber", "ORDER_LINE_NO", GetType(Decimal))
      AddCode(oSchema, "LineStatusCode", "LINE_STATUS_CODE", "LINE_STATUS", "ORD")
      Schemas.Add(oSchema)
    End Sub

  End Class
End Namespace
