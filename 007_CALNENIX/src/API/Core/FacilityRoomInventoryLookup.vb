' Lists meeting room ids and descriptions for a facility, served from a shared code cache keyed by
' the instance's HashKey. FillList queries only when the cached list is empty. It joins the room
' schedule master to the facility room table on master customer, sub customer and room id, and
' filters on whichever of master customer, sub customer and product id the parameters supply. The
' rows are stored as a new CodeList. Because an empty result is stored as an empty list, a later
' call finds Count zero and queries again.
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
	''' <summary>
	''' Room Ids
	''' </summary>
	<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
	Public Class FacilityRoomInventoryLookup
		Inherits Code

#Region " Shared Methods "
		Public Sub New(ByVal oBusinessContext As BusinessContext)
			MyBase.New(oBusinessContext)

		End Sub

		''' <summary>
		''' Stores the three filter values as strings, with the third Add argument False; FillList
		''' picks up each one by its name.
		''' </summary>
		Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer, ByVal ProductId As Long)
			MyBase.New(Row, ColumnName)

			Parameters.Add("FacilityMasterCustomer", FacilityMasterCustomer, False)
			Parameters.Add("FacilitySubCustomer", FacilitySubCustomer.ToString, False)
			Parameters.Add("ProductId", ProductId.ToString, False)

		End Sub

		Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
			MyBase.New(Row, ColumnName)
			_BusinessObject = oBusinessObject
		End Sub

#End Region

		Protected Overrides Sub FillList()

			Dim oCodeList As CodeList = Nothing
			Dim oSelectRequest As ISelectRequest = Nothing
			Dim result As IQueryResult = Nothing

			Try
				' The cache is checked first; if the list is not empty, no query runs and nothing
				' else happens here.
				oCodeList = CType(App.CodeCache.Fetch(HashKey), CodeList)

				If oCodeList.Count = 0 Then

					' Results are read back from the table named after this request,
					' FacilityRoomInventoryLookup, not from either table alias.
					oSelectRequest = New SelectRequest("FacilityRoomInventoryLookup")

					With oSelectRequest
						.Tables.Add("MTG_ROOM_SCHEDULE_MASTER", "MeetingRoomScheduleMaster")
						.Tables.Add("Mtg_Facility_Room", "MeetingFacilityRoom")
						With .Tables("Mtg_Facility_Room")
							With .ResultColumns
								.Add("Facility_Room_Id")
								.Add("Description")
							End With
						End With

						Dim oTableJoin As ITableJoin
						' All three column pairs must match; each matching schedule master row
						' yields a row, and only the facility room's id and description are
						' returned.
						oTableJoin = New TableJoin("Join", "MeetingRoomScheduleMaster", "MeetingFacilityRoom")
						oTableJoin.ColumnJoins.Add("Facility_Mast_Cust", "Facility_Mast_Cust")
						oTableJoin.ColumnJoins.Add("Facility_Sub_Cust", "Facility_sub_Cust")
						oTableJoin.ColumnJoins.Add("Facility_Room_Id", "Facility_Room_Id")
						.TableJoins.Add(oTableJoin)

						For Each oParameter As ICodeParameter In _Parameters
							' Column-reference parameters take their value from the bound row and
							' are skipped when that cell is null.
							If oParameter.IsColumnReference AndAlso _Row IsNot Nothing Then
								If Not _Row.IsNull(oParameter.Value) Then
									' Names are lowercased before comparison, so any casing of
									' FacilityMasterCustomer selects the same filter; unrecognised
									' names add nothing.
									If Utilities.StringsEqual(oParameter.Name.ToLower, "facilitymastercustomer") Then
										.Parameters.Add(New ParameterItem("MeetingRoomScheduleMaster", "Facility_Mast_Cust", "Facility_Mast_Cust", _Row(oParameter.Value)))
									ElseIf Utilities.StringsEqual(oParameter.Name.ToLower, "facilitysubcustomer") Then
										.Parameters.Add(New ParameterItem("MeetingRoomScheduleMaster", "Facility_Sub_Cust", "Facility_Sub_Cust", _Row(oParameter.Value)))
									ElseIf Utilities.StringsEqual(oParameter.Name.ToLower, "productid") Then
										.Parameters.Add(New ParameterItem("MeetingRoomScheduleMaster", "Product_Id", "Product_Id", _Row(oParameter.Value)))
									End If
								End If
							Else
								' Reached when the parameter is not a column reference or no row
								' is bound; the parameter's own Value is used as the filter value.
								If Utilities.StringsEqual(oParameter.Name.ToLower, "facilitymastercustomer") Then
									.Parameters.Add(New ParameterItem("MeetingRoomScheduleMaster", "Facility_Mast_Cust", "Facility_Mast_Cust", oParameter.Value))
								ElseIf Utilities.StringsEqual(oParameter.Name.ToLower, "facilitysubcustomer") Then
									.Parameters.Add(New ParameterItem("MeetingRoomScheduleMaster", "Facility_Sub_Cust", "Facility_Sub_Cust", oParameter.Value))
								ElseIf Utilities.StringsEqual(oParameter.Name.ToLower, "productid") Then
									.Parameters.Add(New ParameterItem("MeetingRoomScheduleMaster", "Product_Id", "Product_Id", oParameter.Value))
								End If
							End If
						Next
						' Rooms come back in room id order, which is the order they are added to
						' the list.
						.OrderByColumns.Add("MeetingRoomScheduleMaster", "Facility_Room_Id", True)
					End With

					result = Global.App.Execute(oSelectRequest)

					' A fresh list replaces the empty cached one, so a failed or empty query still
					' stores an empty list.
					oCodeList = New CodeList

					If result IsNot Nothing AndAlso result.Success Then
						If result.DataSet IsNot Nothing Then
							If result.DataSet.Tables IsNot Nothing Then
								If result.DataSet.Tables.Count >= 1 Then
									For Each oRow As DataRow In result.DataSet.Tables("FacilityRoomInventoryLookup").Rows
										oCodeList.Add(oRow.Item("Facility_Room_Id"), oRow.Item("Description"))
									Next
								End If
							End If
						End If
					End If

					' Storing under HashKey lets later instances with the same key reuse the list
					' without querying.
					Global.App.CodeCache.Store(Me.HashKey, oCodeList)
				End If
			Finally

				' Cleanup runs even if the query or cache calls throw; it empties the result's
				' data set and messages rather than leaving them populated.
				If result IsNot Nothing Then
					If result.DataSet IsNot Nothing Then
						result.DataSet.Clear()
					End If
					If result.ValidationMessages IsNot Nothing Then
						result.ValidationMessages.Clear()
					End If
					result = Nothing
					oSelectRequest = Nothing
				End If
			End Try

		End Sub

	End Class
End Namespace
