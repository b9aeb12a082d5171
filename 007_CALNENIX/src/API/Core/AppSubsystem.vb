' Lists active application subsystems as code and name pairs, optionally limited to product
' subsystems or to those enabled for sales commissions, and caches the list. The constructors
' record filters in _Parameters. FillList checks only whether a filter name is present and, if it
' is, requires that flag to be Y. HashKey folds the type name and every parameter into the cache
' key, so lists built with different filters are cached apart.
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer.Contracts
Imports CALNENIX.Interfaces
Imports System.Text
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
''' -----------------------------------------------------------------------------
''' <summary>
''' The Application Subsystem object.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
Public Class AppSubsystem
	Inherits Code

#Region "Constructors"

	Sub New(ByVal oBusinessContext As BusinessContext)

		MyBase.New(oBusinessContext)

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Constructs a list of product subsystems
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal productFlag As String)

		MyBase.New(Row, ColumnName)
		' Only the presence of this parameter matters to FillList: the product filter is always
		' Product_Flag = Y, whatever productFlag holds, although the value still goes into
		' HashKey.
		Parameters.Add("product_flag", productFlag, False)

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Constructs a list of subsystems, optionally those enabled for sales commissions
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal salesCommEnabledFlag As Boolean)

		MyBase.New(Row, ColumnName)
		' With False nothing is added, so the list is not limited by the commission flag.
		If salesCommEnabledFlag = True Then
			Parameters.Add("SALES_COMM_ENABLED_FLAG", "Y", False)
		End If


	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Constructs a list of subsystems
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
	''' list of subsystems based on the specified parameters values.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Protected Overrides Sub FillList()

		Dim oList As CodeList = Nothing
		Dim oResults As IQueryResult = Nothing
		Dim oRequest As ISelectRequest = Nothing

		Try

      oRequest = New SelectRequest("ApplicationSubsystem")

			With oRequest

				.Tables.Add("App_Subsystem", "AppSubsystem")
				With .Tables("App_Subsystem")
					With .ResultColumns
						.Add("Subsystem")
						.Add("Subsystem_Name")
					End With
				End With
				.Parameters.Add(New ParameterItem("AppSubsystem", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input))
				' Each optional filter is keyed on the parameter's presence, not on its value.
				If _Parameters.Contains("product_flag") Then
					.Parameters.Add(New ParameterItem("AppSubsystem", "Product_Flag", "Product_Flag", "Y", ParameterDirection.Input))
				End If
				If _Parameters.Contains("sales_comm_enabled_flag") Then
					.Parameters.Add(New ParameterItem("AppSubsystem", "Sales_Comm_Enabled_Flag", "Sales_Comm_Enabled_Flag", "Y", ParameterDirection.Input))
				End If

				.OrderByColumns.Add("AppSubsystem", "Subsystem", True)

			End With

			Fill(oRequest, "ApplicationSubsystem", "Subsystem", "Subsystem_Name", True, False)

			' The same request is executed directly here, and its rows are copied into a fresh
			' CodeList that is stored under HashKey below.
			oResults = [Global].App.Execute(oRequest)
			' The list is created before the result checks, so a failed or empty query still
			' caches an empty list rather than nothing.
			oList = New CodeList()

			If Not oResults Is Nothing Then

				If oResults.Success AndAlso
						oResults.DataSet IsNot Nothing AndAlso
					oResults.DataSet.Tables IsNot Nothing Then

					Dim oRow As DataRow

					' Rows are read from the table named after the request, ApplicationSubsystem,
					' not from the physical table name.
					For Each oRow In oResults.DataSet.Tables("ApplicationSubsystem").Rows
						oList.Add(oRow("Subsystem"), oRow("Subsystem_Name"))
					Next

				End If

			End If

			[Global].App.CodeCache.Store(HashKey, oList)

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
  ''' Builds the cache key from the full type name followed by one colon-prefixed segment per
  ''' parameter. A plain parameter adds name:value, and a column reference adds name:rowvalue, or
  ''' just NULL when there is no row or the column is null. For example, a list built with
  ''' productFlag "Y" and no other parameters gets the full type name followed by :product_flag:Y.
  ''' </summary>
  Protected Overrides ReadOnly Property HashKey() As String
    Get
      Dim sb As StringBuilder = New StringBuilder

      sb.Append(Me.GetType.FullName)

      If Not _Parameters Is Nothing Then
        For Each oParam As CodeParameter In _Parameters
          sb.Append(":")
          If oParam.IsColumnReference Then
            If _Row Is Nothing OrElse _Row.IsNull(oParam.Value) Then
              sb.Append("NULL")
            Else
              sb.Append(oParam.Name & ":" & _Row(oParam.Value))
            End If
          Else
            sb.Append(oParam.Name & ":" & oParam.Value)
          End If
        Next
      End If
      Return sb.ToString
    End Get
  End Property
  End Class

End Namespace
