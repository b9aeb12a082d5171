' Blocks setting an exclusive flag until a campaign is selected; Assert with True attaches an
' Error issue with a fixed message, and with False removes whatever the object holds under
' GetKey's key, so calling it on every check keeps the issue in step with the condition.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class CampaignExclusiveFlagIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Please select campaign before setting the flag")
		End Sub

#End Region

		''' <summary>
		''' Example key: "&lt;Guid&gt;:CALNENIX.API.Base.ProductInfo.CampaignExclusiveFlagIssue:", with
		''' the trailing colon Assert relies on when clearing.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CampaignExclusiveFlagIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New CampaignExclusiveFlagIssue(BusinessObject))
			Else
				' Removal is unconditional here, with no Contains check first.
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
