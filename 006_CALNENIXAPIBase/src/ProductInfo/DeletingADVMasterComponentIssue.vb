' Asks a yes/no question before a component is deleted when it is an advertising master product,
' warning that related components go with it; Assert adds the question when its expression is True
' and otherwise removes it by GetKey's Guid-and-type key.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Partial Public Class DeletingADVMasterComponentIssue
		Inherits CALNENIX.API.Core.Validation.YesNoIssue
		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, String.Empty)
			' The question text is assigned after the base constructor, which receives only an
			' empty string.
			Me.Message = "This component is an advertising master product. Deleting it also deletes its related components. Do you want to continue?"
		End Sub

#Region " Shared Methods "

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeletingADVMasterComponentIssue).FullName)

		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New DeletingADVMasterComponentIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
