' Builds the issue shown when a customer who is not a member tries to buy a member-only product,
' and lists the customers concerned. Assert adds a new issue when its condition holds and
' otherwise removes any issue stored under GetKey's key. The ShowAsWarning flag chooses between
' warning and error severity.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
	''' <Summary>This business object issue is created when non-member tries to purchase member only products. </Summary>
	<Serializable()>
	Public Class MemberOnlyProductIssue
		Inherits Validation.IssueBase


		'11/20/2015: TFS story #61347: Invalid Product Warning Issues
		Public Sub New(ByVal BusinessObject As IBusinessObject, CustomerNames As Hashtable, ShowAsWarning As Boolean)
			MyBase.New(BusinessObject)

			Caption = "Member-Only Product Issue"
			If ShowAsWarning = True Then
				Severity = Core.Validation.IssueSeverityEnum.Warning
			Else
				Severity = Core.Validation.IssueSeverityEnum.[Error]
			End If

			Dim sMessage As String = String.Empty
			' Only the Hashtable's values are joined, separated by a comma and a line break:
			' values A and B give 'A,' then a new line and 'B'. The order follows the Hashtable's
			' enumeration, and an empty table leaves the list empty.
			Dim enumCustomerNames As System.Collections.IEnumerator = CustomerNames.Keys.GetEnumerator()
			Dim key As String
			While enumCustomerNames.MoveNext()
				key = enumCustomerNames.Current

				If sMessage.Length = 0 Then
					sMessage = String.Format("{0}", CustomerNames(key).ToString())
				Else
					sMessage = String.Format("{0},{1}{2}", sMessage, vbCrLf, CustomerNames(key).ToString())
				End If
			End While

			' The line break and the joined names are passed to the string-table format as
			' arguments 0 and 1.
			Message = String.Format(OrderInfoStringTable.MsgInvalidCustomerPurchaseMemberOnlyProduct, vbCrLf, sMessage)

		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MemberOnlyProductIssue).FullName)
		End Function

		'11/20/2015: TFS story #61347: Invalid Product Warning Issues
		Public Shared Sub Assert(ByVal BusinessObject As IBusinessObject, ByVal Expression As Boolean, CustomerNames As Hashtable, ShowAsWarning As Boolean)
			If BusinessObject IsNot Nothing Then
				If Expression = True Then
					BusinessObject.ValidationIssues.Add(New MemberOnlyProductIssue(BusinessObject, CustomerNames, ShowAsWarning))
				Else
					BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
				End If
			End If
		End Sub
	End Class

End Namespace
