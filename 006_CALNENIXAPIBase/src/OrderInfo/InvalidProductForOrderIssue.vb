' Builds and keeps up to date the error issue that tells an order detail why its product cannot be
' used. Add finds the issue already stored under GetKey's key or creates one, copies the product's
' code, short name and currency-lock code onto it, and calls SetMessageForInvalidProductType to
' pick the text for the given reason. Only a newly created issue is put into the detail's
' ValidationIssues; an existing one is updated in place. The contract case alone turns the issue
' into a warning that asks Yes or No.
Imports CALNENIX.API.Base.BusinessObjects
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.OrderInfo 
Imports CALNENIX.Enumerations.OrderInfo
Imports Milerel.DataServices.Common
Imports Milerel.ApplicationFramework
Imports CALNENIX.Entities.OrderInfo

Namespace OrderInfo
	''' <summary>Returns the invalid product issue created for the product</summary>
	<Serializable()>
	Public Class InvalidProductForOrderIssue
		Inherits Validation.IssueBase
		''' <summary>
		''' Product values copied in by Add and read only when building messages; they stay unset on
		''' an issue created for the InValidProduct or NotActiveProduct reasons.
		''' </summary>
		Private _ProductName As String
		Private _ProductCode As String
		Private _ProductCurrency As String


		''' <summary>
		''' Used by Add, which fills in the message afterwards through
		''' SetMessageForInvalidProductType; unlike the public constructor, it sets a caption but no
		''' message.
		''' </summary>
		Private Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject)

			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Product Issue"
		End Sub
		''' <summary>
		''' Takes a ready-made message and sets no caption, for callers that supply their own text
		''' instead of a reason code.
		''' </summary>
		Sub New(ByVal BusinessObject As IBusinessObject, Message As String)
			MyBase.New(BusinessObject)

			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Me.Message = Message
		End Sub

		''' <summary>This is used to display the appropriate issue message as per issue type</summary>
		''' <remarks></remarks>
		Private Sub SetMessageForInvalidProductType(IssueType As InvalidProductIssueType)
			' Every case except ContractIsRequired only replaces Message and keeps the error
			' severity and caption from construction; a reason with no matching case leaves the
			' message as it was.
			Select Case IssueType
				Case InvalidProductIssueType.InValidProduct
					Message = "This product does not exist"

				Case InvalidProductIssueType.NotValidatedProduct
					Message = "Product is not validated, order cannot be created."

				Case InvalidProductIssueType.NotActiveProduct
					Message = "Product is not active or it is not available for this screen, order cannot be created."

				Case InvalidProductIssueType.ContractIsRequired
					Message = _ProductName & " requires a contract. Do you wish to continue?"
					Caption = "Contract Required Issue"
					Severity = Validation.IssueSeverityEnum.Warning

					' The contract case needs an answer: Yes is added first and made the default
					' response, then No is added.
					ResponseRequired = True
					Dim oResponse As IssueResponse

					oResponse = New IssueResponse(StandardResponseEnum.Yes, Nothing, "Yes")
					Responses.Add(oResponse)
					Responses.DefaultResponse = oResponse

					oResponse = New IssueResponse(StandardResponseEnum.No, Nothing, "No")
					Responses.Add(oResponse)

				Case InvalidProductIssueType.RateCodeNotCompatible
					Message = "Default rate code not available for the product or default rate code not set up for rate structure."

				Case InvalidProductIssueType.IncompleteSetup
					Message = "Set  up incomplete for " & _ProductCode & " - " & _ProductName

				Case InvalidProductIssueType.MemberOnlyProduct
					Message = _ProductCode & " - " & _ProductName & " can only be purchased  by members"

				Case InvalidProductIssueType.SubproductOnlyProduct
					Message = _ProductCode & " - " & _ProductName & " can only be added  as a sub product"

				Case InvalidProductIssueType.DiscontinuedProduct
					Message = _ProductCode & " - " & _ProductName & " has been discontinued"

				Case InvalidProductIssueType.DiscontinuedOutOfStockProduct
					Message = _ProductCode & " - " & _ProductName & " has been discontinued and is out of stock"

				Case InvalidProductIssueType.NotActiveStatusProduct
					Message = _ProductCode & " - " & _ProductName & " is not an Active product"

				Case InvalidProductIssueType.ProductNotAvailable
					Message = _ProductCode & " - " & _ProductName & " is not available as of order date "

				Case InvalidProductIssueType.InvalidComponentProduct
					Message = "Component " & _ProductCode & " - " & _ProductName & " is not valid"

				Case InvalidProductIssueType.InValidForCustomersProduct
					Message = _ProductCode & " - " & _ProductName & " is valid only for customer type "

				Case InvalidProductIssueType.RevenueDistributionNotAvailable
					Message = "Revenue Distribution Info not available for " & _ProductCode & " - "

				Case InvalidProductIssueType.AllBoothsBooked
					Message = "All booths have been booked for " & _ProductCode & "."

				Case InvalidProductIssueType.EnforceBoothBoolean
					Message = "Enforce Inventory of booths have been set to true but booths have not been defined for  " & _ProductCode & ". "

				Case InvalidProductIssueType.NotAllowedForOrderProduct
					Message = _ProductCode & "  is currently not available for Order."

				Case InvalidProductIssueType.InValidMediaProduct
					Message = _ProductCode & "  is associated with an Invalid Media."

				Case InvalidProductIssueType.ParentProductCannotOrder
					Message = _ProductCode & "  currently does not have any available products for Order."

				Case InvalidProductIssueType.NotSameAsLockedCurrency
					Message = _ProductCode & "  can not be added to this order. Product currency " & _ProductCurrency & " does not match the locked currency."

				Case InvalidProductIssueType.ReceiptAlreadyRecordedCurrencyNotMatch
					Message = "Receipt has already been recorded for this order. " & _ProductCode & " is locked exclusively to another currency therefore this product cannot be added."

			End Select
		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductForOrderIssue).FullName)
		End Function

		''' <Summary> This is used to add an invalid product issue to order product</Summary>
		''' <remarks></remarks>
		Public Shared Sub Add(ByVal oDetail As IOrderDetail, IssueType As InvalidProductIssueType)
			Dim IsIssueExist As Boolean
			' The key is the detail's Guid plus this type's full name, for example '<guid>:<type
			' name>:'.
			Dim strKey As String = InvalidProductForOrderIssue.GetKey(oDetail)
			Dim oIssue As InvalidProductForOrderIssue

			' Reusing a stored issue means repeated calls for the same detail update one entry
			' rather than adding a second one under the same key.
			If oDetail.ValidationIssues.Contains(strKey) = True Then
				oIssue = oDetail.ValidationIssues(strKey)
				IsIssueExist = True
			Else
				oIssue = New InvalidProductForOrderIssue(oDetail)
			End If

			'01/14/2016: TFS story #61147: Pricing Info Tab: Invalid product Message:
			If IssueType = InvalidProductIssueType.InValidProduct Or
			IssueType = InvalidProductIssueType.NotActiveProduct Then

				'Do nothing to the issue if the reason is "product doesn't exist". We'll have to keep these product fields as blank.

			Else
				' The Product is read here, so for every other reason the detail must already have
				' a product set.
				oIssue._ProductCode = oDetail.Product.ProductCode
				oIssue._ProductName = oDetail.Product.ShortName
				oIssue._ProductCurrency = oDetail.Product.CurrencyLockCodeString
			End If

			oIssue.SetMessageForInvalidProductType(IssueType)

			If IsIssueExist = False Then
				oDetail.ValidationIssues.Add(oIssue)

				' The entry just added is read back by key; if it is already marked as responded
				' and the reason is not ContractIsRequired, it is removed at once, so after a
				' response only the contract question stays on the detail.
				If oDetail.ValidationIssues(strKey).Responded = True AndAlso
					IssueType <> InvalidProductIssueType.ContractIsRequired Then
					oDetail.ValidationIssues.Remove(strKey)
				End If
			End If


		End Sub

	End Class

End Namespace
