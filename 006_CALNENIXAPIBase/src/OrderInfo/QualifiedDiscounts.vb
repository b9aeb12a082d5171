' Works out which product discounts each line of an order qualifies for and writes the chosen
' discount amounts back onto the order details. Building the collection from an order master runs
' the whole chain. SetLineDiscountValues visits each eligible line, loads that line's context into
' the private fields through SetValuesToDetermineDiscounts, filters the cached product discounts
' through FetchDiscounts and its qualification checks, and adds the sorted candidates here.
' RecalculateDiscounts then totals quantities across lines for order-level discounts and removes
' entries that fail, and ApplyDiscountForDetails applies the top entry per line before the manual
' and package rules. The per-line fields are overwritten for every line, so each check must run
' right after SetValuesToDetermineDiscounts for that same line.
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.Exceptions
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common

Namespace OrderInfo
''' <summary>
''' A bindable list of IDiscount entries held in the base list. The main instance collects the
''' winning candidates for the whole order, while instances built from org ids serve as scratch
''' collections for a single line.
''' </summary>
<System.Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
Public Class QualifiedDiscounts
    Inherits System.Collections.CollectionBase
    Implements CALNENIX.API.Core.IDiscounts
    ''' <summary>
    ''' Order date of the line being evaluated. CheckDiscountQualifies compares the effective dates
    ''' against it, and falls back to the server date when it is Nothing (the default Date value).
    ''' </summary>
    Private _ProcessDate As Date
    ''' <summary>
    ''' Quantity of the current line after SetValuesToDetermineDiscounts normalizes it. It drives
    ''' the quantity range checks and seeds LineQuantity on each candidate.
    ''' </summary>
    Private _Quantity As Integer
    Private _CustomerClass As String
    Private _CustomerStatus As String
    ''' <summary>
    ''' Market code and sales method of the current line. A discount whose MarketCode or
    ''' OrderMethodCodeString is empty matches any value here.
    ''' </summary>
    Private _MarketCode As String
    Private _SalesMethod As String
    ''' <summary>
    ''' Product class of the current line's product. FetchDiscounts rejects a discount that carries
    ''' a different ProductClassCodeString.
    ''' </summary>
    Private _ProductClassCode As String
    Private _CustomerId As String
    Private _SubCustomerId As Integer
    ''' <summary>
    ''' Parent product and product code of the current line. They are matched against the active
    ''' detail rows of a discount in CheckDiscountQualifies.
    ''' </summary>
    Private _ParentProduct As String
    Private _ProductCode As String
    ''' <summary>
    ''' Product id of the current line, used as the key into the product discount category cache.
    ''' </summary>
    Private _Product_id As Long
    Private _RateStructure As String
    Private _RateCode As String
    ''' <summary>
    ''' Subsystem of the current line. Discounts restricted to another subsystem are rejected, and
    ''' "FND" lines never receive automatic discounts.
    ''' </summary>
    Private _Subsystem As String
    ''' <summary>
    ''' Ship customer of the line being priced, reused across lines until the ship customer changes.
    ''' Every swap clears _MembershipsCurrent so memberships are not taken from the previous
    ''' customer.
    ''' </summary>
    Private _Customer As ICustomer
    ''' <summary>
    ''' Cycle dates are captured only for "MBR" and "SUB" lines. Other lines leave whatever the
    ''' previous line stored.
    ''' </summary>
    Private _CycleBeginDate, _CycleEndDate As Date
    Private _BusinessContext As CALNENIX.API.Core.BusinessContext
    ''' <summary>
    ''' Created on first use. It caches product discounts looked up to restore a line's
    ''' already-applied discount, keyed "discountId|orgId|orgUnitId", and stores only lookups that
    ''' found something, so a miss is retried next time.
    ''' </summary>
    Private _DiscountsFetchedFromDB As Hashtable = Nothing
    ''' <summary>
    ''' Set only by the order-master constructor. Instances built from org ids, such as the per-line
    ''' scratch collections, only hold entries and never run the discount pipeline.
    ''' </summary>
    Private _OrderMaster As IOrderMaster

#Region "Property Declarations"
    ''' <summary>
    ''' Current memberships of _Customer, loaded on first use in CheckMembershipDiscount and reset
    ''' to Nothing whenever _Customer is replaced.
    ''' </summary>
    Private _MembershipsCurrent As IOrderMembershipInfoViewList
    ''' <summary>
    ''' Set only by the exception handler in SetManualDiscount. Every step that checks it afterwards
    ''' stops early.
    ''' </summary>
    Private _ErrorExists As Boolean
    ''' <summary>
    ''' When True, a discount already stored on an invoiced line is re-evaluated instead of kept.
    ''' This affects FetchDiscounts and the qualification in DetermineOrderLevelDiscountForLine.
    ''' </summary>
    Private _RefetchDiscountOnInvoicedLine As Boolean

    ''' <summary>
    ''' True once SetManualDiscount has recorded an unexpected error as a validation issue on the
    ''' order. Callers can check it after construction to see whether discount application stopped
    ''' partway.
    ''' </summary>
    Public ReadOnly Property ErrorExists() As Boolean
        Get
            Return _ErrorExists
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Creates an empty collection bound to an org and org unit only. No order master is attached
    ''' and no discounts are computed.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        _BusinessContext = New CALNENIX.API.Core.BusinessContext(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Same as the two-argument constructor, with refetching on invoiced lines turned off.
    ''' </summary>
    Public Sub New(ByVal OrderMaster As IOrderMaster)
        Me.New(OrderMaster, False)
    End Sub

    ''' <summary>
    ''' Runs the full calculation during construction. First it takes the business context from the
    ''' order's container, then it collects qualifying candidates per line, and then it resolves
    ''' order-level qualification and applies the results to the details. The order of these steps
    ''' matters, because RecalculateDiscounts works on the entries SetLineDiscountValues has just
    ''' added.
    ''' </summary>
    Public Sub New(ByVal OrderMaster As IOrderMaster, ByVal boolRefetchLineLevelDiscountOnInvoicedLine As Boolean)
        ' MyClass makes sure this class's own two-string constructor sets _BusinessContext before
        ' the order-specific fields are assigned.
        MyClass.New(DirectCast(OrderMaster, IBusinessObject).Container.BusinessContext.OrgId, _
                    DirectCast(OrderMaster, IBusinessObject).Container.BusinessContext.OrgUnitId)
        _OrderMaster = OrderMaster
        _RefetchDiscountOnInvoicedLine = boolRefetchLineLevelDiscountOnInvoicedLine
        SetLineDiscountValues()
        RecalculateDiscounts()
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Only empties the list. Cached lookups, the customer and the order reference stay in place.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        List.Clear()
    End Sub
#End Region

#Region "Base Collection Override"
    ''' <summary>
    ''' Valid indexes run from 0 to Count - 1. Anything else raises a technical exception instead of
    ''' the base list's own out-of-range error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As IDiscount Implements IDiscounts.Item
        Get
            If Index >= 0 AndAlso Index < List.Count Then
                Return DirectCast(List(Index), IDiscount)
            Else
                Throw New CalnenixException("Invalid Index Specified.", Enumerations.ErrorMsgTypeEnum.Technical)
            End If
        End Get
    End Property

    Public Overloads Sub Reset() Implements IDiscounts.Reset
        List.Clear()
    End Sub

    ''' <summary>
    ''' Any failure is rethrown as a CalnenixException without the original message.
    ''' </summary>
    Public Overloads Sub Add(ByVal oDiscount As IDiscount) Implements IDiscounts.Add
        Try
            List.Add(oDiscount)
        Catch ex As Exception
            Throw New CalnenixException("Error adding the Discount object.", Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Sub

    ''' <summary>
    ''' Org and org unit context given at construction. SetManualDiscount uses it to fetch product
    ''' discount collections.
    ''' </summary>
    Public Overloads ReadOnly Property BusinessContext() As CALNENIX.API.Core.BusinessContext Implements IDiscounts.BusinessContext
        Get
            Return _BusinessContext
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Appends one candidate row to the working table. A flat-amount discount is turned into a
    ''' percentage of the line's base unit price, so that every candidate can later be ranked and
    ''' applied by percentage. With no detail given, the raw amount and percentage stay as stored on
    ''' the discount. The quantity bounds are kept only for order-level discounts, and are 0 for all
    ''' others.
    ''' </summary>
    Private Sub AddDiscountToDiscountDataTable(ByVal oProductDiscount As CALNENIX.API.ProductInfo.IProductDiscount, ByVal CurrentOrderDetail As IOrderDetail, ByRef otblDiscounts As DataTable)
        Dim oRow As DataRow = otblDiscounts.NewRow
        oRow("discountid") = oProductDiscount.ProductDiscountId
        oRow("discountdescription") = oProductDiscount.Description
        oRow("ManualOverrideFlag") = oProductDiscount.ManualOverrideFlag
        oRow("discountamount") = oProductDiscount.FlatDiscountAmount
        oRow("discountpercentage") = oProductDiscount.DiscountPercentage
        If CurrentOrderDetail IsNot Nothing Then
            If oProductDiscount.FlatAmountFlag Then
                ' A flat amount above the unit price is capped at the price. For example, a flat
                ' 80 on a 60 price becomes an amount of 60 and a percentage of 100.
                If oRow("discountamount") > CurrentOrderDetail.BaseUnitPrice Then
                    oRow("discountamount") = CurrentOrderDetail.BaseUnitPrice
                    oRow("discountpercentage") = 100
                Else
                    ' A flat amount within the price becomes a percentage. For example, a flat 15
                    ' on a 60 price gives 15*100/60 = 25 percent. The only caller reaches here for
                    ' lines whose BaseUnitPrice is above zero.
                    oRow("discountpercentage") = (oRow("discountamount") * 100) / (CurrentOrderDetail.BaseUnitPrice)
                    ' A zero or negative flat amount produces a candidate with zero amount and
                    ' zero percentage. Such a row later gets no line number and is never applied.
                    If oRow("discountamount") <= 0 Then
                        oRow("discountamount") = 0
                        oRow("discountpercentage") = 0
                    End If
                End If
            Else
                ' Percentage discounts keep an amount of 0. ApplyDiscountForDetails relies on
                ' this, because it treats a candidate as flat only when DiscountAmount is above
                ' zero.
                oRow("discountpercentage") = oProductDiscount.DiscountPercentage
                oRow("discountamount") = 0
            End If
        End If
        oRow("OrderLevelDiscount") = oProductDiscount.OrderLevelFlag
        oRow("QuantityFrom") = 0
        oRow("QuantityTo") = 0
        ' Only order-level discounts carry quantity bounds forward. Their range is checked later
        ' against the quantity summed over all lines, not against this line alone.
        If oProductDiscount.OrderLevelFlag Then
            oRow("QuantityFrom") = oProductDiscount.QuantityFrom
            oRow("QuantityTo") = oProductDiscount.QuantityTo
        End If
        otblDiscounts.Rows.Add(oRow)
    End Sub

    ''' <summary>
    ''' Copies a working-table row into a QualifiedDiscount. The line-specific fields are filled
    ''' only when a detail is given and the percentage is above zero. Zero-percent candidates
    ''' therefore keep LineNumber 0 and do not match any line with a non-zero number in
    ''' SetLineDiscountValues. OrderQuantity starts equal to this line's quantity, and
    ''' DetermineOrderLevelDiscountForLine later adds the quantities of other lines to it.
    ''' </summary>
    Private Sub SetDiscountProperties(ByVal oDiscount As QualifiedDiscount, ByVal oRow As DataRow, ByVal CurrentOrderDetail As IOrderDetail)
        oDiscount.DiscountDescription = oRow("discountdescription")
        oDiscount.DiscountPercentage = CDec(oRow("discountpercentage"))
        oDiscount.DiscountID = oRow("discountid")
        oDiscount.DiscountAmount = CDec(oRow("discountamount"))
        oDiscount.IsOrderLevelDiscount = CBool(oRow("OrderLevelDiscount"))
        oDiscount.IsManualOverride = CBool(oRow("ManualOverrideFlag"))
        oDiscount.LineNumber = 0
        oDiscount.QuantityFrom = 0
        oDiscount.QuantityTo = 0
        oDiscount.LineQuantity = 0
        oDiscount.OrderQuantity = 0
        If CurrentOrderDetail IsNot Nothing AndAlso oRow("discountpercentage") > 0 Then
            oDiscount.LineNumber = CurrentOrderDetail.OrderLineNumber
            oDiscount.QuantityFrom = CInt(oRow("QuantityFrom"))
            oDiscount.QuantityTo = CInt(oRow("QuantityTo"))
            oDiscount.LineQuantity = _Quantity
            oDiscount.OrderQuantity = oDiscount.LineQuantity

        End If
    End Sub

    ''' <summary>
    ''' Puts the discount already stored on the line (ProductDiscountId) back into the working table
    ''' when that discount should not be re-evaluated. The lookup tries three sources in turn: this
    ''' instance's cache, then the cached product discounts for the line's org, then a database
    ''' fill. Lines without a stored discount id are left untouched.
    ''' </summary>
    Private Sub FindDiscountAlreadyAppliedOnLine(ByVal CurrentOrderDetail As IOrderDetail, ByVal oProductDiscounts As CALNENIX.API.ProductInfo.IProductDiscounts, ByRef otblDiscounts As DataTable)
        Dim oProductDiscount As CALNENIX.API.ProductInfo.IProductDiscount = Nothing
        Dim boolIgnoreRefetchOfDiscount As Boolean = False
        If CurrentOrderDetail IsNot Nothing AndAlso CurrentOrderDetail.ProductDiscountId.Length > 0 Then
            If _DiscountsFetchedFromDB Is Nothing Then
                _DiscountsFetchedFromDB = New Hashtable
            End If
            ' Org and org unit are part of the key, because the same discount id can exist under
            ' several org units. For example, the key might read "D1|ORG|UNIT".
            Dim strKey As String = String.Format("{0}|{1}|{2}", CurrentOrderDetail.ProductDiscountId, CurrentOrderDetail.OrganizationId, CurrentOrderDetail.OrganizationUnitId)
            If _DiscountsFetchedFromDB.Contains(strKey) Then
                oProductDiscount = DirectCast(_DiscountsFetchedFromDB(strKey), CALNENIX.API.ProductInfo.IProductDiscount)
            Else
                Dim _ProductDiscountSearches As New ListDictionary
                _ProductDiscountSearches.Add("OrganizationId", CurrentOrderDetail.OrganizationId)
                _ProductDiscountSearches.Add("OrganizationUnitId", CurrentOrderDetail.OrganizationUnitId)
                _ProductDiscountSearches.Add("ProductDiscountId", CurrentOrderDetail.ProductDiscountId)
                oProductDiscount = oProductDiscounts.FindObject(_ProductDiscountSearches)
                If oProductDiscount Is Nothing Then
                    ' If the discount is not in the cached list, a read-only collection is filled
                    ' from storage. Only an exact single match is accepted.
                    Dim oDiscountsList As CALNENIX.API.ProductInfo.IProductDiscounts = CType(DirectCast(_OrderMaster, CALNENIX.API.Core.IBusinessObject).GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "ProductDiscounts"), CALNENIX.API.ProductInfo.IProductDiscounts)
                    oDiscountsList.Fill(CurrentOrderDetail.ProductDiscountId, CurrentOrderDetail.OrganizationId, CurrentOrderDetail.OrganizationUnitId)
                    If oDiscountsList IsNot Nothing AndAlso oDiscountsList.Count = 1 AndAlso oDiscountsList IsNot Nothing Then
                        oProductDiscount = oDiscountsList.Item(0)
                    End If
                End If
                If oProductDiscount IsNot Nothing Then
                    _DiscountsFetchedFromDB.Add(strKey, oProductDiscount)
                End If
            End If
            If oProductDiscount IsNot Nothing Then
                ' Decides whether to keep the stored discount. If the order master ignores
                ' refetching, it is kept. Otherwise a line-level discount is always kept, and an
                ' order-level one is kept only when neither the order master has changed nor the
                ' line is dirty, because changed quantities may alter its qualification.
                boolIgnoreRefetchOfDiscount = _OrderMaster.IgnoreRefetchOfDiscount
                If Not boolIgnoreRefetchOfDiscount Then
                    If oProductDiscount.OrderLevelFlag Then
                        boolIgnoreRefetchOfDiscount = Not (_OrderMaster.IsOrderMasterChange OrElse CurrentOrderDetail.IsDirty)
                    Else
                        boolIgnoreRefetchOfDiscount = True
                    End If
                End If
                If boolIgnoreRefetchOfDiscount Then
                    ' Skips the add when the same discount id is already a candidate, so the table
                    ' never holds two rows for one discount on this line.
                    Dim _DiscountToBeApplied() As DataRow = otblDiscounts.Select(String.Format("discountid={0}", Functions.QuoteString(oProductDiscount.ProductDiscountId)))
                    If _DiscountToBeApplied Is Nothing OrElse _DiscountToBeApplied.Length = 0 Then
                        AddDiscountToDiscountDataTable(oProductDiscount, CurrentOrderDetail, otblDiscounts)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the candidate list for one order line and returns it as a new scratch collection. It
    ''' loads the line context, then runs every non-manual cached discount through the qualification
    ''' checks, writing the survivors into a DataTable. It may restore the line's existing discount,
    ''' and finally sorts the rows into QualifiedDiscount objects. It returns Nothing when
    ''' ErrorExists is already set. When the order master ignores refetching, only the line's stored
    ''' discount is considered.
    ''' </summary>
    Private Function FetchDiscounts(ByVal CurrentOrderDetail As IOrderDetail) As QualifiedDiscounts
        Dim otblDiscounts As New DataTable
        Dim otmpDiscounts As New QualifiedDiscounts(DirectCast(CurrentOrderDetail, CALNENIX.API.Core.IBusinessObject).Container.BusinessContext.OrgId, DirectCast(CurrentOrderDetail, CALNENIX.API.Core.IBusinessObject).Container.BusinessContext.OrgUnitId)
        Dim i As Short

        Try
            ' Column names and types must match the fields written by
            ' AddDiscountToDiscountDataTable and read by SetDiscountProperties.
            With otblDiscounts.Columns
                .Add("discountid", GetType(String))
                .Add("discountpercentage", GetType(Decimal))
                .Add("discountdescription", GetType(String))
                .Add("discountamount", GetType(Decimal))
                .Add("OrderLevelDiscount", GetType(Boolean))
                .Add("ManualOverrideFlag", GetType(Boolean))
                .Add("QuantityFrom", GetType(Integer))
                .Add("QuantityTo", GetType(Integer))
            End With
            ' The candidate discounts come from the application cache for the order's own org and
            ' org unit, not the line's.
            Dim oProductDiscounts As CALNENIX.API.ProductInfo.IProductDiscounts = CachedApplicationData.ApplicationDataCache.ProductDiscounts(_OrderMaster.OrganizationId, _OrderMaster.OrganizationUnitId)
            If CurrentOrderDetail IsNot Nothing Then
                ' Must run before any check, because CheckDiscountQualifies and the helpers below
                ' read the per-line fields it sets.
                SetValuesToDetermineDiscounts(CurrentOrderDetail)
            End If
            ' In ignore-refetch mode no discount is re-evaluated. The else branch only restores
            ' what the line already carries.
            If Not _OrderMaster.IgnoreRefetchOfDiscount Then
                For i = 0 To oProductDiscounts.Count - 1
                    Dim bShowDiscount As Boolean = True
                    ' Discounts flagged manual never qualify automatically. They can reach a line
                    ' only through SetManualDiscount.
                    If Not oProductDiscounts(i).ManualFlag Then
                        bShowDiscount = CheckDiscountQualifies(oProductDiscounts(i), CurrentOrderDetail.OrderDate)
                        If _ErrorExists Then
                            Return Nothing
                        End If
                        'ApplyDiscount only if both ProductClass and DiscountClass (oProductDiscounts.ProductClassCodeString) are same 
                        If oProductDiscounts(i).ProductClassCodeString.Length <> 0 Then
                            ' A discount tied to a product class is dropped when the line's
                            ' product belongs to a different class. An empty class on the discount
                            ' matches any product.
                            If bShowDiscount AndAlso Not Utilities.StringsEqual(_ProductClassCode, oProductDiscounts(i).ProductClassCodeString) Then
                                bShowDiscount = False
                            End If
                        End If
                        ' Lines in the "FND" subsystem never receive automatic discounts, whatever
                        ' the other checks decide.
                        If _Subsystem.Length <> 0 Then
                            If bShowDiscount AndAlso Utilities.StringsEqual(_Subsystem, "FND") Then
                                bShowDiscount = False
                            End If
                        End If
                        ' A category restriction requires a product discount category record
                        ' linking this line's product id to that category code.
                        If bShowDiscount AndAlso oProductDiscounts(i).DiscountCategoryCodeString.Length > 0 Then
                            bShowDiscount = DoesProductQualifyForDiscountCategory(oProductDiscounts(i).DiscountCategoryCodeString)
                        End If
                        ' The purchasing group is checked here only when a ship customer is known.
                        ' Without a customer, this check leaves the result unchanged.
                        If oProductDiscounts(i).PurchasingGroup.Length <> 0 Then
                            If bShowDiscount AndAlso _Customer IsNot Nothing Then
                                bShowDiscount = CheckPurchasingGroupQualifiesForDiscount(oProductDiscounts(i).PurchasingGroup, CurrentOrderDetail.OrderDate, oProductDiscounts(i).PurchasingGroupBillShipCodeString)
                                If _ErrorExists Then
                                    Return Nothing
                                End If
                            End If
                        End If
                        Dim dtProcessDate As DateTime
                        ' For "MBR" and "SUB" lines, membership discounts are judged at the cycle
                        ' begin date. All other lines use the order date.
                        If Utilities.StringInArr(CurrentOrderDetail.Subsystem, "MBR", "SUB") Then
                            dtProcessDate = CurrentOrderDetail.CycleBeginDate
                        Else
                            dtProcessDate = CurrentOrderDetail.OrderDate
                        End If
                        ' The membership check runs only when the discount names a membership org
                        ' unit, parent product or product code, and only if every earlier check
                        ' passed.
                        If oProductDiscounts(i).MemberOrganizationUnitIdString.Length <> 0 OrElse oProductDiscounts(i).MemberParentProduct.Length <> 0 OrElse oProductDiscounts(i).MemberProductCode.Length <> 0 Then
                            If bShowDiscount Then
                                bShowDiscount = CheckMembershipDiscount(oProductDiscounts(i).MemberOrganizationUnitIdString, _
                                                                        oProductDiscounts(i).MemberParentProduct, _
                                                                        oProductDiscounts(i).MemberProductCode, _
                                                                        dtProcessDate, _
                                                                        CurrentOrderDetail.ProductId)
                                If _ErrorExists Then
                                    Return Nothing
                                End If
                            End If
                        End If
                        If bShowDiscount Then
                            AddDiscountToDiscountDataTable(oProductDiscounts(i), CurrentOrderDetail, otblDiscounts)
                        End If
                    End If
                Next
                ' Keeps the stored discount on an invoiced line that is still unchanged. All of
                ' these must hold: the order is not new, the line has an automatic discount id, is
                ' not dirty and has an invoice number, and refetching on invoiced lines is off.
                ' Then, if the stored discount did not qualify again, it is restored as a
                ' candidate anyway.
                If Not (_RefetchDiscountOnInvoicedLine) AndAlso Not DirectCast(_OrderMaster, IBusinessObject).IsNewObjectFlag _
                    AndAlso CurrentOrderDetail.ProductDiscountId.Length > 0 AndAlso Not (CurrentOrderDetail.ManualDiscountFlag) _
                    AndAlso Not (CurrentOrderDetail.IsDirty) AndAlso CurrentOrderDetail.InvoiceNumber.Length > 0 Then
                    Dim _DiscountToBeApplied() As DataRow = otblDiscounts.Select(String.Format("discountid={0}", Functions.QuoteString(CurrentOrderDetail.ProductDiscountId)))
                    If _DiscountToBeApplied Is Nothing OrElse _DiscountToBeApplied.Length = 0 Then
                        FindDiscountAlreadyAppliedOnLine(CurrentOrderDetail, oProductDiscounts, otblDiscounts)
                    End If
                End If
                Dim dvDiscounts As New DataView
                If otblDiscounts.Rows.Count > 0 Then
                    dvDiscounts = New DataView(otblDiscounts)
                    ' Highest percentage first, with ties broken by descending id. For example,
                    ' rows (10%, "A"), (25%, "B") and (25%, "C") come out as C, B, A.
                    ' ApplyDiscountForDetails applies only the first entry per line, so this order
                    ' picks the winner.
                    dvDiscounts.Sort = "discountpercentage DESC,discountid DESC"

                    For i = 0 To dvDiscounts.Count - 1
                        Dim oDiscount As New QualifiedDiscount
                        SetDiscountProperties(oDiscount, dvDiscounts(i).Row, CurrentOrderDetail)
                        If CurrentOrderDetail Is Nothing Then
                            List.Add(oDiscount)
                        Else
                            otmpDiscounts.List.Add(oDiscount)
                        End If
                    Next
                End If
            Else
                ' Ignore-refetch path: exactly one entry is always returned. It is filled from the
                ' table only when the stored discount was restored as a single row.
                Dim oDiscount As New QualifiedDiscount
                FindDiscountAlreadyAppliedOnLine(CurrentOrderDetail, oProductDiscounts, otblDiscounts)
                If otblDiscounts.Rows.Count = 1 Then
                    SetDiscountProperties(oDiscount, otblDiscounts.Rows(0), CurrentOrderDetail)
                End If
                otmpDiscounts.List.Add(oDiscount)
            End If
            Return otmpDiscounts
        Catch ex As ApplicationException
            ' Only ApplicationException is wrapped into a CalnenixException. Other exception types
            ' pass through unchanged.
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.ShippingCharges : " & _
                            vbLf & "Function Name:  FetchDiscounts" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the cached category links contain a record for the current product id and
    ''' the given category code. The product id comes from the last SetValuesToDetermineDiscounts
    ''' call.
    ''' </summary>
    Private Function DoesProductQualifyForDiscountCategory(ByVal DiscountCategory As String) As Boolean
        Dim ProductDiscountCategorySearches As New ListDictionary
        Dim oProductDiscountCategories As CALNENIX.API.ProductInfo.IProductDiscountCategories = CachedApplicationData.ApplicationDataCache.ProductDiscountCategories(_OrderMaster.OrganizationId, _OrderMaster.OrganizationUnitId)

        ProductDiscountCategorySearches.Add("ProductId", _Product_id)
        ProductDiscountCategorySearches.Add("DiscountCategoryCode", DiscountCategory)

        Return (oProductDiscountCategories.FindObject(ProductDiscountCategorySearches) IsNot Nothing)

    End Function

    ''' <summary>
    ''' Copies everything the qualification checks need from one order line into the shared fields.
    ''' Customer fields are updated only when the line has a ship customer.
    ''' </summary>
    Private Sub SetValuesToDetermineDiscounts(ByVal OrderDetail As IOrderDetail)
        _Quantity = OrderDetail.OrderQuantity
        ' AndAlso binds before OrElse, so the quantity becomes 1 when it is negative, or when it
        ' is zero and the order is not being recomputed from a return. For example, -3 becomes 1,
        ' and 0 becomes 1 in normal pricing but stays 0 during a return recompute.
        If _Quantity < 0 OrElse _Quantity = 0 AndAlso Not _OrderMaster.IsRecomputeFromReturn Then
            _Quantity = 1
        End If
        _MarketCode = OrderDetail.MarketCode
        _SalesMethod = _OrderMaster.OrderMethodCodeString
        _ProductClassCode = OrderDetail.Product.ProductClassCodeString
        _ProcessDate = OrderDetail.OrderDate
        _ProductCode = OrderDetail.ProductCode
        _ParentProduct = OrderDetail.ParentProduct
        _Product_id = OrderDetail.ProductId
        _RateStructure = OrderDetail.RateStructureString
        _RateCode = OrderDetail.RateCodeString
        _Subsystem = OrderDetail.Subsystem
        If _Subsystem = "MBR" OrElse _Subsystem = "SUB" Then
            _CycleBeginDate = OrderDetail.CycleBeginDate
            _CycleEndDate = OrderDetail.CycleEndDate
        End If
        If OrderDetail.ShipCustomer IsNot Nothing Then
            _CustomerClass = OrderDetail.ShipCustomer.CustomerClassCodeString
            _CustomerStatus = OrderDetail.ShipCustomer.CustomerStatusCodeString
            _CustomerId = OrderDetail.ShipCustomer.MasterCustomerId
            _SubCustomerId = OrderDetail.ShipCustomer.SubCustomerId
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the ship customer holds at least one current membership that meets every
    ''' non-empty criterion. The membership must match the org unit, parent product and product code
    ''' where given, and it must also be active on the date. With all three criteria empty, the
    ''' discount applies with no membership needed. Without a customer id, the result is False.
    ''' </summary>
    Private Function CheckMembershipDiscount(ByVal pstrMemberOrgUnitId As String, ByVal pMemberParentProduct As String, ByVal pMemberProductCode As String, _
                                             ByVal oOrderDate As Date, ByVal productId As Long) As Boolean
        Dim bDiscountApplies As Boolean
        Dim blnFoundInInvalidRecs As Boolean = False
        Try

            If pstrMemberOrgUnitId.Length = 0 AndAlso pMemberParentProduct.Length = 0 AndAlso pMemberProductCode.Length = 0 Then
                Return True
            Else
                If _Customer IsNot Nothing AndAlso _Customer.MasterCustomerId.Length > 0 Then
                    ' Memberships are loaded once per customer and reused for every discount
                    ' checked on the same customer.
                    If _MembershipsCurrent Is Nothing Then
                        _MembershipsCurrent = _Customer.MembershipsCurrent
                    End If
                    Dim i As Integer
                    For i = 0 To _MembershipsCurrent.Count - 1
                        Dim oCurr As IOrderMembershipInfoView = _Customer.MembershipsCurrent(i)
                        bDiscountApplies = False
                        blnFoundInInvalidRecs = False
                        'Check Organization
                        If pstrMemberOrgUnitId.Length > 0 Then
                            ' An org unit mismatch marks this membership as failing. The later
                            ' criteria are then skipped for it and the loop moves to the next
                            ' membership.
                            If _Customer.MembershipsCurrent(i).OrganizationUnitId = pstrMemberOrgUnitId Then
                                bDiscountApplies = True
                            Else
                                bDiscountApplies = False
                                blnFoundInInvalidRecs = True
                            End If
                        End If
                        If blnFoundInInvalidRecs = False Then
                            If pMemberParentProduct.Length > 0 Then
                                If _Customer.MembershipsCurrent(i).ParentProduct = pMemberParentProduct Then
                                    bDiscountApplies = True
                                Else
                                    bDiscountApplies = False
                                    blnFoundInInvalidRecs = True
                                End If
                            End If
                        End If
                        If blnFoundInInvalidRecs = False Then
                            If pMemberProductCode.Length > 0 Then
                                If _Customer.MembershipsCurrent(i).ProductCode = pMemberProductCode Then
                                    bDiscountApplies = True
                                Else
                                    bDiscountApplies = False
                                    blnFoundInInvalidRecs = True
                                End If
                            End If
                        End If
                        If blnFoundInInvalidRecs = False Then
                            ' A membership counts when its cycle begin date is on or before the
                            ' date and its grace date is on or after it. Its line status must also
                            ' be "A", its fulfill status must not be "D", "S" or "E", and its
                            ' product must differ from the line being priced. The last rule keeps
                            ' a line's own membership product from qualifying that same line.
                            If _Customer.MembershipsCurrent(i).CycleBeginDate <= oOrderDate AndAlso _
                            _Customer.MembershipsCurrent(i).GraceDate >= oOrderDate AndAlso _
                            _Customer.MembershipsCurrent(i).LineStatusCode = "A" AndAlso _
                            Not Utilities.StringInArr(_Customer.MembershipsCurrent(i).FulfillStatusCode, "D", "S", "E") AndAlso _
                            _Customer.MembershipsCurrent(i).ProductId <> productId Then
                                bDiscountApplies = True
                            Else
                                bDiscountApplies = False
                            End If
                        End If
                        ' The first membership that passes ends the search, so the order of the
                        ' memberships does not change the result.
                        If bDiscountApplies Then
                            Return True
                        End If
                        oCurr = Nothing
                    Next
                End If
                Return False
            End If
        Catch ex As ApplicationException
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.QualifiedDiscounts : " & _
                            vbLf & "Function Name:  CheckMembershipDiscount" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Function


    ''' <summary>
    ''' Collects candidates for each order line. A line is skipped when it is invalid, needs no
    ''' discount calculation, has fulfill status "X", has line status "C" or "R", or has a zero or
    ''' negative price. Lines that qualify for nothing but still carry an automatic discount have
    ''' that discount cleared.
    ''' </summary>
    Private Sub SetLineDiscountValues()

        Try
            Dim i, j As Short
            For i = 0 To _OrderMaster.Details.Count - 1
                Dim _OrderDetail As IOrderDetail = _OrderMaster.Details(i)
                If _OrderDetail.IsLineValid AndAlso IsDiscountCalculationRequired(_OrderDetail) _
                        AndAlso Not Utilities.StringsEqual(_OrderDetail.FulfillStatusCodeString, "X") _
                        AndAlso Not Utilities.StringsEqual(_OrderDetail.LineStatusCodeString, "C") _
                        AndAlso Not Utilities.StringsEqual(_OrderDetail.LineStatusCodeString, "R") Then
                    ' AndAlso binds first inside the parentheses. A line therefore passes when its
                    ' line type is not "PK", or when its product type is not "S" and its subsystem
                    ' is not "INV". In every case BaseUnitPrice must be above zero, which keeps
                    ' the later divisions by the price defined.
                    If (Not Utilities.StringsEqual(_OrderDetail.LineTypeCodeString, "PK") OrElse Not (Utilities.StringsEqual(_OrderDetail.ProductTypeCodeString, "S")) AndAlso Not Utilities.StringsEqual(_OrderDetail.Subsystem, "INV")) _
                            AndAlso _OrderMaster.Details(i).BaseUnitPrice > 0 Then
                        ' The ship customer is replaced only when its master or sub customer id
                        ' differs from the line's ship ids. The cached memberships are dropped
                        ' together with it.
                        If _Customer Is Nothing Then
                            _MembershipsCurrent = Nothing
                            _Customer = _OrderDetail.ShipCustomer
                        ElseIf _Customer.MasterCustomerId <> _OrderDetail.ShipMasterCustomerId OrElse _OrderDetail.ShipSubCustomerId <> _Customer.SubCustomerId Then
                            _MembershipsCurrent = Nothing
                            _Customer = _OrderDetail.ShipCustomer
                        End If
                        If _Customer IsNot Nothing Then
                            ' The customer is replaced by whatever the order master returns after
                            ' refreshing its purchasing groups, before the group checks use it.
                            _Customer = _OrderMaster.GetUpdatePurchasingGroup(_Customer)
                        End If
                        Dim otmpDiscounts As QualifiedDiscounts = FetchDiscounts(_OrderDetail)
                        If _ErrorExists Then
                            Exit Sub
                        End If
                        ' Only candidates tagged with this line's number are kept. Zero-percent
                        ' candidates carry line number 0 and are left out here.
                        For j = 0 To otmpDiscounts.Count - 1
                            If _OrderDetail.OrderLineNumber = otmpDiscounts.Item(j).LineNumber Then
                                Me.Add(otmpDiscounts.Item(j))
                            End If
                        Next
                        ' Clears an automatic discount that no longer qualifies, so the line does
                        ' not keep a stale price. Manual discounts are preserved.
                        If otmpDiscounts.Count = 0 AndAlso _OrderDetail.ProductDiscountId.Length > 0 AndAlso Not (_OrderDetail.ManualDiscountFlag) Then
                            SetDetailValues(_OrderDetail, "", 0, False)
                        End If
                    End If
                End If
            Next
        Catch ex As ApplicationException
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.ShippingCharges : " & _
                            vbLf & "Function Name:  SetLineDiscountValues" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try

    End Sub

    Private Function IsDiscountAlreadyFetched(ByVal OrderLineNumber As Integer) As Boolean
        If _OrderMaster.OrderDiscounts Is Nothing OrElse _OrderMaster.OrderDiscounts.Count = 0 Then
            Return False
        Else
            For Each oDiscount As QualifiedDiscount In _OrderMaster.OrderDiscounts
                If oDiscount.LineNumber = OrderLineNumber Then
                    Return True
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Settles order-level qualification for each line that has candidates. It then removes
    ''' candidates that did not qualify, clears automatic discounts everywhere if none remain, and
    ''' finally applies the survivors. The entries of one line are expected to sit next to each
    ''' other, as SetLineDiscountValues adds them line by line.
    ''' </summary>
    Private Sub RecalculateDiscounts()
        Dim _FetchOrderLevelDiscount As Boolean = False
        Dim bCheckManualFlag As Boolean = False
        Dim i As Integer
        Dim _PrevLineNumber As Integer = 0
        Try
            For i = 0 To Count - 1
                ' DetermineOrderLevelDiscountForLine is called once per run of entries with the
                ' same line number, not once per entry.
                If _PrevLineNumber <> Me.Item(i).LineNumber Then
                    Dim oDetail As IOrderDetail = CType(_OrderMaster.Details.FindObject("OrderLineNumber", Me.Item(i).LineNumber), IOrderDetail)
                    _PrevLineNumber = Me.Item(i).LineNumber
                    If oDetail.IsLineValid AndAlso IsDiscountCalculationRequired(oDetail) AndAlso oDetail IsNot Nothing AndAlso _
                        oDetail.OrderLineNumber = Me.Item(i).LineNumber Then
                        DetermineOrderLevelDiscountForLine(oDetail)
                        If _ErrorExists Then
                            Return
                        Else
                            _FetchOrderLevelDiscount = True
                        End If
                    End If
                End If
            Next

            ' Removal happens only if at least one line was evaluated. Without that step every
            ' IsQualified flag would still be at its default.
            If _FetchOrderLevelDiscount Then
                RemoveUnQualifiedOrderLevelDiscounts()
                If _ErrorExists Then
                    Return
                End If

                ' When no candidate remains for the order, every line with an automatic discount
                ' that is not returned ("R") or cancelled ("C") has that discount cleared.
                If Count = 0 Then
                    For Each oDetail As IOrderDetail In _OrderMaster.Details
                        If oDetail.ProductDiscountId.Length > 0 AndAlso Not (oDetail.ManualDiscountFlag) Then
                            If Not Utilities.StringInArr(oDetail.LineStatusCodeString, "R", "C") Then
                                SetDetailValues(oDetail, "", 0, False)
                            End If
                        End If
                    Next
                End If
            End If
            ' Always runs, even when no line needed order-level evaluation, so the manual and
            ' package rules are still applied to every line.
            ApplyDiscountForDetails()
        Catch ex As ApplicationException
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.ShippingCharges : " & _
                            vbLf & "Function Name:  RecalculateDiscounts" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the results in two passes. The first pass writes the first candidate of each line
    ''' onto its order detail, skipping return-mode lines unless the order is recomputed from a
    ''' return. The second pass runs SetManualDiscount on every valid line that is not in return
    ''' mode and not returned or cancelled, which can override or clear the first pass.
    ''' </summary>
    Private Sub ApplyDiscountForDetails()
        Dim i As Integer
        Dim CurrentLineNumber As Integer = 0
        Dim al As New ArrayList
        Try
            For i = 0 To Count - 1
                Dim oDetail As IOrderDetail = CType(_OrderMaster.Details.FindObject("OrderLineNumber", Me.Item(i).LineNumber), IOrderDetail)
                If Not (oDetail.IsReturnMode) OrElse _OrderMaster.IsRecomputeFromReturn Then
                    If oDetail.IsLineValid Then
                        ' The list holds the line numbers already handled, as strings. Because the
                        ' candidates were sorted, the first entry seen for a line is the highest
                        ' percentage. For example, a line with 30% and 10% candidates gets 30%.
                        If al.Count = 0 OrElse Not al.Contains(CStr(Me.Item(i).LineNumber)) Then
                            al.Add(CStr(Me.Item(i).LineNumber))
                            If oDetail IsNot Nothing AndAlso IsDiscountCalculationRequired(oDetail) Then
                                ' Candidates without an id or with a zero percentage are not
                                ' applied. The flat flag passed on is simply DiscountAmount > 0,
                                ' since AddDiscountToDiscountDataTable zeroes the amount for
                                ' percentage discounts.
                                If Me.Item(i).DiscountID.Length <> 0 AndAlso Me.Item(i).DiscountPercentage <> 0 Then
                                    SetDetailValues(oDetail, Me.Item(i).DiscountID, Me.Item(i).DiscountPercentage, Me.Item(i).IsManualOverride, (Me.Item(i).DiscountAmount > 0))
                                End If
                                If _ErrorExists Then
                                    Return
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Second pass over every detail, including lines that received no automatic discount,
            ' so package and manual discounts are applied too.
            For i = 0 To _OrderMaster.Details.Count - 1
                Dim oDetail As IOrderDetail = _OrderMaster.Details(i)
                If Not (oDetail.IsReturnMode) AndAlso oDetail.IsLineValid _
                        AndAlso Not Utilities.StringInArr(oDetail.LineStatusCodeString, "R", "C") Then
                    SetManualDiscount(oDetail)
                    If _ErrorExists Then
                        Return
                    End If
                End If
            Next
        Catch ex As ApplicationException
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.ShippingCharges : " & _
                            vbLf & "Function Name:  ApplyDiscountForDetails" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a discount onto one order detail and recomputes its amounts. It turns the percentage
    ''' into base and actual unit discounts, then the agency unit discount on the net price, and
    ''' then the extended amounts. A zero or negative unit price clears every discount field
    ''' instead. For example, with unit price 50, adjustment 10, trade-for-service 0, quantity 2 and
    ''' 20%, the unit discount is (50 + 10/2) * 0.2 = 11.
    ''' </summary>
    Private Sub SetDetailValues(ByVal oDetail As IOrderDetail, ByVal DiscountId As String, ByVal DiscountPct As Single, ByVal ManualOverride As Boolean, Optional ByVal IsFlatAmount As Boolean = False)
        Dim bCostIsSame As Boolean
        Dim oDiscountedUnitPrice, oBaseDiscountedUnitPrice As Decimal
        Try
            With oDetail
                ' Recursion is suppressed and the amount properties are made writable while this
                ' method assigns them directly.
                .PreventRecursion = True
                .SetReadOnlyPropertyForAmounts(False)
                If .BaseUnitPrice > 0 Then
                    ' A manually overridden line with a negative extended amount is forced to a
                    ' full flat discount.
                    If .ManualDiscountOverrideFlag AndAlso .BaseExtendedAmount < 0 Then
                        DiscountPct = 100
                        IsFlatAmount = True
                    End If
                    ' A full discount zeroes the agency, coupon, space credit and
                    ' trade-for-service amounts. A child line in status "P" whose parent is in
                    ' status "A" is also moved to "A", and is flagged so it can move back to
                    ' proforma.
                    If DiscountPct = 100 Then
                        .AgencyDiscountPercent = 0
                        .AgencyUnitDiscount = 0
                        .ActualAgencyUnitDiscount = 0
                        .BaseCouponAmount = 0
                        .ActualCouponAmount = 0
                        .BaseSpaceCreditAmount = 0
                        .ActualSpaceCreditAmount = 0
                        .BaseTradeForServiceAmount = 0
                        .ActualTradeForServiceAmount = 0
                        If Not Utilities.StringsEqual(.ParentDetail.Guid, .Guid) _
                            AndAlso Utilities.StringsEqual(.ParentDetail.LineStatusCodeString, "A") _
                            AndAlso Utilities.StringsEqual(.LineStatusCodeString, "P") Then
                            .LineStatusCode.Code = "A"
                            .CanMoveBackToProforma = True
                        End If
                    End If
                    ' A flat discount arrives already converted to a percentage of the unit price,
                    ' so it is applied to the price alone. For example, 25% of 60 gives back the
                    ' flat 15.
                    If IsFlatAmount Then
                        'This is the case when the discount is flat amount, the PercentFromBasePrice gets replaced with the DiscountPct
                        oBaseDiscountedUnitPrice = (.BaseUnitPrice) * (DiscountPct / 100)
                        oDiscountedUnitPrice = (.ActualUnitPrice) * (DiscountPct / 100)
                    Else
                        'PCT-3570
                        If .OrderQuantity > 0 Then
                            ' Percentage discounts also spread the adjustment, minus
                            ' trade-for-service, over the quantity. For example, a price of 40, an
                            ' adjustment of 12 and a quantity of 3 at 50% give (40 + 4) * 0.5 =
                            ' 22. With a zero quantity both values stay 0.
                            oBaseDiscountedUnitPrice = (.BaseUnitPrice + ((.BaseAdjustment - .BaseTradeForServiceAmount) / .OrderQuantity)) * (DiscountPct / 100)
                            oDiscountedUnitPrice = (.ActualUnitPrice + ((.ActualAdjustment - .ActualTradeForServiceAmount) / .OrderQuantity)) * (DiscountPct / 100)
                        End If
                    End If

                    If .CurrencyCode <> .OrderMaster.BaseCurrency AndAlso Not (IsFlatAmount) Then
                        oBaseDiscountedUnitPrice = oBaseDiscountedUnitPrice * oDetail.Xrate
                        oBaseDiscountedUnitPrice = oBaseDiscountedUnitPrice / oDetail.Xrate
                    End If
                    ' When a manually overridden line still carries the same discount id recorded
                    ' in the preserved order details, its differing unit discount is kept. It is
                    ' recalculated only if the discount was manually changed, and the normal
                    ' recalculation below is then skipped.
                    If .BaseExtendedAmount >= 0 AndAlso .ManualDiscountOverrideFlag AndAlso .OrderMaster.PreservedOrderDetails.GetValue("ProductDiscountId", .OrderLineNumber) IsNot Nothing AndAlso .OrderMaster.PreservedOrderDetails.GetValue("ProductDiscountId", .OrderLineNumber).ToString = DiscountId Then
                        If .BaseUnitDiscount > 0 AndAlso oBaseDiscountedUnitPrice <> .BaseUnitDiscount Then
                            If oDetail.IsDiscountManuallyChanged Then
                                .BaseUnitDiscount = CALNENIX.Common.Currency.Round(oBaseDiscountedUnitPrice, _OrderMaster.BaseCurrency)
                                .ActualUnitDiscount = CALNENIX.Common.Currency.Round(oDiscountedUnitPrice, _OrderMaster.CurrencyCodeString)
                            End If
                            bCostIsSame = True
                        End If
                    End If
                    If Not bCostIsSame Then
                        .BaseUnitDiscount = CALNENIX.Common.Currency.Round(oBaseDiscountedUnitPrice, _OrderMaster.BaseCurrency)
                        .ActualUnitDiscount = CALNENIX.Common.Currency.Round(oDiscountedUnitPrice, _OrderMaster.CurrencyCodeString)


                        ' Agency discount applies to the price after the product discount, plus
                        ' the per-unit adjustment. For example, with a price of 100, a unit
                        ' discount of 20, no adjustment and 10% agency, the result is 8. A manual
                        ' agency discount is left unchanged.
                        If Not .ManualAgencyDiscountFlag Then
                            If .AgencyDiscountPercent > 0 AndAlso .OrderQuantity > 0 Then
                                .AgencyUnitDiscount = (((.BaseUnitPrice - .BaseUnitDiscount) + ((.BaseAdjustment - .BaseTradeForServiceAmount) / .OrderQuantity)) * .AgencyDiscountPercent) / 100
                                .AgencyUnitDiscount = CALNENIX.Common.Currency.Round(.AgencyUnitDiscount, _OrderMaster.BaseCurrency)
                                .ActualAgencyUnitDiscount = (((.ActualUnitPrice - .ActualUnitDiscount) + ((.ActualAdjustment - .ActualTradeForServiceAmount) / .OrderQuantity)) * .AgencyDiscountPercent) / 100
                                .ActualAgencyUnitDiscount = CALNENIX.Common.Currency.Round(.ActualAgencyUnitDiscount, _OrderMaster.CurrencyCodeString)
                            Else
                                .AgencyUnitDiscount = 0
                                .ActualAgencyUnitDiscount = 0
                            End If
                        End If
                        ' Switching to a different discount id clears the manual override flag, so
                        ' a new automatic discount is not treated as a manual one.
                        If Not Utilities.StringsEqual(.ProductDiscountId, DiscountId) Then
                            .ProductDiscountId = DiscountId
                            .ManualDiscountOverrideFlag = False
                        End If
                        ' Extended amount is (unit price minus unit discount minus agency
                        ' discount) times quantity, less the coupon amount. For example, (50 - 11
                        ' - 0) * 2 - 5 = 73.
                        .BaseExtendedAmount = ((.BaseUnitPrice - .BaseUnitDiscount - .AgencyUnitDiscount) * .OrderQuantity) - .BaseCouponAmount
                        .ActualExtendedAmount = ((.ActualUnitPrice - .ActualUnitDiscount - .ActualAgencyUnitDiscount) * .OrderQuantity) - .ActualCouponAmount
                    End If
                    If ManualOverride Then
                        .IsDiscountOverridable = True
                    End If
                Else
                    ' Zero or negative unit price: every discount field and both extended amounts
                    ' are reset, and the discount id is emptied.
                    .BaseUnitDiscount = 0
                    .ActualUnitDiscount = 0
                    .AgencyUnitDiscount = 0
                    .ActualAgencyUnitDiscount = 0
                    .ProductDiscountId = ""
                    .ManualDiscountOverrideFlag = False
                    .BaseExtendedAmount = 0
                    .ActualExtendedAmount = 0
                End If
                .PreventRecursion = False
            End With
        Catch ex As ApplicationException
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.QualifiedDiscounts : " & _
                            vbLf & "Function Name:  SetDetailValues" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Sub

    ''' <summary>
    ''' Decides IsQualified for each candidate of one line. An order-level candidate sums its
    ''' OrderQuantity over every line carrying the same discount id and must fall within the
    ''' discount's quantity range. A line-level candidate depends on the order's change and invoice
    ''' state. The result is then copied onto the matching entry in this collection.
    ''' </summary>
    Private Sub DetermineOrderLevelDiscountForLine(ByVal oDetail As IOrderDetail)
        Dim i, j As Short
        Dim OrderLevelDiscounts As New QualifiedDiscounts(DirectCast(oDetail, CALNENIX.API.Core.IBusinessObject).Container.BusinessContext.OrgId, DirectCast(oDetail, CALNENIX.API.Core.IBusinessObject).Container.BusinessContext.OrgUnitId)
        Try
            For i = 0 To Me.Count - 1
                If oDetail.OrderLineNumber = Me.Item(i).LineNumber Then
                    OrderLevelDiscounts.Add(Me.Item(i))
                End If
            Next
            ' Adds the line quantities of other lines that carry the same order-level discount.
            ' For example, this line has 3 and another line has 4 under the same id, so
            ' OrderQuantity becomes 7.
            For i = 0 To OrderLevelDiscounts.Count - 1
                For j = 0 To Me.Count - 1
                    If Me.Item(j).LineNumber <> OrderLevelDiscounts.Item(i).LineNumber _
                    AndAlso OrderLevelDiscounts.Item(i).DiscountID = Me.Item(j).DiscountID _
                    AndAlso OrderLevelDiscounts.Item(i).IsOrderLevelDiscount Then
                        OrderLevelDiscounts.Item(i).OrderQuantity = OrderLevelDiscounts.Item(i).OrderQuantity + Me.Item(j).LineQuantity
                    End If
                Next
            Next

            ' A line-level candidate starts out qualified. An order-level candidate starts
            ' qualified only when the detail forbids order-level refetching, and it also qualifies
            ' when the summed quantity is inside the range.
            For i = 0 To OrderLevelDiscounts.Count - 1
                OrderLevelDiscounts.Item(i).IsQualified = True
                If OrderLevelDiscounts.Item(i).IsOrderLevelDiscount Then
                    If oDetail.DisallowOrderLevelDiscountRefetch Then
                        OrderLevelDiscounts.Item(i).IsQualified = True
                    Else
                        OrderLevelDiscounts.Item(i).IsQualified = False
                    End If

                    ' A QuantityTo of 0 means no upper bound. For example, a range from 5 with an
                    ' upper bound of 0 accepts a summed quantity of 7.
                    If OrderLevelDiscounts.Item(i).QuantityTo = 0 Then
                        OrderLevelDiscounts.Item(i).QuantityTo = 9999999
                    End If
                    If OrderLevelDiscounts.Item(i).OrderQuantity >= OrderLevelDiscounts.Item(i).QuantityFrom AndAlso OrderLevelDiscounts.Item(i).OrderQuantity <= OrderLevelDiscounts.Item(i).QuantityTo Then
                        OrderLevelDiscounts.Item(i).IsQualified = True
                    End If
                End If
            Next

            ' The result is copied to the first entry of this line with the same discount id; Exit
            ' For stops after that match.
            For i = 0 To OrderLevelDiscounts.Count - 1
                For j = 0 To Me.Count - 1
                    If oDetail.OrderLineNumber = Me.Item(j).LineNumber AndAlso Me.Item(j).DiscountID = OrderLevelDiscounts.Item(i).DiscountID Then
                        If OrderLevelDiscounts.Item(i).IsOrderLevelDiscount Then
                            Me.Item(j).IsQualified = OrderLevelDiscounts.Item(i).IsQualified
                        Else
                            ' A line-level candidate stays qualified when the order ignores
                            ' refetching, when the order master changed, or when the line is not
                            ' invoiced. An invoiced line still qualifies if it is dirty, if
                            ' refetching on invoiced lines is on, or if the candidate is the
                            ' line's current discount. Example: an invoiced, clean line with
                            ' refetching off rejects every candidate other than its stored
                            ' discount.
                            Me.Item(j).IsQualified = _OrderMaster.IgnoreRefetchOfDiscount OrElse _OrderMaster.IsOrderMasterChange _
                            OrElse Not (oDetail.InvoiceNumber.Length <> 0 AndAlso _
                                         Not (oDetail.IsDirty OrElse (oDetail.InvoiceNumber.Length > 0 AndAlso _RefetchDiscountOnInvoicedLine) _
                                          OrElse (oDetail.InvoiceNumber.Length > 0 AndAlso Utilities.StringsEqual(Me.Item(j).DiscountID, oDetail.ProductDiscountId))))
                        End If
                        Exit For
                    End If
                Next

            Next
        Catch ex As ApplicationException
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.ShippingCharges : " & _
                            vbLf & "Function Name:  DetermineOrderLevelDiscountForLine" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Sub

    ''' <summary>
    ''' Removes entries whose IsQualified is False. The loop walks backwards so removals do not
    ''' shift indexes that have not been visited yet.
    ''' </summary>
    Private Sub RemoveUnQualifiedOrderLevelDiscounts()
        Dim i As Integer
        For i = Count - 1 To 0 Step -1
            If Not Me.Item(i).IsQualified Then
                Me.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks whether the ship customer, the bill customer, or both belong to the purchasing group
    ''' on the given date. "SHIP" and "BOTH" check the ship customer. "BILL" checks the bill
    ''' customer, and "BOTH" checks it only when it differs from the ship customer. A membership is
    ''' valid from its begin date onward, and an empty end date means no end.
    ''' </summary>
    Private Function CheckPurchasingGroupQualifiesForDiscount(ByVal pstrPurchasingGroup As String, _
                                                              ByVal OrderDate As Date, ByVal ApplicableTo As String) As Boolean
        Dim oPurchasingGroupDetail As IOrderPurchasingGroupDetail

        If Utilities.StringInArr(ApplicableTo, "SHIP", "BOTH") Then
            For Each oPurchasingGroupDetail In _Customer.OrderPurchasingGroupDetails
                If oPurchasingGroupDetail.PurchasingGroup = pstrPurchasingGroup _
                AndAlso oPurchasingGroupDetail.EffectiveBeginDate <= OrderDate Then
                    If oPurchasingGroupDetail.EffectiveEndDate = Nothing OrElse oPurchasingGroupDetail.EffectiveEndDate >= OrderDate Then
                        Return True
                    End If
                End If
            Next
        End If

        If Utilities.StringInArr(ApplicableTo, "BILL", "BOTH") Then
            If _OrderMaster IsNot Nothing AndAlso Not (String.IsNullOrEmpty(_OrderMaster.BillMasterCustomerId)) Then
                ' AndAlso binds before OrElse, so the bill customer is checked when the value is
                ' "BILL", or when it is "BOTH" and the bill customer differs from the ship
                ' customer by master or sub id.
                If Utilities.StringsEqual(ApplicableTo, "BOTH") AndAlso (_Customer.MasterCustomerId <> _OrderMaster.BillMasterCustomerId OrElse _Customer.SubCustomerId <> _OrderMaster.BillSubCustomerId) OrElse _
                            Utilities.StringsEqual(ApplicableTo, "BILL") Then
                    For Each oPurchasingGroupDetail In _OrderMaster.BillToCustomer.OrderPurchasingGroupDetails
                        If oPurchasingGroupDetail.PurchasingGroup = pstrPurchasingGroup _
                        AndAlso oPurchasingGroupDetail.EffectiveBeginDate <= OrderDate Then
                            If oPurchasingGroupDetail.EffectiveEndDate = Nothing OrElse oPurchasingGroupDetail.EffectiveEndDate >= OrderDate Then
                                Return True
                            End If
                        End If
                    Next
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Tests one discount against the current line's context and returns False at the first failed
    ''' rule. Each restriction left empty on the discount matches anything. The checks cover
    ''' subsystem, rate structure, market, order method, effective dates, specific customer, line
    ''' quantity range, customer class and status, product detail rows and purchasing group.
    ''' </summary>
    Private Function CheckDiscountQualifies(ByVal poProductDiscount As CALNENIX.API.ProductInfo.IProductDiscount, ByVal OrderDate As Date) As Boolean
        Dim FoundQualifyingDiscountDetail As Boolean
        Dim ProductWithDefinedCriteriaPresent As Boolean
        Dim DiscountApplies As Boolean
        Dim oProvisionalDetail As CALNENIX.API.ProductInfo.IProductDiscountDetail
        Dim colDiscountDetails As CALNENIX.API.Core.IBusinessObjectCollection

        Try
            If poProductDiscount.SubsystemString.Length <> 0 AndAlso Not Utilities.StringsEqual(poProductDiscount.SubsystemString, _Subsystem) Then
                Return False
            End If
            If poProductDiscount.RateStructureString.Length <> 0 AndAlso Not Utilities.StringsEqual(poProductDiscount.RateStructureString, _RateStructure) Then
                Return False
            End If
            If poProductDiscount.MarketCode.Length <> 0 AndAlso Not Utilities.StringsEqual(poProductDiscount.MarketCode, _MarketCode) Then
                Return False
            End If
            If poProductDiscount.OrderMethodCodeString.Length <> 0 AndAlso Not Utilities.StringsEqual(poProductDiscount.OrderMethodCodeString, _SalesMethod) Then
                Return False
            End If
            ' Dates are checked against the line's order date, or today's server date when that is
            ' Nothing. A discount beginning the day after the order date is therefore rejected.
            If poProductDiscount.EffectiveBeginDate <> Nothing Then
                If _ProcessDate <> Nothing Then
                    If poProductDiscount.EffectiveBeginDate <= _ProcessDate Then
                    Else
                        Return False
                    End If
                Else
                    If poProductDiscount.EffectiveBeginDate <= App.ServerDateTime.Date Then
                    Else
                        Return False
                    End If
                End If
            End If
            If poProductDiscount.EffectiveEndDate <> Nothing Then
                If _ProcessDate <> Nothing Then
                    If poProductDiscount.EffectiveEndDate >= _ProcessDate Then
                    Else
                        Return False
                    End If
                Else
                    If poProductDiscount.EffectiveEndDate >= App.ServerDateTime.Date Then
                    Else
                        Return False
                    End If
                End If
            End If
            If poProductDiscount.MasterCustomerId.Length <> 0 Then
                If _Customer Is Nothing OrElse Not Utilities.StringsEqual(poProductDiscount.MasterCustomerId, _Customer.MasterCustomerId) Then
                    Return False
                End If
            End If
            ' A discount tied to a master customer also requires the same sub customer id. Both
            ' ids are compared as strings.
            If poProductDiscount.MasterCustomerId.Length <> 0 Then
                If _Customer Is Nothing OrElse Not Utilities.StringsEqual(CStr(poProductDiscount.SubCustomerId), CStr(_Customer.SubCustomerId)) Then
                    Return False
                End If
            End If
            ' The quantity range is enforced here only for line-level discounts. Order-level
            ' ranges are checked in DetermineOrderLevelDiscountForLine against the quantity summed
            ' across lines.
            If poProductDiscount.QuantityFrom <> 0 _
                AndAlso Not (poProductDiscount.OrderLevelFlag) _
                AndAlso _Quantity < poProductDiscount.QuantityFrom Then
                Return False
            End If
            If poProductDiscount.QuantityTo <> 0 _
                AndAlso Not (poProductDiscount.OrderLevelFlag) _
                AndAlso _Quantity > poProductDiscount.QuantityTo Then
                Return False
            End If
            If poProductDiscount.CustomerClassCodeString.Length > 0 Then
                If _Customer Is Nothing OrElse Not Utilities.StringsEqual(poProductDiscount.CustomerClassCodeString, _Customer.CustomerClassCodeString) Then
                    Return False
                End If
            End If
            If poProductDiscount.CustomerStatusCodeString.Length > 0 Then
                If _Customer Is Nothing OrElse Not Utilities.StringsEqual(poProductDiscount.CustomerStatusCodeString, _Customer.CustomerStatusCodeString) Then
                    Return False
                End If
            End If

            ' If the discount has detail rows, at least one active row must match the line. The
            ' row's product code must be empty or equal to the line's product code, ignoring case.
            ' Its parent product must equal the line's parent product when the line has one. For
            ' example, a line with product "X" and parent "P" matches a row ("", "P") but not a
            ' row ("Y", "P").
            colDiscountDetails = CachedApplicationData.ApplicationDataCache.ProductDiscountDetailsForDiscountId(poProductDiscount.OrganizationId, poProductDiscount.OrganizationUnitId, poProductDiscount.ProductDiscountId)
            If colDiscountDetails IsNot Nothing Then
                For Each oProvisionalDetail In colDiscountDetails
                    If oProvisionalDetail.ActiveFlag Then
                        ProductWithDefinedCriteriaPresent = False
                        DiscountApplies = False
                        ' A line without a product code, or a row without a product code, imposes
                        ' no product restriction.
                        If _ProductCode.Length <> 0 Then
                            If oProvisionalDetail.ProductCode.Length <> 0 Then
                                If Utilities.StringsEqual(_ProductCode.ToUpper, oProvisionalDetail.ProductCode.ToUpper) Then
                                    ProductWithDefinedCriteriaPresent = True
                                End If
                            Else
                                ProductWithDefinedCriteriaPresent = True
                            End If
                        Else
                            ProductWithDefinedCriteriaPresent = True
                        End If
                        ' When the line has a parent product, the row's parent must match it. A
                        ' line without a parent matches any row.
                        If _ParentProduct.Length <> 0 Then
                            If Utilities.StringsEqual(_ParentProduct.ToUpper, oProvisionalDetail.ParentProduct.ToUpper) Then
                                DiscountApplies = True
                            End If
                        Else
                            DiscountApplies = True
                        End If
                        If DiscountApplies AndAlso ProductWithDefinedCriteriaPresent Then
                        ElseIf DiscountApplies AndAlso oProvisionalDetail.ProductCode.Length = 0 Then
                        Else
                            Continue For
                        End If
                        FoundQualifyingDiscountDetail = True
                        Exit For
                    End If
                Next
            End If

            ' No detail rows means no product restriction. If rows exist but none matched, the
            ' discount is rejected.
            If colDiscountDetails IsNot Nothing AndAlso colDiscountDetails.Count > 0 AndAlso Not (FoundQualifyingDiscountDetail) Then
                Return False
            End If
            If poProductDiscount.PurchasingGroup.Length <> 0 Then
                If _Customer Is Nothing OrElse _
                Not CheckPurchasingGroupQualifiesForDiscount(poProductDiscount.PurchasingGroup, OrderDate, poProductDiscount.PurchasingGroupBillShipCodeString) Then
                    Return False
                End If
            End If
            Return True
        Catch ex As ApplicationException
            Throw New CalnenixException("Unexpected Error encountered in ........." & _
                            vbLf & "Class Name     :  API.Base.OrderInfo.ShippingCharges : " & _
                            vbLf & "Function Name:  CheckDiscountQualifies" & _
                            vbLf & "Error Message :" & ex.Message, Enumerations.ErrorMsgTypeEnum.Technical)
        End Try
    End Function

    ''' <summary>
    ''' Decides whether a line takes part in automatic discounting. An existing line must request
    ''' it, and the subsystem must require discounts. The product must not be excluded and the line
    ''' must not be "PK" or "CAC". A non-"FND" "PC" line with a package discount and no manual flag
    ''' is left out, and so are manually changed, "FND", coupon-skipped or manual lines. If the
    ''' price cannot be recalculated, only "INV" lines with fulfill status "S" or "P" still qualify.
    ''' </summary>
    Private Function IsDiscountCalculationRequired(ByVal oDetail As IOrderDetail) As Boolean
        Dim bIsDiscountCalculationRequired As Boolean = False
        If Not (DirectCast(oDetail, CALNENIX.API.Core.IBusinessObject).IsNewObjectFlag) AndAlso Not (oDetail.RequiresDiscountCalculation) Then Return False
        If Not (oDetail.IsDiscountForSubsystemRequired(oDetail.Subsystem)) Then Return False
        If (oDetail.Product.ExcludeFromDiscountFlag) Then Return False
        If Utilities.StringsEqual(oDetail.LineTypeCodeString, "PK") Then Return False
        If Utilities.StringsEqual(oDetail.Product.ProductTypeCodeString, "CAC") Then Return False
        If Utilities.StringsEqual(oDetail.LineTypeCodeString, "PC") AndAlso Not (Utilities.StringsEqual(oDetail.Subsystem, "FND")) AndAlso oDetail.PackageDiscount > 0 AndAlso Not (oDetail.ManualDiscountFlag) Then Return False
        If oDetail.IsDiscountManuallyChanged OrElse Utilities.StringsEqual(oDetail.Subsystem, "FND") OrElse oDetail.IsSkipDiscountWhenCouponApplied Then Return False
        If (oDetail.ManualDiscountFlag) Then Return False
        If Not (oDetail.CanRecalculatePrice) Then
            If Utilities.StringsEqual(oDetail.Subsystem, "INV") AndAlso Utilities.StringInArr(oDetail.FulfillStatusCodeString, "S", "P") Then
                Return True
            Else
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Applies the rules that automatic discounting leaves aside. A package component gets the
    ''' package percentage under id "SYS_PCK_DISC". A manually changed discount has its agency and
    ''' extended amounts recomputed. A manual or overridden discount is reloaded from its stored id.
    ''' Otherwise, lines that should carry no discount are cleared. An unexpected error is recorded
    ''' once on the order and sets ErrorExists.
    ''' </summary>
    Private Sub SetManualDiscount(ByVal oDetail As IOrderDetail)
        Try
            With oDetail
                Dim tmpBaseDiscountPrice, tmpActualDiscountPrice, DiscountPercent As Decimal  '--PCT-4760
                ' The package discount is applied as a percentage through SetDetailValues, so it
                ' also recomputes the agency discount and extended amounts.
                If Utilities.StringsEqual(.LineTypeCodeString, "PC") AndAlso Not Utilities.StringsEqual(.Subsystem, "FND") AndAlso .PackageDiscount > 0 AndAlso Not (.ManualDiscountFlag) _
                        AndAlso oDetail.IsDiscountForSubsystemRequired("PCK") Then
                    SetDetailValues(oDetail, "SYS_PCK_DISC", .PackageDiscount, False)
                ' The manually entered unit discounts are kept as they are. Only the agency
                ' discount and the rounded extended amounts are rebuilt from them.
                ElseIf .IsDiscountManuallyChanged Then
                    If .AgencyDiscountPercent > 0 AndAlso .OrderQuantity <> 0 Then
                        .AgencyUnitDiscount = (((.BaseUnitPrice - .BaseUnitDiscount) + ((.BaseAdjustment - .BaseTradeForServiceAmount) / .OrderQuantity)) * .AgencyDiscountPercent) / 100
                        .AgencyUnitDiscount = CALNENIX.Common.Currency.Round(.AgencyUnitDiscount, _OrderMaster.BaseCurrency)
                        .ActualAgencyUnitDiscount = (((.ActualUnitPrice - .ActualUnitDiscount) + ((.ActualAdjustment - .ActualTradeForServiceAmount) / .OrderQuantity)) * .AgencyDiscountPercent) / 100
                        .ActualAgencyUnitDiscount = CALNENIX.Common.Currency.Round(.ActualAgencyUnitDiscount, _OrderMaster.CurrencyCodeString)
                    End If
                    .BaseExtendedAmount = CALNENIX.Common.Currency.Round(((.BaseUnitPrice - .BaseUnitDiscount - .AgencyUnitDiscount) * .OrderQuantity), _OrderMaster.BaseCurrency) - .BaseCouponAmount
                    .ActualExtendedAmount = CALNENIX.Common.Currency.Round(((.ActualUnitPrice - .ActualUnitDiscount - .ActualAgencyUnitDiscount) * .OrderQuantity), _OrderMaster.CurrencyCodeString) - .ActualCouponAmount
                ' Manual discounts are reloaded only for lines without a transfer, or for existing
                ' lines whose discount id differs from the original value. An empty id clears the
                ' discount.
                ElseIf .ManualDiscountFlag OrElse .ManualDiscountOverrideFlag Then
                    If (String.IsNullOrEmpty(.TransferFromOrder) AndAlso String.IsNullOrEmpty(.TransferToOrder)) _
                            OrElse (Not (DirectCast(oDetail, CALNENIX.API.Core.IBusinessObject).IsNewObjectFlag) AndAlso .ProductDiscountId <> DirectCast(oDetail, CALNENIX.API.Core.IBusinessObject).GetOriginalPropertyValue("ProductDiscountId")) Then
                        If .ProductDiscountId.Length = 0 Then
                            SetDetailValues(oDetail, "", 0, False)
                        Else
                            ' The discount is fetched fresh by id for the line's own org and org
                            ' unit, and only the first result is used.
                            Dim oProductDiscounts As CALNENIX.API.ProductInfo.IProductDiscounts = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.ProductInfo, "ProductDiscounts"), CALNENIX.API.ProductInfo.IProductDiscounts)
                            oProductDiscounts.Fill(.ProductDiscountId, .OrganizationId, .OrganizationUnitId)

                            If oProductDiscounts.Count > 0 Then
                                ' A flat amount is converted to a percentage of the base unit
                                ' price as in AddDiscountToDiscountDataTable, with amounts above
                                ' the price capped at 100%. Only DiscountPercent reaches
                                ' SetDetailValues. The rounded prices serve to reset it to 0 when
                                ' they round to zero or less.
                                If oProductDiscounts.Item(0).FlatAmountFlag Then
                                    If oProductDiscounts.Item(0).FlatDiscountAmount > oDetail.BaseUnitPrice Then
                                        tmpBaseDiscountPrice = oDetail.BaseUnitPrice
                                        tmpActualDiscountPrice = oDetail.ActualUnitPrice
                                        DiscountPercent = 100
                                    Else
                                        ' For example, a flat 15 on a base price of 60 gives 25%.
                                        ' With an adjustment of 30 over 3 units, the base discount
                                        ' becomes (60 + 10) * 25 / 100 = 17.5.
                                        DiscountPercent = (oProductDiscounts.Item(0).FlatDiscountAmount * 100) / oDetail.BaseUnitPrice
                                        tmpBaseDiscountPrice = ((oDetail.BaseUnitPrice + ((oDetail.BaseAdjustment - oDetail.BaseTradeForServiceAmount) / oDetail.OrderQuantity)) * DiscountPercent) / 100
                                        tmpBaseDiscountPrice = CALNENIX.Common.Currency.Round(tmpBaseDiscountPrice, _OrderMaster.BaseCurrency)
                                        If tmpBaseDiscountPrice <= 0 Then
                                            tmpBaseDiscountPrice = 0
                                            DiscountPercent = 0
                                        End If
                                        tmpActualDiscountPrice = ((oDetail.ActualUnitPrice + ((oDetail.ActualAdjustment - oDetail.ActualTradeForServiceAmount) / oDetail.OrderQuantity)) * DiscountPercent) / 100
                                        tmpActualDiscountPrice = CALNENIX.Common.Currency.Round(tmpActualDiscountPrice, _OrderMaster.CurrencyCodeString)
                                        If tmpActualDiscountPrice <= 0 Then
                                            tmpActualDiscountPrice = 0
                                            DiscountPercent = 0
                                        End If

                                    End If
                                Else
                                    DiscountPercent = oProductDiscounts.Item(0).DiscountPercentage
                                    tmpBaseDiscountPrice = (oDetail.BaseUnitPrice + ((oDetail.BaseAdjustment - oDetail.BaseTradeForServiceAmount) / oDetail.OrderQuantity)) * (oProductDiscounts.Item(0).DiscountPercentage / 100)
                                    tmpBaseDiscountPrice = CALNENIX.Common.Currency.Round(tmpBaseDiscountPrice, _OrderMaster.BaseCurrency)
                                    tmpActualDiscountPrice = (oDetail.ActualUnitPrice + ((oDetail.ActualAdjustment - oDetail.ActualTradeForServiceAmount) / oDetail.OrderQuantity)) * (oProductDiscounts.Item(0).DiscountPercentage / 100)
                                    tmpActualDiscountPrice = CALNENIX.Common.Currency.Round(tmpActualDiscountPrice, _OrderMaster.CurrencyCodeString)
                                End If
                                If .IsAdjustment Then
                                    SetDetailValues(oDetail, .ProductDiscountId, CDec(DiscountPercent), oProductDiscounts.Item(0).ManualOverrideFlag, oProductDiscounts.Item(0).FlatAmountFlag)
                                Else
                                    SetDetailValues(oDetail, .ProductDiscountId, CDec(DiscountPercent), oProductDiscounts.Item(0).ManualOverrideFlag, oProductDiscounts.Item(0).FlatAmountFlag)
                                End If
                            End If
                        End If
                    End If
                ElseIf Utilities.StringsEqual(.Subsystem, "FND") OrElse .IsRecordTypeDonation OrElse .BaseUnitPrice = 0 _
                        OrElse Not (.IsDiscountForSubsystemRequired(.SubsystemString) OrElse .RequiresDiscountCalculation) _
                        OrElse .IsAdjustment AndAlso .ProductDiscountId.Length = 0 Then
                    ' AndAlso binds before OrElse in this condition. The discount is therefore
                    ' cleared for "FND" lines, donations, zero-price lines and lines needing no
                    ' discount, and for adjustments that carry no discount id.
                    SetDetailValues(oDetail, "", 0, False)
                End If
            End With
        Catch ex As Exception
            ' Only the first error is recorded as a validation issue on the order. Setting
            ' ErrorExists makes ApplyDiscountForDetails stop, and the exception is not rethrown.
            If _ErrorExists = False Then
                _OrderMaster.ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue("Unexpected Error encountered in ........." & _
                          vbLf & "Class Name     :  API.Base.OrderInfo.Discounts : " & _
                          vbLf & "Function Name:  SetManualDiscount" & _
                          vbLf & "Error Message :" & ex.Message))
                _ErrorExists = True
            End If
        Finally
        End Try
    End Sub

End Class
End Namespace
