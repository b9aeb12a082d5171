Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class DCDSetupIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
			MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String

			' Unlike InvalidComponentIssue, this key ends with a colon after PropertyName, as in
			' "<Guid>:CALNENIX.API.Base.ProductInfo.DCDSetupIssue:Name:". Build keys through GetKey.
			Return String.Format("{0}:{1}:{2}:", BusinessObject.Guid, GetType(DCDSetupIssue).FullName, PropertyName)

		End Function

#Region " Shared Methods "

		''' <summary>
		''' There is one issue per property. Clearing checks Contains first, so an absent key is
		''' skipped.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal PropertyName As String, ByVal Message As String)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New DCDSetupIssue(BusinessObject, PropertyName, Message))
			Else
				'If this key exists from the bind, we want to remove it
				Dim strKey As String
				strKey = DCDSetupIssue.GetKey(BusinessObject, PropertyName)
				If BusinessObject.ValidationIssues.Contains(strKey) Then
					BusinessObject.ValidationIssues.Remove(strKey)
				End If
			End If

		End Sub

#End Region

	End Class

End Namespace
