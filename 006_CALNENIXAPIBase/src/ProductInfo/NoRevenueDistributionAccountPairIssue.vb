' Reports that no revenue account pair is defined for a distribution with a given begin date, as
' an Error on a business object; Assert takes the object first, adds the issue on True and removes
' it by GetKey's key on False.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo

Namespace ProductInfo
	<Serializable()>
	Public Class NoRevenueDistributionAccountPairIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal BeginDate As Date)
			' ToShortDateString uses the current culture's short date pattern, so the text varies
			' by locale; the date is not part of the key.
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, String.Format("No revenue account pair is defined for distribution with begin date {0}.", BeginDate.ToShortDateString))
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NoRevenueDistributionAccountPairIssue).FullName)
		End Function

#Region " Shared Methods "
        Public Shared Sub Assert(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Expression As Boolean, ByVal dtBeginDate As Date)
			If (Expression) Then
                oBusinessObject.ValidationIssues.Add(New NoRevenueDistributionAccountPairIssue(oBusinessObject, dtBeginDate))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
			End If
		End Sub
#End Region

	End Class
End Namespace
