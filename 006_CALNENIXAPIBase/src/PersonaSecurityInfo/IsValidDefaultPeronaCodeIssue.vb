Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking the Default Persona Code. 
	''' </summary>
	<Serializable()> _
	Public Class IsValidDefaultPeronaCodeIssue
		Inherits IssueBase

		''' <summary>
		''' Error-severity issue for a user with no persona assigned.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Persona has not been assigned.")
		End Sub

#Region "Methods..."
		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IsValidDefaultPeronaCodeIssue).FullName)
		End Function

		''' <summary>
		''' Assert the validation rule.
		''' </summary>
		Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
			' True means no valid default persona and adds the issue. False removes it by its
			' Guid-and-type key, so fixing the persona clears the error.
			If Expression Then
				BusinessObject.ValidationIssues.Add(New IsValidDefaultPeronaCodeIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub	'Assert
#End Region

	End Class 'IsValidDefaultPeronaCodeIssue
End Namespace
