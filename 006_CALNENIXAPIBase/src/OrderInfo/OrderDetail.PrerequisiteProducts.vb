Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

        ''' <summary>
        ''' True unless the ship-to customer lacks an active order line for a product the line's
        ''' product names as a prerequisite (PREREQ) on the order date.
        ''' </summary>
        Public Overrides ReadOnly Property IsPrerequisiteProductFulfilled As Boolean
            Get
                Return IsRelationFulfilled("PREREQ")
            End Get
        End Property

        ''' <summary>
        ''' True unless the product names alternative prerequisites (PREREQ_OR) and the ship-to
        ''' customer has an active order line for none of them.
        ''' </summary>
        Public Overrides ReadOnly Property IsPrerequisiteORProductFulfilled As Boolean
            Get
                Return IsRelationFulfilled("PREREQ_OR")
            End Get
        End Property

        ''' <summary>
        ''' True unless this order lacks an active line for a product the line's product requires
        ''' (REQD).
        ''' </summary>
        Public Overrides ReadOnly Property IsRequiredProductFulfilled As Boolean
            Get
                Return IsRelationFulfilled("REQD")
            End Get
        End Property

        ''' <summary>
        ''' Checks the product's relations of one type in force on the order date against the
        ''' products bought; the missing ones are listed in an UnfulfilledPreRequisiteIssue.
        ''' </summary>
        Private Function IsRelationFulfilled(ByVal RelationType As String) As Boolean
            If Product Is Nothing Then Return True
            Dim relations As List(Of IProductRelation) = Product.Relations.Cast(Of IProductRelation)().Where(Function(r) Utilities.StringsEqual(r.RelationTypeCodeString, RelationType) AndAlso
                r.StartDate <= OrderDate AndAlso (r.ExpirationDate = Date.MinValue OrElse r.ExpirationDate >= OrderDate)).ToList()
            If relations.Count = 0 Then Return True

            Dim bought As List(Of Long)
            If RelationType = "REQD" Then
                bought = OrderMaster.Details.Cast(Of API.OrderInfo.IOrderDetail)().Where(Function(d) Utilities.StringsEqual(d.LineStatusCodeString, "A")).Select(Function(d) d.ProductId).ToList()
            Else
                bought = If(ShipCustomer, OrderMaster.ShipToCustomer).OrdersPlacedRecently.Cast(Of API.OrderInfo.IOrderHistoryView)().Where(Function(h) Utilities.StringsEqual(h.LineStatusCode, "A")).Select(Function(h) h.ProductId).ToList()
            End If
            Dim missing As List(Of IProductRelation) = relations.Where(Function(r) Not bought.Contains(r.RelatedProductId)).ToList()
            If missing.Count = 0 OrElse (RelationType = "PREREQ_OR" AndAlso missing.Count < relations.Count) Then Return True

            Dim issue As New UnfulfilledPreRequisiteIssue(Me, RelationType)
            For Each relation As IProductRelation In missing
                issue.AddUnfulfilledProduct(relation.Product.ProductCode, relation.Product.ShortName)
            Next
            ValidationIssues.Remove(UnfulfilledPreRequisiteIssue.GetKey(Me))
            ValidationIssues.Add(issue)
            Return False
        End Function

    End Class

End Namespace
