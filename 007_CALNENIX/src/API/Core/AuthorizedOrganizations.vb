Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer.Contracts
Imports CALNENIX.Interfaces
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The Authorized Organizations object lists the organizations the current user may access.
	''' </summary>
	''' -----------------------------------------------------------------------------
	<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
	Public Class AuthorizedOrganizations
		Inherits Code

#Region "Constructors"

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of Authorized Organizations
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal oBusinessContext As BusinessContext)
			MyBase.New(oBusinessContext)

		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of Authorized Organizations
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

			MyBase.New(Row, ColumnName)

			_BusinessObject = oBusinessObject

		End Sub

#End Region

#Region "Public Methods"

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Executes the query to populate
		''' list of organizations the user may access.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Protected Overrides Sub FillList()

			Dim oTableJoin As ITableJoin
			Dim oList As CodeList = Nothing
			Dim oRequest As ISelectRequest = Nothing
			Dim oResults As IQueryResult = Nothing

			Try

				oRequest = New SelectRequest("Org")

				With oRequest

					'Populate Organization names and values
					.Tables.Add("APP_ORGANIZATION")

					.Tables("APP_ORGANIZATION").ResultColumns.Add("ORG_ID")
					.Tables("APP_ORGANIZATION").ResultColumns.Add("ORG_NAME")

					'if not a superuser, list only the organizations the user is a member of
					If Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).IsSuperUser Then
						.Tables.Add("PSM_ORGUNIT_MEMBER")
						' The join on ORG_ID keeps only organizations that have a
						' PSM_ORGUNIT_MEMBER row. The USER_ID filter then limits those rows to the
						' current user.
						oTableJoin = New TableJoin("AppTypeJoin", "PSM_ORGUNIT_MEMBER", "APP_ORGANIZATION")
						oTableJoin.ColumnJoins.Add("ORG_ID", "ORG_ID")
						.TableJoins.Add(oTableJoin)
						.Parameters.Add(New ParameterItem("PSM_ORGUNIT_MEMBER", "USER_ID", "USER_ID", [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).UserId, ParameterDirection.Input))
					End If

					' Entries are sorted by ORG_ID, not by name.
					.OrderByColumns.Add("APP_ORGANIZATION", "ORG_ID", True)

				End With

				' Fill runs the request and builds the ORG_ID / ORG_NAME list.
				Fill(oRequest, "Org", "ORG_ID", "ORG_NAME", True, False)

			Finally
				If Not oResults Is Nothing Then

					If Not oResults.DataSet Is Nothing Then
						oResults.DataSet.Clear()
					End If
					If Not oResults.ValidationMessages Is Nothing Then
						oResults.ValidationMessages.Clear()
					End If
					oResults = Nothing
					oRequest = Nothing
				End If
			End Try

		End Sub

#End Region

	End Class

End Namespace
