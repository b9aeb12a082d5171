Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking the new password matches the confirmed password. 
	''' </summary>
	<Serializable()> _
	Public Class PasswordDoesNotMatchIssue
		Inherits IssueBase

		''' <summary>
		''' Error-severity issue for a new password that differs from its confirmation. This class
		''' has no Assert, so callers add and remove it themselves.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "The new password that you have entered does not match with the password that you have confirmed.")
		End Sub

#Region "Methods..."

		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			' The key is the object's Guid, then the full type name, then a trailing colon. That
			' keeps it unique per object and issue type.
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PasswordDoesNotMatchIssue).FullName)
		End Function

#End Region
	End Class
End Namespace
