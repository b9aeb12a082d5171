' Attaches an Error with fixed text about the percent fee flag and the advertising product's
' include-in-percent-fee flag; Assert adds the issue when its expression is True and removes the
' entry under GetKey's key when False.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable>
	Public Class PercentFeeFlagIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			' Severity is Error, so like the other Error issues in this folder it blocks validation and the save.
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Percent Fee Flag can be checked if Include in Percent Fee flag for advertising product is not checked.")
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			' For Guid G the key is "G:" then this type's full name and a trailing colon.
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PercentFeeFlagIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New PercentFeeFlagIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
