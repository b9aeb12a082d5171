' Restricts the customer segments list to rows whose org_id and org_unit_id each equal either the
' current business context value or the literal '[ALL]'. It adds one filter item, then runs the
' base fill.
Imports System.Runtime.Serialization
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace CustomerInfo
	''' <summary>
	'''  This class serves as the back-end list for the Segments for ALL org_unit and org_ids.
	''' </summary>
	''' <remarks></remarks>
	<Serializable()> _
	Public Class CustomerSegmentsViewList
		Inherits CALNENIX.API.Generated.CustomerInfo.CustomerSegmentsViewList

#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		Public Overrides Sub Fill(ByVal IgnoreContext As Boolean)

			Dim sb As New StringBuilder

			With sb
				.Append("  org_id in ( ")
				.Append(Functions.QuoteString(Me.BusinessContext.OrgId) & ",'[ALL]'")
				.Append(" ) ")
				.Append(" and org_unit_id in ( ")
				.Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId) & ",'[ALL]'")
				.Append(" ) ")
			End With

			Filter.Add(New FilterItem(sb.ToString))
			' The filter is added before the base fill, and True is passed whatever IgnoreContext
			' was, so the IgnoreContext argument has no effect here.
			MyBase.Fill(True)

		End Sub

	End Class


End Namespace
