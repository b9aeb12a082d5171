' Flags an invalid campaign on a business object as an Error with fixed text; Assert adds the
' issue on True and on False removes the entry under GetKey's Guid-and-type key.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo

Namespace ProductInfo
	<Serializable>
	Public Class InvalidCampaignIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Campaign defined")
		End Sub

#End Region

#Region " Functions "

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
			' For Guid G this gives "G:" followed by this type's full name and a closing colon,
			' with no property part.
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCampaignIssue).FullName)
		End Function

#End Region

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidCampaignIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class
End Namespace
