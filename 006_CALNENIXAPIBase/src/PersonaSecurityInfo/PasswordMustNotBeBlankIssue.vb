Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Current/NewPassword...for blank. 
	''' </summary>
	<Serializable()> _
	Public Class PasswordMustNotBeBlankIssue
		Inherits IssueBase

		''' <summary>
		''' One issue covers all password fields; it does not say which field is blank.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "The password fields must not be blank.")
		End Sub

#Region "Methods..."

		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			' The key is unique per object and issue type, so the issue is found again by Guid and
			' type name.
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PasswordMustNotBeBlankIssue).FullName)
		End Function
#End Region
	End Class
End Namespace
