Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking the previous passwords before setting a new password. 
	''' </summary>
	<Serializable()> _
	Public Class PasswordMustBeDifferentIssue
		Inherits IssueBase

		Public Sub New(ByVal BusinessObject As IBusinessObject)
			' PasswordRepeatLimit is read when the issue is built. A later change to the limit
			' does not alter the text of issues already raised.
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , String.Format("Association's security policy does not allow users to have the new password same as the previous {0} passwords", Global.App.ApplicationRuntimeParameters.PasswordRepeatLimit))
		End Sub

#Region "Methods..."

		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PasswordMustBeDifferentIssue).FullName)
		End Function

#End Region
	End Class 'PasswordMustBeDifferentIssue
End Namespace
