' Defines an error-level validation issue stating that a pricing record with an End Date cannot be
' deleted for ADV products. Assert adds the issue to the object's ValidationIssues when its
' expression is true. Otherwise it removes the entry keyed by GetKey, which joins the object's
' Guid with this type's full name.
Option Infer Off
Option Strict On


Imports System.Collections.Generic
Imports CALNENIX.API.Core.Validation


Namespace ProductInfo
	<Serializable()> _
	Public Class ADVProductPricingDeleteIssue
		Inherits IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Pricing record with End Date cannot be deleted for ADV Products.")
		End Sub

		Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ADVProductPricingDeleteIssue).FullName)
		End Function

		Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New ADVProductPricingDeleteIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

End Namespace
