' Describes the error raised when a product has no subscription start issue code, so the
' subscription start date cannot be determined. The message is built in the constructor and again
' in the ProductName setter, which keeps it in step with the name. GetKey gives the per-object,
' per-type key from the object's Guid and the full type name.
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
	Public Class InvalidSubscriptionStartIssueCodeIssue
		Inherits Validation.IssueBase
		Private _ProductName As String

		Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ProductName As String)
			MyBase.New(BusinessObject)

			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Subscription Start Issue Code Not Found Issue"
			Message = "Subscription Start Issue Code not available for Product " & ProductName & " therefore Start Date could not be determined"
			_ProductName = ProductName
		End Sub

		Public Property ProductName As String
			Get
				Return _ProductName
			End Get
			Set(ByVal Value As String)
				' Assigning the name overwrites any message set since construction.
				_ProductName = Value
				Message = "Subscription Start Issue Code not available for Product " & ProductName & " therefore Start Date could not be determined"
			End Set
		End Property

		Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSubscriptionStartIssueCodeIssue).FullName)
		End Function

	End Class
End Namespace
