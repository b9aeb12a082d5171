Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking NetworkUser is already associated with a different customer
	''' </summary>
	<Serializable()> _
	Public Class NetworkUserIDNotUnique
		Inherits YesNoIssue

#Region "Methods..."

		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NetworkUserIDNotUnique).FullName)
		End Function

		''' <summary>
		''' Assert the validation rule.
		''' </summary>
		''' <param name="Expression"></param>
		''' <param name="BusinessObject"></param>
		Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal UserId As String)
			' True adds a yes/no confirmation rather than a blocking error. False removes the
			' prompt by key.
			If Expression Then
				' An empty UserId falls back to the object's own UserId. The DirectCast throws if
				' the object is not a PersonaSecurityUser.
				If String.IsNullOrEmpty(UserId) Then
					UserId = DirectCast(BusinessObject, PersonaSecurityUser).UserId
				End If
				BusinessObject.ValidationIssues.Add(New NetworkUserIDNotUnique(BusinessObject, UserId))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub	'Assert


		Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal UserId As String)
			' A yes/no question asks the user to confirm the link instead of rejecting it outright.
			MyBase.New(BusinessObject, String.Empty)
			Message = String.Format( _
				"{0} is already associated with a different Customer, Do you want " & _
				"to proceed with this association?", UserId)

		End Sub

#End Region
	End Class 'NetworkUserIDNotUnique
End Namespace
