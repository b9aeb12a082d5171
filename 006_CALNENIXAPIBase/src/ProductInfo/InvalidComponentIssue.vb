Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class InvalidComponentIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
			MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
		End Sub

#End Region

#Region " Functions "

		''' <summary>
		''' PropertyName is appended with no trailing colon, as in
		''' "&lt;Guid&gt;:CALNENIX.API.Base.ProductInfo.InvalidComponentIssue:Price", so each property
		''' is raised and cleared separately.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String

			Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidComponentIssue).FullName, PropertyName)

		End Function

#End Region

#Region " Shared Methods "

		''' <summary>
		''' Takes a concrete BusinessObject. Removal is guarded by Contains, so clearing an absent
		''' issue does nothing.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal PropertyName As String, ByVal Message As String)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidComponentIssue(BusinessObject, PropertyName, Message))
			Else
				'If this key exists from the bind, we want to remove it
				Dim strKey As String
				strKey = InvalidComponentIssue.GetKey(BusinessObject, PropertyName)
				If BusinessObject.ValidationIssues.Contains(strKey) Then
					BusinessObject.ValidationIssues.Remove(strKey)
				End If
			End If

		End Sub

#End Region

	End Class

End Namespace
