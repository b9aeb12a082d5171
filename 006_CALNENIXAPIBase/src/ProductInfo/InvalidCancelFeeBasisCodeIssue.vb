' Stops a change to the cancel fee basis code once details exist by attaching an Error issue with
' fixed text; Assert adds it when its expression is True and otherwise removes it by GetKey's key,
' so callers can run it on every check.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class InvalidCancelFeeBasisCodeIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Cannot change Cancel Fee Basis Code. Details exists.")
		End Sub

#End Region

		''' <summary>
		''' Example key: "&lt;Guid&gt;:CALNENIX.API.Base.ProductInfo.InvalidCancelFeeBasisCodeIssue:";
		''' Assert removes by exactly this.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCancelFeeBasisCodeIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidCancelFeeBasisCodeIssue(BusinessObject))
			Else
				' Remove is called even when no issue was raised before, with no Contains check.
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
