' Supplies a lookup list of funds from FND_FUND, mapping the FUND column to Code and DESCRIPTION
' to Description. It can be created from a business context alone, or bound to a column of a data
' row with its business object. FillList adds filters from the stored parameters, orders the
' funds, and hands the request to Fill under the Code and Description aliases.
Imports System.ComponentModel
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest
namespace API.Core
	<Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ComponentModel.ListBindable(True)> _
	Public Class FundList
	    Inherits Code

#Region " Class Level Constants "
	    Private Const C_TABLE_NAME As String = "FND_FUND"
	    Private Const C_TABLE_ALIAS As String = "FND_FUND"

	    Private Const C_VALUE_MEMBER_NAME As String = "FUND"
	    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
	    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCRIPTION"
	    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

#End Region


#Region " Shared Methods "
	    Public Sub New(ByVal oBusinessContext As BusinessContext)
	        MyBase.New(oBusinessContext)
	    End Sub
		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
			MyBase.New(Row, ColumnName)
			_BusinessObject = oBusinessObject
		End Sub


#End Region


		''' <summary>
		''' Funds are ordered by description, then by fund code, so equal descriptions keep a stable
		''' order.
		''' </summary>
		Protected Overrides Sub FillList()
			Dim r As ISelectRequest = New SelectRequest(C_TABLE_NAME)

			With r
				.Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
				With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
					.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
					.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
				End With

				' A row-bound parameter reads the column named by its value and filters the
				' same-named fund column. A null row value adds no filter.
				For Each oParameter As ICodeParameter In _Parameters
					If oParameter.IsColumnReference Then
						If _Row IsNot Nothing Then
							If Not _Row.IsNull(oParameter.Value) Then
								' Value serves as both the column name and the parameter name
								' here, and Name is not used; a parameter with Value FUND filters
								' FND_FUND.FUND to that row's FUND value.
								.Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Value, oParameter.Value, _Row(oParameter.Value)))
							End If
						End If
					ElseIf Not String.IsNullOrEmpty(oParameter.Name) AndAlso Not String.IsNullOrEmpty(oParameter.Value) Then
						.Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, oParameter.Value))
					End If

				Next

				.OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
				.OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)

			End With

			' Fill looks up the result columns by the Code and Description aliases set above.
			Me.Fill(r, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
		End Sub

	End Class
End Namespace
