' Lists the active AWD review stage codes that award review processes use, as code and description
' pairs, and caches the list under HashKey. The constructors store optional AWARD_ID and
' REVIEWER_TYPE_CODE filters in _Parameters. FillList turns every parameter into an extra AND
' condition on a hand-written SQL join of APP_CODE and AWD_PROGRAM_AWARD_REVIEW_PROCESS. It runs
' that SQL through GetData and copies the rows into a CodeList, shortening long descriptions.
Imports CALNENIX.DataAccess
Imports CALNENIX.CommunicationLayer.Contracts
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports System.Text
Imports Milerel.DataServices.Common

Namespace API.Core
''' -----------------------------------------------------------------------------
''' <summary>
''' The list of active review stages of an award program.
''' </summary>
''' -----------------------------------------------------------------------------
	<Serializable(), ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), ComponentModel.TypeConverter(GetType(CodeConverter))> _
	Public Class AwardReviewStage
		Inherits Code

#Region "Constructors"

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of award review stages
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal oBusinessContext As BusinessContext)

			MyBase.New(oBusinessContext)

		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of review stages of an award
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal oBusinessContext As BusinessContext, ByVal AwardId As Int64)

			MyBase.New(oBusinessContext)
			' The parameter name is written into the SQL as an unqualified column name, so it has
			' to resolve to exactly one column of the joined tables.
			_Parameters.Add("AWARD_ID", AwardId, False)

		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of review stages of an award for a reviewer type
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal oBusinessContext As BusinessContext, ByVal AwardId As Int64, ByVal ReviewerType As String)

			MyBase.New(oBusinessContext)
			_Parameters.Add("AWARD_ID", AwardId, False)
			_Parameters.Add("REVIEWER_TYPE_CODE", ReviewerType, False)
		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructs a list of award review stages
		''' </summary>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

			MyBase.New(Row, ColumnName)

			_BusinessObject = oBusinessObject

		End Sub

#End Region

#Region "C_Constants"

		Private Const C_TABLE_NAME As String = "AWD_PROGRAM_RECOGNITION"
		Private Const C_TABLE_ALIAS As String = "AWD_PROGRAM_RECOGNITION"
		Private Const C_VALUE_MEMBER_NAME As String = "Team"
		Private Const C_VALUE_MEMBER_ALIAS As String = "Team"
		Private Const C_DISPLAY_MEMBER_NAME As String = "Description"
		Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

#End Region
		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Executes the query to populate
		''' list of active review stages used by award review processes,
		''' filtered by the specified parameters values.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Protected Overrides Sub FillList()
			Dim oList As CodeList = Nothing
			Dim sSql As New StringBuilder
			Dim sValueMember As String
			Dim sDisplayMember As String
			Dim sTable As String
			Dim oResult As IResultSet
			Dim oRow As DataRow
			Dim oResultDataTable As DataTable

			sValueMember = "CODE"
			sDisplayMember = "DESCR"

			sTable = "AWD_PROGRAM_AWARD_REVIEW_PROCESS_CODE"

			' The inner join keeps only the codes of subsystem AWD and type REVIEW_STAGE that some
			' review process references through REVIEW_STAGE_CODE. The WHERE clause drops inactive
			' codes, and the parameter conditions are appended after it.
			sSql.Append("SELECT AC.CODE, AC.DESCR FROM APP_CODE AC INNER JOIN AWD_PROGRAM_AWARD_REVIEW_PROCESS APWP ON AC.SUBSYSTEM='AWD' AND AC.TYPE='REVIEW_STAGE' AND AC.CODE = APWP.REVIEW_STAGE_CODE WHERE AC.ACTIVE_FLAG='Y' ")
			For Each oParam As ICodeParameter In _Parameters
				' Each parameter adds AND name=value, with the value passed through
				' Functions.QuoteString. A column reference reads the bound row when that row is
				' present and the column is not null; otherwise the parameter's own Value is used.
				' For example, the award constructor with AwardId 42 adds an AWARD_ID condition on
				' the quoted 42.
				If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
					sSql.AppendFormat(" AND {0}={1} ", oParam.Name, Functions.QuoteString(_Row(oParam.Value)))
				Else
					sSql.AppendFormat(" AND {0}={1} ", oParam.Name, Functions.QuoteString(oParam.Value))
				End If
			Next

			oResult = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest(sTable, sSql.ToString, Nothing))

			oResultDataTable = oResult.Unpack.Tables(0)

			oList = New CodeList

			' Descriptions of 80 characters or more are cut to their first 80 characters plus "
			' ...". For example, a 95-character description becomes 84 characters. Shorter
			' descriptions are kept as they are.
			For Each oRow In oResult.Unpack.Tables(0).Rows
				If oRow(sDisplayMember).ToString.Length >= 80 Then
					oList.Add(oRow(sValueMember), oRow(sDisplayMember).ToString.Substring(0, 80) & " ...")
				Else
					oList.Add(oRow(sValueMember), oRow(sDisplayMember))
				End If
			Next
			' Stores the list under HashKey, which this class does not override.
			[Global].App.CodeCache.Store(HashKey, oList)
		End Sub

	End Class

End Namespace
