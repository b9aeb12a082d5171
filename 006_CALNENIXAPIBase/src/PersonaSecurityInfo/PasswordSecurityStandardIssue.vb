Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking the NewPassword App variable  for Security Standard. 
	''' </summary>
	<Serializable()> _
	Public Class PasswordSecurityStandardIssue
		Inherits IssueBase

		''' <summary>
		''' Uses the default security-standard message.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "The new password that you have entered does not pass your Organization's security standards.")
			' Nop
		End Sub	'New

		''' <summary>
		''' Lets the caller name the standard that failed. Assert below always uses the default
		''' message.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject, Message As String)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , Message)
			' Nop
		End Sub	'New


#Region "Methods..."

		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PasswordSecurityStandardIssue).FullName)
		End Function

		''' <summary>
		''' Assert the validation rule.
		''' </summary>
		Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
			' True means the rule is broken and the issue is added. False removes any earlier one
			' by key, so a password that now passes clears the old error.
			If Expression Then
				BusinessObject.ValidationIssues.Add(New PasswordSecurityStandardIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub	'Assert
#End Region
	End Class 'PasswordSecurityStandardIssue
End Namespace
