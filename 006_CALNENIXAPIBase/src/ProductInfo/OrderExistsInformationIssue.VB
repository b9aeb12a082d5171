Option Infer Off
Option Strict On


Imports System.Collections.Generic
Imports CALNENIX.API.Core.Validation


Namespace ProductInfo
	<Serializable()> _
	Public Class OrderExistsInformationIssue
		Inherits IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Can not be modified/deleted, reference to this Revenue Distribution exists in orders.")
		End Sub

		Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderExistsInformationIssue).FullName)
		End Function

		Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New OrderExistsInformationIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

End Namespace
