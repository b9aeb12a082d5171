' Reports a duplicate product as an Error on a business object with caller-supplied text and a
' fixed caption. Assert adds the issue when its expression is True; when False it builds the key
' and removes the entry only if the collection contains it.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo
Imports Microsoft.VisualBasic.CompilerServices

Namespace ProductInfo
	<Serializable()>
	Public Class ProductionOptionDuplicateProduct
		Inherits CALNENIX.API.Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
			' Severity, response flag, caption and message are set after the one-argument base
			' constructor.
			MyBase.New(BusinessObject)
			MyBase.Severity = IssueSeverityEnum.Error

			MyBase.ResponseRequired = False
			MyBase.Caption = "Duplicate Product"
			MyBase.Message = strMessage

		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
			If (BusinessObject Is Nothing) = True Then
				' With no object the Guid part is empty, giving ":" followed by this type's full
				' name and ":", rather than reading Guid from Nothing.
				Return String.Format("{0}:{1}:", String.Empty, GetType(ProductionOptionDuplicateProduct).FullName)
			End If

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProductionOptionDuplicateProduct).FullName)
		End Function


		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal Message As String)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New ProductionOptionDuplicateProduct(BusinessObject, Message))
			Else
				'If this key exists from the bind, we want to remove it
				Dim strKey As String
				strKey = ProductionOptionDuplicateProduct.GetKey(BusinessObject)
				If BusinessObject.ValidationIssues.Contains(strKey) Then
					BusinessObject.ValidationIssues.Remove(strKey)
				End If
			End If

		End Sub


	End Class
End Namespace
