' Blocks setting an exclusive flag until a fund is selected: Assert with True attaches an Error
' issue with fixed text, and with False removes the entry held under the Guid-and-type key from
' GetKey.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class FundExclusiveFlagIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Please select fund before setting the flag")
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FundExclusiveFlagIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New FundExclusiveFlagIssue(BusinessObject))
			Else
				' Nothing in the key depends on the message, so one False call clears the issue.
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
