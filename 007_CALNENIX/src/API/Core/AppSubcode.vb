' Loads the active subcodes under one application code into a CodeList, marks the entries the
' current persona may not use, records the code's default subcode, and stores the list in the code
' cache under HashKey. FillList sends two select requests in one batch: one over App_SubCode for
' the entries, and one over App_Code for the default subcode and the parent's access point. Both
' are filtered by the same _Parameters. Results are matched by their first table name, not by
' their position in the batch. The constructors only set up parameters and the bound row, and no
' query runs until FillList.
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer.Contracts
Imports CALNENIX.Interfaces
Imports Milerel.DataServices.Common
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
''' -----------------------------------------------------------------------------
''' <summary>
''' The App Subcode Class object.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.TypeConverter(GetType(CALNENIX.API.Core.CodeConverter))> _
Public Class AppSubcode

	Inherits AppCode

#Region "Constructors"

	Public Sub New(ByVal oBusinessContext As BusinessContext)

		MyBase.New(oBusinessContext)

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Constructs a list of Subcodes based on the type.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String, ByVal Code As String)

		MyBase.New(Row, ColumnName, Subsystem, Type)
		' This is appended after whatever the base constructor registers, and FillList turns every
		' parameter, this one included, into a filter on both requests.
		Parameters.Add("Code", Code, False)
	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Constructs a list of Subcodes based on the type.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

		MyBase.New(Row, ColumnName, oBusinessObject)

	End Sub

#End Region

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Executes the query to populate
	''' list of Subcodes based on the specified parameters values.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Protected Overrides Sub FillList()

		Dim oRequest As ISelectRequest = Nothing
		Dim oDefRequest As ISelectRequest = Nothing
		Dim oResults As QueryResultCollection = Nothing
		Dim oList As CodeList = Nothing
		Dim i As Integer = 0

		Try

			oRequest = New SelectRequest("AppSubCode")

			With oRequest
				.Tables.Add("App_SubCode", "AppSubCode")

				With .Tables("AppSubCode")
					With .ResultColumns
						.Add("SubCode")
						.Add("Descr")
						.Add("AccessPoint_Code")
					End With
				End With

				' A column-reference parameter takes its value from the bound row when that row
				' exists and the named column is not null; in every other case the parameter's own
				' Value is sent.
				For Each oParam As ICodeParameter In _Parameters
					If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
						.Parameters.Add(
						New ParameterItem("AppSubCode", oParam.Name, oParam.Name, _Row(oParam.Value), ParameterDirection.Input))
					Else
						.Parameters.Add(
						New ParameterItem("AppSubCode", oParam.Name, oParam.Name, oParam.Value, ParameterDirection.Input))
					End If
				Next


				' Inactive subcodes are never listed, whatever the caller's parameters are.
				.Parameters.Add(New ParameterItem("AppSubCode", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input))


				' Display_Order sets the list order, and SubCode breaks ties so that entries with
				' equal orders still come out in a fixed order.
				.OrderByColumns.Add("AppSubCode", "Display_Order", True)
				.OrderByColumns.Add("AppSubCode", "SubCode", True)

			End With

			' Reads the parent code's Primary_SubCode and AccessPoint_Code with the same parameter
			' values, so that both requests describe the same code.
			oDefRequest = New CALNENIX.SqlObjects.SelectRequest("DefaultCode")
			With oDefRequest
				.Tables.Add("App_Code", "AppCode")
				With .Tables("AppCode")
					With .ResultColumns
						.Add("Primary_SubCode")
						.Add("AccessPoint_Code")
					End With
				End With
				For Each oParam As ICodeParameter In _Parameters
					If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
						.Parameters.Add(
						New ParameterItem("AppCode", oParam.Name, oParam.Name, _Row(oParam.Value), ParameterDirection.Input))
					Else
						.Parameters.Add(
						New ParameterItem("AppCode", oParam.Name, oParam.Name, oParam.Value, ParameterDirection.Input))
					End If
				Next
			End With

			Dim oRequestCollection As New QueryRequestCollection()

			oRequestCollection.Add(New QueryRequest(oRequest, Nothing))
			oRequestCollection.Add(New QueryRequest(oDefRequest, Nothing))

			oResults = [Global].App.Execute(oRequestCollection)

			If Not oResults Is Nothing Then

				oList = New CodeList()
				Dim oRow As DataRow
				Dim j As Integer

				For Each oResult As IQueryResult In oResults

					If oResult IsNot Nothing AndAlso
						oResult.Success AndAlso
						oResult.DataSet IsNot Nothing Then

						' Results are told apart by the name of their first table, as named in
						' each SelectRequest, compared in lower case.
						If oResult.DataSet.Tables(0).TableName.ToString.ToLower = "appsubcode" Then

							For Each oRow In oResult.DataSet.Tables("AppSubCode").Rows
								' Rows with a null SubCode are skipped and do not advance i, so i
								' always equals the index of the entry just added. For example,
								' with rows X, null, Y, the entry Y is added at index 1 while i is
								' 1.
								If Not oRow.IsNull("subcode") Then
									oList.Add(oRow("subcode"), oRow("DESCR"))

									'withdraw permission where the user lacks the code's access point
									If (Not oRow.IsNull("AccessPoint_Code") AndAlso Not ([Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(oRow("AccessPoint_Code")))) Then

										CType(oList(i), CodeEntry).HasPermission = False
									End If
									i = i + 1
								End If
							Next

							' Resets i for any later subcode result.
							i = 0
						ElseIf oResult.DataSet.Tables(0).TableName.ToString.ToLower = "defaultcode" Then
							If oResult.DataSet.Tables("DefaultCode").Rows.Count > 0 Then

								' A null Primary_SubCode (column 0) becomes an empty DefaultCode.
								If oResult.DataSet.Tables("DefaultCode").Rows.Item(0).IsNull(0) Then
									oList.DefaultCode = ""
								Else
									'see if there's a default value
									oList.DefaultCode = oResult.DataSet.Tables("DefaultCode").Rows.Item(0)("Primary_SubCode")
								End If

								' When the persona lacks the parent code's access point, every
								' entry already in the list loses permission, not just the entries
								' that have their own access point.
								If (Not oResult.DataSet.Tables("DefaultCode").Rows.Item(0).IsNull("AccessPoint_Code") AndAlso Not ([Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(oResult.DataSet.Tables("DefaultCode").Rows.Item(0)("AccessPoint_Code")))) Then

									For j = 0 To oList.Count - 1
										CType(oList(j), CodeEntry).HasPermission = False
									Next

								End If



							End If

						End If

					End If

				Next

			End If

			' Stores the list in the shared code cache under HashKey.
			[Global].App.CodeCache.Store(HashKey, oList)

		Finally
			' Clears every returned DataSet, every validation message list and the collection
			' itself, whether or not filling succeeded.
			If Not oResults Is Nothing Then

				For Each oResult As IQueryResult In oResults

					If Not oResult Is Nothing Then
						If Not oResult.DataSet Is Nothing Then
							oResult.DataSet.Clear()
						End If
						If Not oResult.ValidationMessages Is Nothing Then
							oResult.ValidationMessages.Clear()
						End If
					End If
					oResult = Nothing
				Next

				oResults.Clear()
				oResults = Nothing
			End If

			oRequest = Nothing
			oDefRequest = Nothing

		End Try

		End Sub

	End Class

End Namespace
