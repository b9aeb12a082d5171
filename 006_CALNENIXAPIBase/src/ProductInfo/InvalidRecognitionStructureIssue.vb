' Flags an invalid recognition structure on a business object as an Error with fixed text; Assert
' adds the issue when its expression is True and removes the entry under GetKey's key when False,
' so repeated checks keep it matching the current state.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable()>
	Public Class InvalidRecognitionStructureIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Recognition Structure defined")
		End Sub

#End Region

		''' <summary>
		''' Example key:
		''' "&lt;Guid&gt;:CALNENIX.API.Base.ProductInfo.InvalidRecognitionStructureIssue:". Changing
		''' this format stops Assert clearing issues raised earlier.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRecognitionStructureIssue).FullName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidRecognitionStructureIssue(BusinessObject))
			Else
				' Unlike the Contains-then-Remove form used by some other issues, Remove is called
				' directly.
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
