' Flags a customer that is not valid or not active as an Error on a business object; Assert adds
' the issue with fixed text when its expression is True and removes it by GetKey's Guid-and-type
' key when False.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable>
	Public Class InvalidOrInactiveCustomerIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "
		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			' The message covers both causes at once, so callers need not say which check failed.
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Customer is not valid or Customer is not Active.")
		End Sub

#End Region

		''' <summary>
		''' Example key: "&lt;Guid&gt;:CALNENIX.API.Base.ProductInfo.InvalidOrInactiveCustomerIssue:";
		''' Assert removes by this exact string.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOrInactiveCustomerIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidOrInactiveCustomerIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

#End Region

	End Class

End Namespace
