' Two lookups that list company numbers and names from the FGL_Company table. Each overrides
' FillList to build a query and pass it to the inherited Fill. The first builds a structured
' select request. Its filter comes from the constructor's parameters or, when there are none, from
' the business context's organization id. The second writes SQL text directly and filters only on
' column-reference parameters read from the bound row.
Imports System.ComponentModel
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest
Namespace API.Core
	<Serializable(), Bindable(True), TypeConverter(GetType(CodeConverter)), ComponentModel.ListBindable(True)> _
	Public Class FGLCompanyLookup
		Inherits Code


#Region " Class Level Constants "
		Private Const C_TABLE_NAME As String = "FGL_Company"
		Private Const C_TABLE_ALIAS As String = "FGL_Company"
		''' <summary>
		''' These are physical column names and the aliases the query returns them under; Fill is
		''' given the Code and Description aliases as its value and display members.
		''' </summary>
		Private Const C_VALUE_MEMBER_NAME As String = "Company_Number"
		Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
		Private Const C_DISPLAY_MEMBER_NAME As String = "Company_Name"
		Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"
#End Region

#Region " Shared Methods "
		Public Sub New(ByVal oBusinessContext As BusinessContext)
			MyBase.New(oBusinessContext)

		End Sub

		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal OrgId As String)
			MyBase.New(Row, ColumnName)

			Parameters.Add("OrgId", OrgId, False)
		End Sub

		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
			MyBase.New(Row, ColumnName)
			_BusinessObject = oBusinessObject
		End Sub
#End Region


		''' <summary>
		''' Selects every company that matches the filters, sorted by name and then by number so
		''' equal names keep a stable order, and hands the request to Fill.
		''' </summary>
		Protected Overrides Sub FillList()
			Dim r As ISelectRequest = New SelectRequest(C_TABLE_NAME)

			With r
				.Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
				With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
					.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
					.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
				End With

				.OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
				.OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)

				' With no parameters, the list is limited to the business context's own
				' organization.
				If _Parameters.Count > 0 Then
					For Each oParameter As ICodeParameter In _Parameters
						' Only column references and a parameter named exactly OrgId add filters;
						' any other parameter is ignored, and if only ignored ones exist, no
						' organization filter is applied at all.
						If oParameter.IsColumnReference Then
							If _Row IsNot Nothing Then
								' A column-reference parameter's Value names both the column read
								' from the bound row and the FGL_Company column filtered; a null
								' cell or a missing row adds no filter rather than matching nulls.
								If Not _Row.IsNull(oParameter.Value) Then
									.Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Value, oParameter.Value, _Row(oParameter.Value)))
								End If
							End If
						ElseIf oParameter.Name = "OrgId" Then
							.Parameters.Add(New ParameterItem(C_TABLE_NAME, "Org_ID", "Org_ID", oParameter.Value))
						End If
					Next
				Else
					.Parameters.Add(New ParameterItem(C_TABLE_NAME, "Org_ID", "Org_ID", BusinessContext.OrgId))
				End If
			End With

			Me.Fill(r, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
		End Sub
	End Class

	<Serializable(), Bindable(True), TypeConverter(GetType(CodeConverter)), ComponentModel.ListBindable(True)> _
	Public Class FGLCompanyLookupOrgSpecific
		Inherits Code

#Region " Shared Methods "

		Public Sub New(ByVal oBusinessContext As BusinessContext)
			MyBase.New(oBusinessContext)

		End Sub


		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As Long)
			MyBase.New(Row, ColumnName)
			Me.Parameters.Add("OrganizationId", OrganizationId, True)
			Me.Parameters.Add("OrganizationUnitId", OrganizationUnitId, True)

		End Sub
		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
			MyBase.New(Row, ColumnName)
			_BusinessObject = oBusinessObject
		End Sub
#End Region


		''' <summary>
		''' Unlike FGLCompanyLookup, this builds SQL text with no default organization filter, so
		''' with no usable parameters every company is returned.
		''' </summary>
		Protected Overrides Sub FillList()


			Dim sSql As New System.Text.StringBuilder
			Dim i As Integer
			Dim bFirst As Boolean
			' sJoin starts as where and becomes and after the first condition; for parameters X
			' and Y whose row cells hold 5 and null, the text gains " where pr.X='5'" and nothing
			' for Y.
			Dim sJoin As String = " where "


			bFirst = True
			sSql.Append("select Company_Number, Company_Name from FGL_Company pr (nolock)")
			For i = 0 To _Parameters.Count - 1
				Dim p As ICodeParameter = _Parameters.Item(i)

				If p.IsColumnReference Then
					If _Row IsNot Nothing Then
						If Not _Row.IsNull(p.Value) Then
							' Single quotes in the cell are doubled so the value stays inside its
							' literal, e.g. O'Neil becomes 'O''Neil'.
							sSql.Append(sJoin & "pr." & p.Name & "=" & "'" & CStr(_Row(p.Value)).Replace("'", "''") & "'")
							sJoin = " and "
						End If
					Else
						' With no bound row at all, each column-reference parameter instead
						' requires its column to be null.
						sSql.Append(sJoin & "pr." & p.Name & " IS NULL")
						sJoin = " and "
					End If
				End If
			Next


			' bFirst never changes from True, so Fill always receives True there; the same SQL
			' text is passed both inside the request and separately.
			Fill(New SimpleRequest("COMPANY_NUMBER", sSql.ToString, Nothing), sSql.ToString, "FGL_Company", "COMPANY_NUMBER", "Company_Name", bFirst, False)
		End Sub

	End Class

End Namespace
