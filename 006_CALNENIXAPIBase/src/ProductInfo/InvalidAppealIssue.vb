' Flags an invalid appeal on a business object as an Error with fixed text: Assert adds the issue
' when its expression is True and otherwise removes the one stored under GetKey's key.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class InvalidAppealIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Appeal defined")
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			' For Guid G the key is "G:" plus this type's full name plus a trailing colon.
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAppealIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidAppealIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
