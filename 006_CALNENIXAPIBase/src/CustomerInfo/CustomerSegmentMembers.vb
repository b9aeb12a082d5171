Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
	''' <summary>
	'''  List of customer segment members (customer_segment_members)
	''' </summary>
	<Serializable()> _
	Public Class CustomerSegmentMembers
		Inherits CALNENIX.API.Generated.CustomerInfo.CustomerSegmentMembers

#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		'''  Removes the item from the list prior to persisting to the data store
		''' </summary>
		''' <param name="index"></param>
		''' <remarks></remarks>
		Protected Overrides Sub RemoveItem(ByVal index As Integer)

			' is this item deletable?
			If Me.Item(index).CanDelete() Then

				' item can be deleted from the database....handle it up in MyBase
				MyBase.RemoveItem(index)
			Else

				' item is not deleteable because user does not have access OR bc orders exist...

				' if an order exists, add an issue to the member
				OrdersExistForSegmentMemberIssue.Assert(True, Me.Item(index))

				' When CanDelete is false nothing is removed, so index still points at the same
				' member for both Assert calls and the item stays in the list.
				OrdersExistForSegmentMemberIssue.Assert(False, Me.Item(index))

			End If

		End Sub

	End Class


End Namespace
