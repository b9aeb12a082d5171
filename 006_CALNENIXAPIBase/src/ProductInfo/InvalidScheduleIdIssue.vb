' Flags an invalid schedule ID on a business object as an Error with fixed text; Assert adds it on
' True and removes it by GetKey's Guid-and-type key on False.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class InvalidScheduleIdIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Schedule ID.")
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidScheduleIdIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				' Each True call constructs a new issue; whether it replaces or joins an earlier
				' one is decided by ValidationIssues.
				BusinessObject.ValidationIssues.Add(New InvalidScheduleIdIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
