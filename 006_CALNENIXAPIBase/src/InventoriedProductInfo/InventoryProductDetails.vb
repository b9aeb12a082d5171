Namespace InventoriedProductInfo
	<Serializable>
	Public Class InventoryProductDetails
		Inherits Generated.InventoriedProductInfo.InventoryProductDetails

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Runs whether or not the save succeeded. A standalone collection with several rows may
		''' hold many products, so all warehouse lookup entries are cleared. One row, or a product
		''' parent, clears only the first row's product entry. A parent with no rows left clears all
		''' warehouse lookup entries.
		''' </summary>
		Private Sub InventoryProductDetails_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
			If (ParentObject Is Nothing AndAlso Me.Count > 1) OrElse (ParentObject IsNot Nothing AndAlso Me.Count = 0) Then
				' The pattern matches every cached key that starts with the lookup type name.
				[Global].App.CodeCache.Clear(String.Format("^{0}*", GetType(Core.ProductWarehouseLookup).FullName))
			ElseIf (ParentObject Is Nothing AndAlso Me.Count = 1) OrElse (ParentObject IsNot Nothing AndAlso (TypeOf ParentObject Is API.InventoriedProductInfo.IInventoryProduct OrElse TypeOf ParentObject Is API.ProductInfo.IProduct)) Then
				' The key matches "{type}:{ProductId}", for example a product "P1" gives
				' "...ProductWarehouseLookup:P1".
				[Global].App.CodeCache.Clear(String.Format("{0}:{1}", GetType(Core.ProductWarehouseLookup).FullName, Item(0).ProductId))
			End If
		End Sub
	End Class
End Namespace
