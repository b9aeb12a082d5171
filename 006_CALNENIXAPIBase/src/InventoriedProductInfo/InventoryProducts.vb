' Two serializable collection classes that wrap generated base classes, one for inventory products
' and one for inventory transactions. Each constructor only forwards its arguments to the base.
' The products class adds a reset that refills the collection and then each product's details.
Namespace InventoriedProductInfo
	<Serializable>
	Public Class InventoryProducts
		Inherits Generated.InventoriedProductInfo.InventoryProducts

		''' <summary>
		''' Hands the serialization data to the base constructor, which rebuilds the instance's
		''' state when it is deserialized.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' The overloads add no logic of their own, so any initialization rules live in the
		''' generated base.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

        ''' <summary>
        ''' Reloads the products first, then each product's details. The loop runs over the freshly
        ''' filled products, so their details come from the same reload.
        ''' </summary>
        Public Overrides Sub ResetTransactions()
            Call Me.Fill()
            For Each prd As API.InventoriedProductInfo.IInventoryProduct In Me
                Call prd.Details.Fill()
            Next
        End Sub
    End Class

	''' <summary>
	''' Adds no override, so ResetTransactions here behaves as the generated base defines it.
	''' </summary>
	<Serializable>
	Public Class InventoryTransactions
		Inherits Generated.InventoriedProductInfo.InventoryTransactions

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
	End Class

End Namespace
