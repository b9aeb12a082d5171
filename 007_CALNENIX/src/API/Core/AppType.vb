Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer.Contracts
Imports CALNENIX.Interfaces
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
''' -----------------------------------------------------------------------------
''' <summary>
''' The Application Type object.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
Public Class AppType
	Inherits Code

#Region "Constructors"

	Sub New(ByVal oBusinessContext As BusinessContext)

		MyBase.New(oBusinessContext)

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Constructs a list of application types of a subsystem
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String)

		MyBase.New(Row, ColumnName)
		' Subsystem becomes an equality filter in the type query.
		Parameters.Add("Subsystem", Subsystem, False)

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Constructs a list of application types
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

		MyBase.New(Row, ColumnName)

		_BusinessObject = oBusinessObject

	End Sub


#End Region

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Executes the query to populate
	''' list of application types based on the specified parameters values.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Protected Overrides Sub FillList()

		Dim oRequest As ISelectRequest
		Dim bCacheItems As Boolean = True

		oRequest = New SelectRequest("AppType")

		With oRequest

			.Tables.Add("App_Type", "AppType")
			With .Tables("AppType")
				With .ResultColumns
					.Add("Type")
					.Add("Descr")
				End With
			End With
			' Inactive types are never listed, whatever parameters are supplied.
			.Parameters.Add(New ParameterItem("AppType", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input))
			' Column-reference parameters read the bound row when it is present and non-null.
			' Otherwise plain parameters use the stored value; an unresolved column reference adds no filter.
			For Each oParam As ICodeParameter In _Parameters
				If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
					.Parameters.Add(
					 New ParameterItem("AppType", oParam.Name, oParam.Name, _Row(oParam.Value), ParameterDirection.Input))
				ElseIf Not oParam.IsColumnReference Then
					.Parameters.Add(
					 New ParameterItem("AppType", oParam.Name, oParam.Name, oParam.Value, ParameterDirection.Input))
				End If
			Next
			' Entries are sorted by Type code, not by description.
			.OrderByColumns.Add("AppType", "Type", True)

		End With

		' bCacheItems is always True here, so it is passed to Fill as True.
		Fill(oRequest, "AppType", "Type", "Descr", bCacheItems, False)
	End Sub
End Class

End Namespace
