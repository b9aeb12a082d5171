' Puts a caller-worded yes/no question about inactive media on a business object; Assert adds it
' when its expression is True and otherwise removes it by GetKey's key.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Partial Public Class InactiveMediaIssue
		Inherits CALNENIX.API.Core.Validation.YesNoIssue
		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String)
			MyBase.New(BusinessObject, String.Empty)
			' Whatever text the caller passes becomes the question, since the base receives only
			' an empty string.
			Me.Message = Message
		End Sub

#Region " Shared Methods "

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InactiveMediaIssue).FullName)

		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InactiveMediaIssue(BusinessObject, Message))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
