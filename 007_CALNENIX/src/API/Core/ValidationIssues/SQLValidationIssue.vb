' Error-severity validation issue that carries a caller-supplied message under a fresh random key.
Namespace API.Core.ValidationIssues
	<Serializable()>
	Public Class SQLValidationIssue
		Inherits Validation.IssueBase

		Public Sub New(ByVal Message As String)
			MyBase.New(Nothing, Guid.NewGuid.ToString("N"), Validation.IssueSeverityEnum.Error, Nothing, False, Message)
		End Sub

	End Class

End Namespace
