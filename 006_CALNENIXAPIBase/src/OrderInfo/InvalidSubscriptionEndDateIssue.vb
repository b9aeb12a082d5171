' Describes the error raised when a subscription end date cannot be worked out for a product. The
' constructor and the ProductName setter both rebuild the message from the name, so the text
' follows the current name. GetKey gives the per-object, per-type key built from the object's Guid
' and the full type name.
Imports CALNENIX.API.Base.BusinessObjects
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.API.OrderInfo 
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports Milerel.DataServices.Common
Imports Milerel.ApplicationFramework
Imports CALNENIX.Entities.OrderInfo

Namespace OrderInfo
	<Serializable()>
	Public Class InvalidSubscriptionEndDateIssue
		Inherits Validation.IssueBase
		Private _ProductName As String

		Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ProductName As String)
			MyBase.New(BusinessObject)

			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Subscription End Date Not Determined Issue"
			Message = "Subscription End Date could not be determined for Product " & ProductName
			_ProductName = ProductName
		End Sub

		Public Property ProductName As String
			Get
				Return _ProductName
			End Get
			Set(ByVal Value As String)
				' Setting the name rewrites the message and replaces any text assigned in between.
				_ProductName = Value
				Message = "Subscription End Date could not be determined for Product " & ProductName
			End Set
		End Property

		Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSubscriptionEndDateIssue).FullName)
		End Function

	End Class

End Namespace
