' Restricts the customer segment member list to rows whose org_id and org_unit_id match the
' current business context or the literal '[ALL]'. It does this by adding one filter clause and
' then running the base fill.
Imports System.Runtime.Serialization
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace CustomerInfo
	''' <summary>
	'''  This class serves as the back-end list for customer segment members for ALL org_unit and org_ids.
	''' </summary>
	''' <remarks></remarks>
	<Serializable()> _
	Public Class CustomerSegmentMemberViewList
		Inherits CALNENIX.API.Generated.CustomerInfo.CustomerSegmentMemberViewList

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
				' Builds one clause of the form org_id in ( <quoted OrgId>,'[ALL]' ) and
				' org_unit_id in ( <quoted OrgUnitId>,'[ALL]' ), so a row is kept only when both
				' columns match.
				.Append("  org_id in ( ")
				.Append(Functions.QuoteString(Me.BusinessContext.OrgId) & ",'[ALL]'")
				.Append(" ) ")
				.Append(" and org_unit_id in ( ")
				.Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId) & ",'[ALL]'")
				.Append(" ) ")
			End With

			Filter.Add(New FilterItem(sb.ToString))
			MyBase.Fill(True)

		End Sub

	End Class


End Namespace
