' Reports a duplicate product image as an Error on a business object, with a caller-supplied
' message and a fixed caption; Assert adds it on True and removes the entry under GetKey's key on
' False.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo

Namespace ProductInfo
	<Serializable>
	Public Class DuplicateProductImageIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
			' Built from the one-argument base constructor, after which severity, response flag,
			' caption and message are set one by one.
			MyBase.New(BusinessObject)
			MyBase.Severity = IssueSeverityEnum.Error

			MyBase.ResponseRequired = False
			MyBase.Caption = "Duplicate Product Image"
			MyBase.Message = strMessage

		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateProductImageIssue).FullName)
		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal Message As String)
			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New DuplicateProductImageIssue(BusinessObject, Message))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class
End Namespace
