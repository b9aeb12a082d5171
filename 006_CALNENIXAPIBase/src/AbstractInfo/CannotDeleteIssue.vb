' Flags a business object that cannot be deleted, choosing the message from its container's type
' name. Assert adds the issue to the object's own list or removes it from there.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
	<Serializable()> _
	Public Class CannotDeleteIssue
		Inherits IssueBase

		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject)
			Severity = IssueSeverityEnum.Information
			Caption = "Cannot Delete Issue"
			' Only these two container names get a message; any other leaves Message unset here.
			Select Case BusinessObject.ContainerType.Name
				Case "AbstractCalls"
					Message = "A submission exists for this call.  It cannot be deleted."

				Case "AbstractCallSubmissionTypes"
					Message = "A submission exists for this call submission type.  It cannot be deleted."

			End Select
		End Sub


		''' <summary>
		''' The key pairs the object's Guid with the issue type, which is what Remove looks up in
		''' Assert.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteIssue).FullName)
		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

			If Expression = True Then
				BusinessObject.ValidationIssues.Add(New CannotDeleteIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

	End Class
End Namespace
