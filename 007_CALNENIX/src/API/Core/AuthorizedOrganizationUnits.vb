Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer.Contracts
Imports CALNENIX.Interfaces
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest
Namespace API.Core
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The Authorized Organization Units object will filter all the Organization Units through the organization.
	''' </summary>
	''' -----------------------------------------------------------------------------

	<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
	Public Class AuthorizedOrganizationUnits
		Inherits Code

#Region "Constructors"

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of Authorized Organization Units based on the selected organization
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal oBusinessContext As BusinessContext, ByVal SelectedOrgId As String)

			MyBase.New(oBusinessContext)
			' A selected org id takes priority over the row's ORG_ID when the cache key is built.
			_OrgId = SelectedOrgId

		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of Authorized Organization Units
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal oBusinessContext As BusinessContext)
			MyBase.New(oBusinessContext)

		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of Authorized Organization Units
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

			MyBase.New(Row, ColumnName)

			_BusinessObject = oBusinessObject

		End Sub

#End Region

#Region "Variables"
		Private _OrgId As String = ""

#End Region

#Region "Public Methods"

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Executes the query to populate
		''' list of organization units of the organization
		''' that the user may access.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Protected Overrides Sub FillList()

			Dim oTableJoin As ITableJoin
			Dim oList As CodeList = Nothing
			Dim oRequest As ISelectRequest = Nothing
			Dim oResults As IQueryResult = Nothing

			Try

				' With no ORG_ID parameter and no selected org, the method returns before
				' querying. No list is built or cached, and the Finally block still runs.
				If Not _Parameters.Contains("ORG_ID") AndAlso _OrgId.Length = 0 Then
					Exit Sub
				End If

				oRequest = New SelectRequest("OrgUnit")

				With oRequest

					'Populate Organization Unit names and values
					.Tables.Add("APP_ORG_UNIT")

					.Tables("APP_ORG_UNIT").ResultColumns.Add("ORG_UNIT_ID")
					.Tables("APP_ORG_UNIT").ResultColumns.Add("ORG_UNIT_NAME")

					'if not a superuser, list only the units the user is a member of
					If Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).IsSuperUser Then
						.Tables.Add("PSM_ORGUNIT_MEMBER")
						oTableJoin = New TableJoin("AppTypeJoin", "PSM_ORGUNIT_MEMBER", "APP_ORG_UNIT")
						oTableJoin.ColumnJoins.Add("ORG_UNIT_ID", "ORG_UNIT_ID")
						.TableJoins.Add(oTableJoin)
						.Parameters.Add(New ParameterItem("PSM_ORGUNIT_MEMBER", "USER_ID", "USER_ID", [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).UserId, ParameterDirection.Input))
					End If

					'here filter with org_id selected
					If Not _Row Is Nothing AndAlso Not _Row.IsNull("ORG_ID") Then
						.Parameters.Add(New ParameterItem("APP_ORG_UNIT", "ORG_ID", "ORG_ID", _Row("ORG_ID"), ParameterDirection.Input))
					End If


					If _OrgId.Length > 0 Then
						.Parameters.Add("APP_ORG_UNIT", "ORG_ID", "P_ORG_ID", _OrgId)
					End If
					' Entries are sorted by unit id.
					.OrderByColumns.Add("APP_ORG_UNIT", "ORG_UNIT_ID", True)

				End With

				Fill(oRequest, "OrgUnit", "ORG_UNIT_ID", "ORG_UNIT_NAME", True, False)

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

		''' <summary>
		''' The key uses the short type name plus one org id. For example, selected org "ABC" gives
		''' "AuthorizedOrganizationUnits:ABC". The selected org wins over the row's ORG_ID, and with
		''' neither the key is the bare type name.
		''' </summary>
		Protected Overrides ReadOnly Property HashKey() As String
			Get
        Dim sb As String = Me.GetType.Name

				If _OrgId.Length > 0 Then
					sb = sb & ":" & _OrgId
				ElseIf Not _Row Is Nothing AndAlso Not _Row.IsNull("ORG_ID") Then
					sb = sb & ":" & _Row("ORG_ID").ToString()
				End If

        Return sb.ToString
      End Get
		End Property

#End Region

	End Class

End Namespace
