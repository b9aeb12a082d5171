' Reports a failed related-document upload as a Warning on a business object, wrapping the
' caller's error text; Assert takes the object before the expression, adds the issue on True and
' removes it by GetKey's key on False.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class ErrorUploadingRelatedDocumentIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase


		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ErrorMessage As String)
			' No period follows {0}, so ErrorMessage "the file is locked." gives "File upload
			' failed as the file is locked. Please try again."
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, String.Format("File upload failed as {0} Please try again.", ErrorMessage))
		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorUploadingRelatedDocumentIssue).FullName)

		End Function

		Public Shared Sub Assert(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Expression As Boolean, ByVal ErrorMessage As String)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New ErrorUploadingRelatedDocumentIssue(BusinessObject, ErrorMessage))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub


	End Class

End Namespace
