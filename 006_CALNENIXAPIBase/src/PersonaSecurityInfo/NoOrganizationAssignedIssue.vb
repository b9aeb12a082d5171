Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking the Customer has atleast one Organization assigned to him. 
	''' </summary>
	<Serializable()> _
	Public Class NoOrganizationAssignedIssue
		Inherits IssueBase

		''' <summary>
		''' Error-severity issue for a customer with no organization assigned.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "At least one Organization should be assigned.")
		End Sub

#Region "Methods..."
		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NoOrganizationAssignedIssue).FullName)
		End Function

		''' <summary>
		''' Assert the validation rule.
		''' </summary>
		Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
			' True means no organization is assigned and adds the issue. False removes the
			' existing one by key once an organization exists.
			If Expression Then
				BusinessObject.ValidationIssues.Add(New NoOrganizationAssignedIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
#End Region
	End Class 'NoOrganizationAssignedIssue
End Namespace
