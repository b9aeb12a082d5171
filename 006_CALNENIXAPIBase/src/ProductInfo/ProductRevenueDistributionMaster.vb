' Extends a generated revenue distribution master for a product with validation, guarded setters
' and a delete check. Validate runs the base rules, raises an issue when no revenue accounts
' exist, then calls ValidateBeginDate. That check compares the begin date with the product's
' available date and with saved sibling masters in the same container, then raises or clears the
' order-exists issue using ORDER_DETAIL queries sent through App.Execute. A change to the
' distribution method is held back while orders reference the begin date, and moving away from
' "priority" clears the priority fields on each child account.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations

Namespace ProductInfo
    <Serializable()> _
    Public Class ProductRevenueDistributionMaster
        Inherits CALNENIX.API.Generated.ProductInfo.ProductRevenueDistributionMaster
#Region "Constructor"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Runs after the base fill, so EffectiveEndDate is locked on every record loaded
            ' through a fill.
            MyBase.ReadOnly("EffectiveEndDate") = True
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The condition is true only when the master has no revenue accounts, so the issue
            ' clears as soon as one is added.
            NoRevenueDistributionAccountPairIssue.Assert(Me, (Me.RevenueAccounts.Count = 0), Me.EffectiveBeginDate)
            ValidateBeginDate()
        End Sub

#Region "Properties"

        Public Overrides Property EffectiveBeginDate As Date
            Get
                Return MyBase.EffectiveBeginDate
            End Get
            Set(value As Date)
                ' A Date.MinValue assignment is dropped and the current begin date is kept, so a
                ' cleared date picker cannot blank a stored date.
                If value > Date.MinValue Then
                    MyBase.EffectiveBeginDate = value
                End If
            End Set
        End Property

        Public Overrides Property DistributionMethodCode As ICode
            Get
                Return MyBase.DistributionMethodCode
            End Get
            Set(ByVal value As ICode)

                Dim BeginDate As Date

                ' Orders are checked against the saved begin date for existing rows, because
                ' ORDER_DETAIL stores the begin date that was in force when each order was placed.
                ' An unsaved edit to the date must not hide them.
                If Me.IsNewObjectFlag Then
                    BeginDate = Me.EffectiveBeginDate
                Else
                    BeginDate = CType(Me.GetOriginalPropertyValue("EffectiveBeginDate"), Date)
                End If

                Dim isOrderExists As Boolean = IsOrderExistsForAccount(BeginDate)
                'Add Order Exists issue for RevenueAccounts.

                OrderExistsIssue.Assert(isOrderExists, Me, "RevenueDistributions")

                ' When orders exist, the new code is discarded without an error and only the issue
                ' reports it.
                If isOrderExists = False Then

                    ' Must run before the base assignment, because ResetPriority reads the current
                    ' code to learn whether the method is moving away from "priority".
                    ResetPriority(value)
                    MyBase.DistributionMethodCode = value
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                If Me.RevenueAccounts.Count > 0 Then
                    ' Reading CanDelete also raises the delete issue, so callers see why a master
                    ' that still has accounts is kept.
                    DeleteRevDistMasterIssue.Assert(True, Me)
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

#End Region
        ''' <summary>
        ''' Resetting the Proirity value 
        ''' </summary>
        Private Sub ResetPriority(ByVal DistCode As ICode)

            ' Both codes are lowered before the comparison. The reset happens only when moving
            ' from "priority" to another method: for example, "Priority" to "Equal" clears the
            ' fields, while "Equal" to "Priority" leaves them alone.
            If Utilities.StringsEqual(Me.DistributionMethodCodeString.ToLower, "priority") AndAlso _
                Not Utilities.StringsEqual(DistCode.Code.ToLower, "priority") AndAlso Me.RevenueAccounts.Count > 0 Then
                For Each revDist As IProductRevenueDistribution In Me.RevenueAccounts
                    With revDist
                        .Priority = Nothing
                        .MinimumAmount = Nothing
                    End With
                Next
            End If
        End Sub

        ''' <summary>
        ''' Validating BeginDate
        '''  Insert and Updating Begin Date 
        '''    1. BeginDate should not be less than Catalog effective date.
        ''' Delete
        '''    1. Delete BeginDate only if no order exists for the revenue distribution master with begindate.
        ''' </summary>
        Private Sub ValidateBeginDate()

            ''''''''''
            'Insert and Updating Begin Date 
            ''''''''''

            If (Me.ObjectState = BusinessObjectState.Update OrElse Me.ObjectState = BusinessObjectState.Add) Then
                ' With an available date later than the begin date, the issue is raised and the
                ' sibling and order checks below are skipped.
                If Me.ProductInfo.AvailableDate > Me.EffectiveBeginDate Then
                    InvalidDateIssue.Assert(True, Me, InvalidDateissueType.AvailableDate)
                    Exit Sub
                End If
            End If

            ' Only siblings that are already stored (Update or Unchanged) are compared. Added and
            ' deleted masters in the same container are ignored.
            For Each revDistMaster As IProductRevenueDistributionMaster In CType(Me.Container, IProductRevenueDistributionMasters)
                If revDistMaster Is Me Then Continue For

                If revDistMaster.ObjectState = BusinessObjectState.Update OrElse revDistMaster.ObjectState = BusinessObjectState.Unchanged Then
                    ' A stored sibling starting later than this master is only a fault once the
                    ' product has orders; before any order the dates may be arranged freely.
                    If revDistMaster.EffectiveBeginDate > Me.EffectiveBeginDate AndAlso Me.IsOrderExistsForProduct Then
                        InvalidDateIssue.Assert(True, Me, InvalidDateissueType.RevDistMasteRecord)

                        Exit Sub
                    End If
                End If
            Next

            ' Reached only when no date rule failed. Each Exit Sub above leaves the date issue
            ' raised and also skips the order-exists check.
            InvalidDateIssue.Assert(False, Me, InvalidDateissueType.None)

            ''''''''''
            'BeginDate Delete
            ''''''''''
            Dim BeginDate As Date
            ' BeginDate stays Date.MinValue for new objects and for stored ones where none of the
            ' three properties changed, which clears the issue on the next line.
            If Not Me.IsNewObjectFlag Then
                If Me.IsPropertyValueChanged("EffectiveBeginDate") OrElse Me.IsPropertyValueChanged("LinkedProductId") OrElse Me.IsPropertyValueChanged("DistributionMethodCode") Then
                    BeginDate = CType(Me.GetOriginalPropertyValue("EffectiveBeginDate"), Date)
                End If
            End If
            ' Otherwise the issue is raised if orders carry the original begin date or if any
            ' order for the product is dated on or after the current begin date.
            If BeginDate = Date.MinValue OrElse (Not (Me.IsOrderExistsForAccount(BeginDate) OrElse Me.DoesOrderDetailsExistsForBeginDate())) Then
                OrderExistsIssue.Assert(False, Me, "RevenueDistributions")
            Else
                'Add Order Exists issue for RevenueAccounts.
                OrderExistsIssue.Assert(True, Me, "RevenueDistributions")
            End If
        End Sub

        ''' <summary>
        ''' Checks if order exists for product.
        ''' </summary>
        Private Function IsOrderExistsForProduct() As Boolean
            Dim returnFlag As Boolean = False

            ' Matches ORDER_DETAIL rows by product id alone, so any order for the product counts,
            ' whatever its date.
            Dim existRequest As New ExistsRequest("OrderExistsForProduct")
            existRequest.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            existRequest.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", Me.ProductId.ToString)
            Dim result As IQueryResult
            'Execute the ExistsRequest command against the database
            result = App.Execute(existRequest)
            ' A failed query is treated as no orders.
            If result.Success Then
                returnFlag = result.DataSet.Tables(0).Rows.Count > 0
            End If

            Return returnFlag
        End Function

        ''' <summary>
        ''' Returns if orders exist for existing BeginDate.
        ''' </summary>
        Private Function IsOrderExistsForAccount(ByVal BeginDate As Date) As Boolean
            ' Date.MinValue means no saved date, so False is returned without a database query.
            If BeginDate = Date.MinValue Then
                Return False
            End If

            Dim existRequest As New RowCountRequest("OrdersCount")
            existRequest.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            existRequest.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", Me.ProductId.ToString)
            existRequest.QueryParameters.Add("ORDER_DETAIL", "REVENUE_DIST_BEGIN_DATE", "REVENUE_DIST_BEGIN_DATE", BeginDate)
            Dim result As IQueryResult = App.Execute(existRequest)
            ' The count arrives as the single cell of the first row. The result is True only if
            ' the query succeeded and that count is above zero.
            Return (result.Success AndAlso result.DataSet.Tables(0).Rows.Count > 0 AndAlso result.DataSet.Tables(0).Rows(0).Item(0) > 0)
        End Function

        ''' <summary>
        ''' Returns if order details exists for the BeginDate.
        ''' </summary>
        Private Function DoesOrderDetailsExistsForBeginDate() As Boolean
            ' An unset begin date gives False here too, matching IsOrderExistsForAccount.
            If Me.EffectiveBeginDate = Date.MinValue Then
                Return False
            End If

            Dim existRequest As New RowCountRequest("OrdersCount")
            existRequest.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            existRequest.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", Me.ProductId.ToString)
            ' Counts this product's orders dated on or after the current begin date, the orders
            ' that a date in the future of them would leave uncovered.
            existRequest.QueryParameters.Add("ORDER_DETAIL", "ORDER_DATE", "ORDER_DATE", Me.EffectiveBeginDate, ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqual)
            Dim result As IQueryResult = App.Execute(existRequest)
            Return (result.Success AndAlso result.DataSet.Tables(0).Rows.Count > 0 AndAlso result.DataSet.Tables(0).Rows(0).Item(0) > 0)
        End Function

    End Class
End Namespace
