' Manages a product's collection of revenue distribution rows. It guards inserts and removals,
' checks that the percentages for each product and begin date total 100, and can build a new set
' of rows from the product's components. CreateRevenueDistributionFromComponents drives that
' build: GetProductById resolves the product, DoesOrdersExist blocks the build when order lines
' already use that begin date, and GenerateRevenueDistributions adds the rows. Problems are
' reported through the shared ValidationIssues collection rather than thrown, and PreventRecursion
' is switched on around bulk property sets on each new row.
Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.OrderInfo


Namespace ProductInfo


    <Serializable()>
    Public Class ProductRevenueDistributions
        Inherits API.Generated.ProductInfo.ProductRevenueDistributions

        '*******************************************************
        '*********************CONSTRUCTORS**********************
        '*******************************************************
#Region " Constructors "

#Region " New "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' Builds rows for ProductID at EffectiveBeginDate by copying its components'
        ''' distributions, but only when the product resolves and no order line already uses that
        ''' begin date.
        ''' </summary>
        Public Overrides Function CreateRevenueDistributionFromComponents(ProductID As Long, EffectiveBeginDate As Date) As Boolean
            Dim Success As Boolean = False
            Dim Product As IProduct = Nothing

            Product = GetProductById(ProductID)
            If Product IsNot Nothing Then
                'If Not orders exist
                If Not DoesOrdersExist(Product, EffectiveBeginDate) Then
                    ' True only when at least one row was added. A product whose components have
                    ' no qualifying distributions returns False even when no orders exist.
                    Success = GenerateRevenueDistributions(Product, EffectiveBeginDate) > 0
                End If
            End If
            Return Success
        End Function

        ''' <summary>
        ''' Prevent default behavior of 'prepopulation' with default Account pair on -new-  event
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As API.Core.IBusinessObject)
            Dim RevenueDistribution As IProductRevenueDistribution
            Dim RevAccountPair As IGLRevenueAccountPair = Nothing

            ' The base insert runs first, so Count already includes the new item and Count = 1
            ' below means this is the first row in the collection.
            MyBase.InsertItem(index, item)

            ' Only freshly created rows get the 100% and default accounts; existing rows loaded
            ' into the collection keep their stored values.
            If item.IsNewObjectFlag Then
                RevenueDistribution = CType(item, IProductRevenueDistribution)

                ' Prevent Recursion
                RevenueDistribution.PreventRecursion = True

                'Set the % to 100%
                RevenueDistribution.DistributionPct = 100

                'Set default Account pair only if it's the first item added to the collection
                If Count = 1 Then
                    'Find system/default pair
                    RevAccountPair = CType(RevenueDistribution.Product.RevenueAccountPairs.FindObject("SystemDefaultFlag", True), IGLRevenueAccountPair)
                    'if system/default pair was found
                    If RevAccountPair IsNot Nothing Then
                        'default the revenue account
                        RevenueDistribution.RevenueAccount = RevAccountPair.RevenueAccountString
                        'default the Deferred Revenue account
                        RevenueDistribution.DeferredAccount = RevAccountPair.DeferredAccountString
                    End If
                End If

                ' Prevent Recursion
                RevenueDistribution.PreventRecursion = False
            End If
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim RevenueDistribution As ProductRevenueDistribution
            Dim IsOrderExists As Boolean = False
            ' Rows added in this session are always removed. A stored row is removed only when
            ' IsOrderExistsForAccount is False; otherwise the call returns without removing
            ' anything.
            If Me(index).ObjectState <> Enumerations.BusinessObjectState.Added Then
                RevenueDistribution = CType(Me(index), ProductRevenueDistribution)
                IsOrderExists = RevenueDistribution.IsOrderExistsForAccount

                If Not IsOrderExists Then
                    MyBase.RemoveItem(index)
                End If
            Else
                MyBase.RemoveItem(index)
            End If

        End Sub

        ''' <summary>
        ''' The logic of generating records that combine all the distribution percentage of same
        ''' product/begin date/distribution methods
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            MyBase.Validate()
            ' Runs after base validation and adds to or clears InvalidPercentageValueIssue entries
            ' in ValidationIssues.
            ValidateDistributionPercentage()


            Return Nothing
        End Function

        ''' <summary>
        ''' Walks the rows from last to first and takes the first unchanged row with an end date.
        ''' For example, an end date of 31 March yields 1 April. If no row qualifies and more than
        ''' one row exists, it reuses CurrrentDefaultDate, or caches today's server date there.
        ''' Otherwise it returns the default Date value.
        ''' </summary>
        Private ReadOnly Property DefaultBeginDate() As Date
            Get
                Dim BoolValue As Boolean
                Dim ReturnValue As Date

                ' Set the Effective begin date to have a gap of 1 day between the current
                ' and next open ended account pair (to prevent the record from appearing
                ' in all the reports for every date.
                For index As Integer = Me.Count - 1 To 0 Step -1
                    If Not Me(index).EffectiveEndDate = Nothing AndAlso Me(index).ObjectState = Enumerations.BusinessObjectState.UnChanged Then
                        ReturnValue = DateAdd(DateInterval.Day, 1, Me(index).EffectiveEndDate)
                        BoolValue = True
                        Exit For
                    End If
                Next

                ' Plain And evaluates both sides; the fallback applies only when the scan found
                ' nothing and there are at least two rows.
                If Not BoolValue And Me.Count > 1 Then
                    'Get the date from the last added object
                    If Not CurrrentDefaultDate = Nothing Then
                        ReturnValue = CurrrentDefaultDate
                    Else
                        CurrrentDefaultDate = App.ServerDateTime.Date
                        ReturnValue = App.ServerDateTime.Date
                    End If
                End If

                Return ReturnValue
            End Get
        End Property
        Private Sub ValidateDistributionPercentage()
            Dim Key As String
            Dim KeyList As New ArrayList
            Dim KeyValue() As String = Nothing
            Dim Index As Integer
            Dim TotalPercentage As Decimal = 0

            For Each RevDist As IProductRevenueDistribution In Me
                ' Groups rows by product id and begin date as text, such as "5,01/01/2025".
                ' Duplicates are skipped, so each group is checked once.
                Key = String.Concat(RevDist.ProductId, ",", RevDist.EffectiveBeginDate.ToShortDateString())

                If Not KeyList.Contains(Key) Then
                    KeyList.Add(Key)
                End If
            Next

            For Index = 0 To KeyList.Count - 1
                For Each RevDist As IProductRevenueDistribution In Me
                    ' The key is split back on the comma to recover the product id and the date
                    ' for comparison against each row.
                    KeyValue = Split(CStr(KeyList.Item(Index)), ",")

                    If RevDist.ProductId = CLng(KeyValue(0)) AndAlso RevDist.EffectiveBeginDate = Date.Parse(KeyValue(1)) Then
                        TotalPercentage += RevDist.DistributionPct
                    End If
                Next

                ' Rows 60 and 40 in one group sum to 100 and clear any earlier issue for that
                ' date. Rows 60 and 30 sum to 90 and raise an issue, and Exit For stops the loop,
                ' so later groups are not checked in this call.
                If Not TotalPercentage = 100 Then
                    ValidationIssues.Add(New InvalidPercentageValueIssue(Date.Parse(KeyValue(1))))
                    Exit For
                Else
                    Dim InvalidPercentageIssueKey As String = InvalidPercentageValueIssue.GetKey(Date.Parse(KeyValue(1)))
                    If ValidationIssues.Contains(InvalidPercentageIssueKey) Then
                        ValidationIssues.Remove(InvalidPercentageIssueKey)
                    End If
                End If

                ' The total is reset so each group's sum starts from zero.
                TotalPercentage = 0
            Next

        End Sub

        ''' <summary>
        ''' Loads every order detail with this product and revenue distribution begin date. The
        ''' filter values are passed as strings, so the date uses CStr's culture-based formatting.
        ''' </summary>
        Private Function DoesOrdersExist(Product As IProduct, EffectiveDate As Date) As Boolean
            Dim OrderDetails As IOrderDetails
            OrderDetails = CType(GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)

            With OrderDetails
                .Filter.Add("ProductId", CStr(Product.ProductId))
                .Filter.Add("RevenueDistributionBeginDate", CStr(EffectiveDate))
                .FillMode = Enumerations.CollectionFillModeEnum.AllData
                .Fill()
            End With

            ' Any matching order line counts as existing, and an OrderExistsIssue naming the begin
            ' date is posted to ValidationIssues.
            If OrderDetails.Count > 0 Then
                ValidationIssues.Add(New OrderExistsIssue(Product, "revenue distribution with effective date " & EffectiveDate.ToShortDateString()))
                ValidationIssues.Remove(OrderExistsIssue.GetKey(Product))
                Return True
            End If

            Return False
        End Function

        Private Function GetProductById(ProductId As Long) As IProduct
            Dim Product As IProduct = Nothing
            Dim Products As IProducts

            ' Uses the collection's root product directly when it is an IProduct, which avoids a
            ' database fill when the ids match.
            If ParentObject IsNot Nothing AndAlso ParentObject.RootObject IsNot Nothing AndAlso TypeOf ParentObject.RootObject Is IProduct Then
                Product = CType(ParentObject.RootObject, IProduct)
            End If

            ' Falls back to a read-only Products fill when there is no root product or its id
            ' differs from the requested one.
            If Product Is Nothing OrElse Not Product.ProductId = ProductId Then
                Products = CType(GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products"), IProducts)
                Products.Fill(ProductId)

                ' Exactly one match is accepted; zero or several matches post an
                ' InvalidParameterIssue, which is removed again at once if it is already marked
                ' Responded.
                If Products.Count = 1 Then
                    Product = Products.Item(0)
                Else
                    ValidationIssues.Add(New Base.OrderInfo.InvalidParameterIssue(Nothing, "ProductID", "CreateRevenueDistributionFromComponents"))
                    If ValidationIssues.Item("InvalidParameterIssue").Responded Then
                        ValidationIssues.Remove("InvalidParameterIssue")
                    End If
                End If
            End If

            Return Product
        End Function

        ''' <summary>
        ''' Returns the number of rows added, summed across every component product of Product.
        ''' </summary>
        Private Function GenerateRevenueDistributions(Product As IProduct, EffectiveDate As Date) As Integer
            Dim RevenueDistributionCount As Integer
            Dim NewRevenueDistribution As IProductRevenueDistribution = Nothing
            Dim ComponentRevenueDistribution As IProductRevenueDistribution

            For Each Component As IProductComponent In Product.Components
                If Component.ComponentProduct.RevenueDistributions.Count > 0 Then

                    For Each ComponentRevenueDistribution In Component.ComponentProduct.RevenueDistributions
                        ' Copies a component row only if it begins today or later or has no end
                        ' date (open ended). A row that began last year and ended last month is
                        ' skipped.
                        If ComponentRevenueDistribution.EffectiveBeginDate >= App.ServerDateTime.Date OrElse ComponentRevenueDistribution.EffectiveEndDate = Nothing Then
                            ' Each copy gets the caller's EffectiveDate rather than the
                            ' component's own begin date, so all generated rows fall into one
                            ' validation group.
                            NewRevenueDistribution = Me.AddNew()
                            With NewRevenueDistribution
                                .PreventRecursion = True
                                .ProductId = Product.ProductId
                                .EffectiveBeginDate = EffectiveDate
                                .RevenueAccount = ComponentRevenueDistribution.RevenueAccount
                                .DeferredAccount = ComponentRevenueDistribution.DeferredAccount
                                .DistributionMethodCode.Code = ComponentRevenueDistribution.DistributionMethodCodeString
                                ' LinkedProductId records which component product the accounts and
                                ' distribution method came from.
                                .LinkedProductId = Component.ComponentProductId
                                ' Percentages start at 0, so the group totals 0 until the user
                                ' sets real percentages, and ValidateDistributionPercentage
                                ' reports it until then.
                                .DistributionPct = 0
                                .PreventRecursion = False

                            End With
                            RevenueDistributionCount += 1
                        End If
                    Next
                End If
            Next

            Return RevenueDistributionCount
        End Function

    End Class

End Namespace
