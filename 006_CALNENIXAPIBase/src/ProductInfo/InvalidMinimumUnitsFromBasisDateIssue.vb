' Reports a gap or overlap between adjacent rows of a range table as an Error on a business
' object; Assert adds the issue for a given row on True and removes it on False.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo

Namespace ProductInfo
	<Serializable()>
	Public Class InvalidMinimumUnitsFromBasisDateIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal RowNum As Integer)
			' RowNum 3 yields "rows 3 and 4"; the message always names the given row and the one
			' after it.
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, String.Format("There is a gap or overlap on rows {0} and {1}. Please enter correct range.", RowNum, RowNum + 1))
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
			' The row is not in the key, so one False Assert clears the issue whichever row raised
			' it.
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMinimumUnitsFromBasisDateIssue).FullName)
		End Function

#Region " Shared Methods "
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal row As Integer)
			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidMinimumUnitsFromBasisDateIssue(BusinessObject, row))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If

		End Sub

#End Region

	End Class

End Namespace
