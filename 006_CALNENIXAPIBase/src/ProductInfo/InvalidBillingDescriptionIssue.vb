
' Flags an invalid billing description on one property of a business object as an Error with
' caller-supplied text. Assert adds the issue on True; on False it builds the property-specific
' key and removes the entry only if the collection holds it, so different properties are raised
' and cleared independently.
Namespace ProductInfo
	<Serializable()>
	Public Class InvalidBillingDescriptionIssue
		Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
			' The severity enum is fully qualified because this file has no Imports.
			MyBase.New(BusinessObject, PropertyName, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
		End Sub

#End Region

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String

			' PropertyName ends the key with no trailing colon, as in
			' "<Guid>:CALNENIX.API.Base.ProductInfo.InvalidBillingDescriptionIssue:Description".
			Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidBillingDescriptionIssue).FullName, PropertyName)

		End Function

#Region " Shared Methods "

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal PropertyName As String, ByVal Message As String)

			If (Expression) Then
				BusinessObject.ValidationIssues.Add(New InvalidBillingDescriptionIssue(BusinessObject, PropertyName, Message))
			Else
				'----- If this key exists from the bind, we want to remove it
                Dim strKey As String = InvalidBillingDescriptionIssue.GetKey(BusinessObject, PropertyName)

                ' Checking Contains first means a False Assert on a property that never had the
                ' issue does nothing.
                If BusinessObject.ValidationIssues.Contains(strKey) Then
                    BusinessObject.ValidationIssues.Remove(strKey)
                End If
            End If

        End Sub

#End Region

    End Class

End Namespace
