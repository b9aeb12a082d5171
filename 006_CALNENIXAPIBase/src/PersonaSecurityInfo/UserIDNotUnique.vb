Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking the UserID does not exist for another user. 
	''' </summary>
	<Serializable()> _
	Public Class UserIDNotUnique
		Inherits IssueBase

		''' <summary>
		''' Error-severity issue for a user ID already held by another user.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Customer ID already used for another user.")
		End Sub

#Region "Methods..."
		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UserIDNotUnique).FullName)
		End Function

		''' <summary>
		''' Assert the validation rule.
		''' </summary>
		Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
			' True means the user ID is taken and adds the issue. False removes it by key, so
			' choosing a free ID clears the error.
			If Expression Then
				BusinessObject.ValidationIssues.Add(New UserIDNotUnique(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub	'Assert

#End Region
	End Class 'UserIDNotUnique
End Namespace
