' Keeps a meeting product's list of facility locations and removes them from the database along
' with their room schedules. Deletes are built as DeleteRequest objects, grouped in a
' QueryRequestCollection and run in one App.Execute call, with schedule detail first, then
' schedule master, then the location row. HaveSchedulesExist sends a raw SQL batch through
' App.GetData to check for schedules. ClearAllSchedules only deletes after a validation issue
' raised against this collection has been answered. DeleteLocation also blanks the owning meeting
' product's facility, which decides whether the delete goes ahead.
Option Explicit On
Option Strict On

Imports System.Collections.Specialized
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.SqlObjects.Interfaces
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo

	<Serializable>
	Public Class MeetingProductLocations
		Inherits CALNENIX.API.Generated.MeetingInfo.MeetingProductLocations

#Region "Constructor"
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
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

#Region "Private Methods"
		''' <summary>
		''' Blanks only FacilityMasterCustomer, and only when both master and sub customer ids match
		''' this location and the location is not already marked Deleted. For example, a product
		''' facility of C1/0 and a location C1/0 leave the product facility as "". A location C2/0
		''' leaves it unchanged. FacilitySubCustomer is never changed here.
		''' </summary>
		Private Sub ClearFacilityFromMeetingProduct(Location As IMeetingProductLocation)
			If (Location.ObjectState <> BusinessObjectState.Deleted AndAlso Location.ProductInfo IsNot Nothing AndAlso Location.ProductInfo.MeetingProduct IsNot Nothing) Then
				If (Location.ProductInfo.MeetingProduct.FacilityMasterCustomer = Location.MasterCustomerId AndAlso Location.ProductInfo.MeetingProduct.FacilitySubCustomer = Location.SubCustomerId) Then
					Location.ProductInfo.MeetingProduct.FacilityMasterCustomer = ""
				End If
			End If
		End Sub
#End Region

		Protected Overrides Sub RemoveItem(index As Integer)
			MyBase.RemoveItem(index)
		End Sub

		''' <summary>
		''' The returned Boolean reports whether the delete batch was sent. It says nothing about
		''' how many rows were removed.
		''' </summary>
		Public Overrides Function ClearAllSchedules(ProductId As Long) As Boolean
			Dim schedule1 As ISelectRequest = Nothing
			Dim schedule2 As ISelectRequest = Nothing
			Dim collection As QueryRequestCollection = Nothing
			Dim results As QueryResultCollection = Nothing
			Dim Success As Boolean = False

			Dim localIssue As IIssue

			' The issue is asserted and then looked up by its key on this collection. If the
			' lookup finds nothing, Success stays False and nothing is deleted.
			ClearAllScheduleIssue.Assert(True, Me)
			localIssue = Me.ValidationIssues.Item(ClearAllScheduleIssue.GetKey(Me))

			If localIssue IsNot Nothing Then
				' The schedules are deleted only when the issue has been answered and the selected
				' response equals the No response. In every other case the issue is removed, so a
				' later call asserts it again, and the function returns False.
				If Not localIssue.Responded OrElse localIssue.Responses.SelectedResponse.Value <> localIssue.Responses(StandardResponseEnum.No).Value Then
					Me.ValidationIssues.Remove(localIssue)
					Success = False
					Exit Function
				Else
					Me.ValidationIssues.Remove(localIssue)

					' Detail rows are matched on PARENT_PRODUCT_ID and master rows on PRODUCT_ID.
					' The detail delete is added to the collection first.
					schedule1 = New DeleteRequest("MTG_ROOM_SCHEDULE_DETAIL")
					' this statement adds the corresponding tables related to the criteria
					schedule1.Tables.Add("MTG_ROOM_SCHEDULE_DETAIL", "MRSD")

					' these statements add the critera
					schedule1.Parameters.Add(New ParameterItem("MRSD", "PARENT_PRODUCT_ID", "PARENT_PRODUCT_ID", ProductId))

					schedule2 = New DeleteRequest("MTG_ROOM_SCHEDULE_MASTER")
					' this statement adds the corresponding tables related to the criteria
					schedule2.Tables.Add("MTG_ROOM_SCHEDULE_MASTER", "MRSM")

					' these statements add the critera

					schedule2.Parameters.Add(New ParameterItem("MRSM", "PRODUCT_ID", "PRODUCT_ID", ProductId))



					collection = New QueryRequestCollection()
					collection.Add(New QueryRequest(schedule1, Nothing))
					collection.Add(New QueryRequest(schedule2, Nothing))

					' The results are not inspected, so Success becomes True whenever Execute
					' returns.
					results = App.Execute(collection)
					Success = True
				End If
			End If

			Return Success
		End Function

		''' <summary>
		''' Returns True only when the query yields exactly one row whose first value is "Y" in any
		''' case. No tables, a row count other than one, or a value that cannot be read as a string
		''' all give False.
		''' </summary>
		Public Overrides Function HaveSchedulesExist(ProductId As Long) As Boolean
			Dim hasSchedules As Boolean = False

			Dim scheduleMessage As String
			Dim scheduleResults As DataSet

			' The T-SQL batch checks the detail table first and only checks the master table when
			' no detail row exists. It always selects a single 'Y' or 'N' value.
			Dim getExistsDetailAndMasterTables As New System.Text.StringBuilder
			With getExistsDetailAndMasterTables
				.AppendLine("IF EXISTS")
				.AppendLine("		(")
				.AppendLine("			SELECT	1")
				.AppendLine("			FROM	MTG_ROOM_SCHEDULE_DETAIL")
				' AppendFormat does not add a line break. The closing parenthesis appended on the
				' next line therefore lands on the same line as the WHERE clause.
				.AppendFormat("			WHERE	PRODUCT_ID = '{0}'", ProductId)
				.AppendLine("		)")
				.AppendLine("BEGIN")
				.AppendLine("	SELECT	'Y'")
				.AppendLine("END")
				.AppendLine("ELSE")
				.AppendLine("   BEGIN")
				.AppendLine("       IF EXISTS")
				.AppendLine("		(")
				.AppendLine("			SELECT	1")
				.AppendLine("			FROM	MTG_ROOM_SCHEDULE_MASTER")
				.AppendFormat("			WHERE	PRODUCT_ID ='{0}'", ProductId)
				.AppendLine("		)")
				.AppendLine("           BEGIN")
				.AppendLine("	            SELECT	'Y'")
				.AppendLine("           END")
				.AppendLine("       ELSE")
				.AppendLine("           BEGIN")
				.AppendLine("	            SELECT	'N'")
				.AppendLine("           END")
				.AppendLine("END")

			End With

			Dim checkExistsRequest = New DataAccess.SimpleRequest("HasRoomAlreadyAssignedForSessions", getExistsDetailAndMasterTables.ToString(), Nothing)
			Dim existsDetailTable = App.GetData(checkExistsRequest)
			scheduleResults = existsDetailTable.Unpack()

			If scheduleResults.Tables.Count > 0 Then
				If scheduleResults.Tables(0).Rows.Count = 1 Then
					Try
						scheduleMessage = CStr(scheduleResults.Tables(0).Rows(0).Item(0))
						hasSchedules = (scheduleMessage.ToUpper = "Y")
					Catch ex As Exception
						hasSchedules = False
					End Try
				Else
					hasSchedules = False
				End If
			End If

			Return hasSchedules
		End Function

		''' <summary>
		''' Returns False when no matching location is in this collection, or when the location is
		''' primary and other locations remain. In that second case a PrimaryFacilityDeleteIssue is
		''' raised on the location. Otherwise it returns True, even if none of the delete conditions
		''' hold and nothing is sent.
		''' </summary>
		Public Overrides Function DeleteLocation(ProductId As Long, FacilityCustomerId As String, FacilitySubCustomerId As Integer) As Boolean
			Dim location As MeetingProductLocation = Nothing
			Dim schedule As ISelectRequest = Nothing
			Dim schedule2 As ISelectRequest = Nothing
			Dim location2 As ISelectRequest = Nothing
			Dim collection As QueryRequestCollection = Nothing
			Dim results As QueryResultCollection = Nothing
			Dim criteria As New ListDictionary
			criteria.Add("ProductId", ProductId)
			criteria.Add("MasterCustomerId", FacilityCustomerId)
			criteria.Add("SubCustomerId", FacilitySubCustomerId)
			location = CType(Me.FindObject(criteria), MeetingProductLocation)
			If (location Is Nothing) Then
				Return False
			End If

			' A primary location can be deleted only when it is the last one. When Count is 1, the
			' check passes.
			If (location.PrimaryLocationFlag AndAlso Me.Count > 1) Then
				PrimaryFacilityDeleteIssue.Assert(location)
				Return False
			End If
			'Raise issue

			''It should first set flag on meeting product level FacilityCustomerId to empty so the CALNENIXEngine knows it is deleting a secondary location.
			ClearFacilityFromMeetingProduct(location)
			' Deletes are sent when no meeting product is loaded, the facility is now blank or the
			' location is secondary. True is still returned when none holds and nothing is deleted.
			If (location.ProductInfo Is Nothing OrElse location.ProductInfo.MeetingProduct Is Nothing) OrElse (location.ProductInfo.MeetingProduct.FacilityMasterCustomer = "") OrElse (Not location.PrimaryLocationFlag AndAlso location.ProductInfo.MeetingProduct.FacilityMasterCustomer <> "") Then
				' The two schedule deletes are narrowed to this facility's master and sub customer
				' ids. They are queued ahead of the MTG_PRODUCT_LOCATION delete.
				schedule = New DeleteRequest("MTG_ROOM_SCHEDULE_DETAIL")
				' this statement adds the corresponding tables related to the criteria
				schedule.Tables.Add("MTG_ROOM_SCHEDULE_DETAIL", "MRSD")

				' these statements add the critera
				schedule.Parameters.Add(New ParameterItem("MRSD", "PARENT_PRODUCT_ID", "PARENT_PRODUCT_ID", location.ProductId))
				schedule.Parameters.Add(New ParameterItem("MRSD", "FACILITY_MAST_CUST", "FACILITY_MAST_CUST", location.MasterCustomerId))
				schedule.Parameters.Add(New ParameterItem("MRSD", "FACILITY_SUB_CUST", "FACILITY_SUB_CUST", location.SubCustomerId))

				schedule2 = New DeleteRequest("MTG_ROOM_SCHEDULE_MASTER")
				' this statement adds the corresponding tables related to the criteria
				schedule2.Tables.Add("MTG_ROOM_SCHEDULE_MASTER", "MRSM")

				' these statements add the critera

				schedule2.Parameters.Add(New ParameterItem("MRSM", "PRODUCT_ID", "PRODUCT_ID", location.ProductId))
				schedule2.Parameters.Add(New ParameterItem("MRSM", "FACILITY_MAST_CUST", "FACILITY_MAST_CUST", location.MasterCustomerId))
				schedule2.Parameters.Add(New ParameterItem("MRSM", "FACILITY_SUB_CUST", "FACILITY_SUB_CUST", location.SubCustomerId))

				location2 = New DeleteRequest("MTG_PRODUCT_LOCATION")
				' this statement adds the corresponding tables related to the criteria
				location2.Tables.Add("MTG_PRODUCT_LOCATION", "MPL")

				' these statements add the critera

				location2.Parameters.Add(New ParameterItem("MPL", "PRODUCT_ID", "PRODUCT_ID", location.ProductId))
				location2.Parameters.Add(New ParameterItem("MPL", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", location.MasterCustomerId))
				location2.Parameters.Add(New ParameterItem("MPL", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", location.SubCustomerId))
				collection = New QueryRequestCollection()
				collection.Add(New QueryRequest(schedule, Nothing))
				collection.Add(New QueryRequest(schedule2, Nothing))
				collection.Add(New QueryRequest(location2, Nothing))
				results = App.Execute(collection)
				' After a delete, the in-memory state is cleared only when the parent is an
				' IMeetingProduct. That means the location's schedule masters, every location in
				' this collection, and the product's container are all reset.
				If (location.ParentObject IsNot Nothing) Then
					If TypeOf (location.ParentObject) Is IMeetingProduct Then
						location.RoomScheduleMasters.ClearAll()
						Me.ClearAll()
						CType(location.ParentObject, IMeetingProduct).Container.ResetCollection(Nothing)
					End If
				End If
			End If

			Return True
		End Function  'This function delete the location and related schedule and assign

		''' <summary>
		''' The first item added to an empty collection becomes primary. When a second item brings
		''' Count to 2, the flag is left unchanged.
		''' </summary>
		Protected Overrides Sub OnInsertComplete(value As IBusinessObject)
			MyBase.OnInsertComplete(value)

			' set the first location as the primary facility
			If Me.Count = 1 Then
				Me.Item(0).PrimaryLocationFlag = True
			End If

		End Sub

	End Class


End Namespace
