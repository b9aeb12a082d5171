Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo


Namespace ProductInfo
	<Serializable>
	Public Class InvalidINVProductStatusIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "
		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			' Severity is Error, so like the other Error issues here it blocks validation and the save.
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Discontinued status can only be selected for inventoried INV products.")
		End Sub

#End Region

		''' <summary>
		''' Example key: "&lt;Guid&gt;:CALNENIX.API.Base.ProductInfo.InvalidINVProductStatusIssue:";
		''' Assert clears by exactly this.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidINVProductStatusIssue).FullName)

		End Function

#Region " Shared Methods "
		''' <summary>
		''' True raises the notice and false clears it, so call this on every status change.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidINVProductStatusIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

#End Region

	End Class

End Namespace
