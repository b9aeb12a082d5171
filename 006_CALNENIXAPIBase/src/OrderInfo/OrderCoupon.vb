' Adds business rules to a generated order-coupon object. Property setters check dates, products
' and general-ledger accounts, keep the scope, value-rule and expiration fields consistent with
' each other, and switch the ReadOnly and Required flags of dependent fields. Two aggregate
' queries find out whether the coupon has already been used: one reads order detail rows and one
' reads customer coupon rows, and each result is cached on first read. Once either query finds
' rows, the setters for scope, value rule and accounts raise issues, and several of them restore
' the previous value. BuildRow and OnFillComplete re-run the flag helpers so that new and loaded
' coupons start with flags that match their codes. Validate runs the cross-field checks.
Option Strict Off
Option Explicit On

Imports System.Text
Imports CALNENIX.API.Core.BusinessObject
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.NamespaceEnum
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess


#Region "Namespace : CALNENIX.Base.OrderInfo "
Namespace OrderInfo

<System.Serializable()> Public Class OrderCoupon
    Inherits CALNENIX.API.Generated.OrderInfo.OrderCoupon

    ''' <summary>
    ''' Cached value-rule list, built lazily by ValueRuleCodeList. It is set to Nothing whenever the
    ''' order scope changes so that the next read rebuilds it.
    ''' </summary>
    Private _ValueRuleCodeList As API.Core.ICodeList
    ''' <summary>
    ''' Copy of the order scope code that ValueRuleCodeList filters on. The OrderScopeRuleCode
    ''' setter assigns it before the base value changes, and BuildRow and OnFillComplete set it
    ''' again after a row is built or loaded.
    ''' </summary>
    Private _OrderScopeRuleCode As String = String.Empty
    ''' <summary>
    ''' Nothing until IsOrderExistsForCoupon first runs its query. After that it holds the answer,
    ''' and nothing in this class clears it.
    ''' </summary>
    Private _IsOrderExistsForCoupon As Boolean?
    ''' <summary>
    ''' Earliest order date for this coupon. It is filled only by IsOrderExistsForCoupon, so it
    ''' stays at MinValue until that property has been read and has found orders.
    ''' </summary>
    Private _MinEffectiveBeginDate As Date = Date.MinValue
    ''' <summary>
    ''' Count of order rows for this coupon, filled together with the earliest order date.
    ''' CouponUsed returns it.
    ''' </summary>
    Private _CouponUsed As Integer = 0

    ''' <summary>
    ''' Cached answer of the customer-coupon query, with the same lazy pattern as the order flag
    ''' above.
    ''' </summary>
    Private _IsCouponAllotedToCustomer As Boolean?
    ''' <summary>
    ''' Earliest customer-coupon status date. It is filled only when IsCouponAllotedToCustomer finds
    ''' rows.
    ''' </summary>
    Private _MinCusCouponStatusDate As Date = Date.MinValue

#Region "Constructor"

    ''' <summary>
    ''' Deserialization constructor. This overload and every other constructor here only forward to
    ''' the generated base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Business Logic values "

    ''' <summary>
    ''' Runs when the begin date changes. It first checks the begin date against the end date; if
    ''' that check fails it returns early, so the usage checks below run only for a consistent date
    ''' pair.
    ''' </summary>
    Private Sub ValidateBeginDate()
        Dim lflag As Boolean
        ' A MinValue end date means no end date is set, so the ordering test is skipped. Assert
        ' receives True when the dates conflict and False otherwise, so the same issue is raised
        ' or cleared on every change.
        If EffectiveEndDate <> Date.MinValue AndAlso EffectiveBeginDate > EffectiveEndDate Then
            InvalidDateIssue.Assert(True, Me, InvalidDateissueType.EffectiveEndDateMustBeLessThanEffectiveBeginDate)
            Exit Sub
        Else
            InvalidDateIssue.Assert(False, Me, InvalidDateissueType.EffectiveEndDateMustBeLessThanEffectiveBeginDate)
        End If


        ' Reading IsOrderExistsForCoupon first is what fills _MinEffectiveBeginDate. The
        ' comparison below relies on that order.
        If Me.IsOrderExistsForCoupon Then
            ' The flag is True when the new begin date falls after the earliest recorded order
            ' date. Example: the first order was placed three days after the old begin date, and
            ' the begin date is moved five days later; the comparison is True and the issue is
            ' asserted.
            lflag = Me.EffectiveBeginDate > _MinEffectiveBeginDate.Date
            CouponAlreadyUsedPriorToBeginDate.Assert(lflag, Me, Me.Orders(0).OrderDate)
        End If

        'validate the begin date only when the customer coupons are generated
        If Me.IsCouponAllotedToCustomer Then
            ' Same check as for orders, but against the earliest status date of the allotted
            ' customer coupons.
            lflag = Me.EffectiveBeginDate > _MinCusCouponStatusDate.Date
            CouponAlreadyUsedPriorToBeginDate.Assert(lflag, Me, Me.CustomerCoupons(0).StatusDate)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the first check in ValidateBeginDate from the end date's side. It uses its own issue
    ''' type, so each setter raises or clears only its own message.
    ''' </summary>
    Private Sub ValidateEndDate()
        If Me.EffectiveEndDate <> Date.MinValue AndAlso EffectiveEndDate < EffectiveBeginDate Then
            InvalidDateIssue.Assert(True, Me, InvalidDateissueType.EffectiveEndDateMustBeGreaterThanEffectiveBeginDate)
        Else
            InvalidDateIssue.Assert(False, Me, InvalidDateissueType.EffectiveEndDateMustBeGreaterThanEffectiveBeginDate)
        End If
    End Sub

#End Region

#Region "Specific Properties and Methods"

#Region "Properties"

    ''' <summary>
    ''' Returns False for an empty subsystem, for a subsystem not found in the fixed code list, and
    ''' for a subsystem that IsSubSystemLicenced rejects. ParentProduct, ProductCode and ProductType
    ''' use this to decide whether to store a non-empty value, and the Subsystem setter uses it to
    ''' raise its issue.
    ''' </summary>
    Protected Overridable ReadOnly Property IsSubsystemValid() As Boolean
        Get
            Dim Pass As Boolean = True

            If Me.SubsystemString.Length = 0 Then
                Pass = False
            Else

                Dim str As String

                str = "MBR,INV,SUB,MTG,TRN,PCK,FND,ADV,XBT,CRT,MISC,FAC,CPN,ECD"

                ' InStr gives the 1-based position of the subsystem text within the comma list, or
                ' 0 when the text is absent. For example, "INV" is found at position 5.
                If InStr(str, Me.SubsystemString) = 0 Then
                    Pass = False
                ElseIf Not IsSubSystemLicenced Then
                    Pass = False
                End If

            End If

            IsSubsystemValid = Pass
        End Get
    End Property

    ''' <summary>
    ''' Returns True unconditionally, so only the list lookup above can fail the check.
    ''' </summary>
    Private ReadOnly Property IsSubSystemLicenced() As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Loads the product collection through a filter and reports whether any row matches. Each call
    ''' runs a database fill.
    ''' </summary>
    Protected Overridable ReadOnly Property IsProductValid() As Boolean
        Get
            ' Create an instance of the product collection in question 
            Dim Products = DirectCast(Me.GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)

            ' Filter the product collection based on the parent Product
            Products.Filter.Add("Subsystem", SubsystemString)
            ' The subsystem filter is always applied. If only the parent product is set, the
            ' filter uses the parent. If only the product code is set, it uses the code. When both
            ' are set, or both are empty, both filters are added.
            If ProductCode.Length = 0 And ParentProduct.Length > 0 Then
                Products.Filter.Add("ParentProduct", ParentProduct)
            ElseIf ProductCode.Length > 0 And ParentProduct.Length = 0 Then
                Products.Filter.Add("ProductCode", ProductCode)
            Else
                Products.Filter.Add("ParentProduct", ParentProduct)
                Products.Filter.Add("ProductCode", ProductCode)
            End If

            ' Do a fill
            Products.Fill()
            ' The product counts as valid when at least one product matches the combined filters.
            Return IIf(Products.Count > 0, True, False)

        End Get
    End Property

    ''' <summary>
    ''' Clears product fields that do not belong to the new coupon scope. It does nothing once the
    ''' coupon has orders or customer allotments, so the fields of a used coupon keep their values.
    ''' </summary>
    Private Sub ResetOnCouponScopeRuleCodeChange()

        If Not (Me.IsOrderExistsForCoupon() OrElse Me.IsCouponAllotedToCustomer()) Then

            ' Read-only flags are lifted before the fields are blanked, so that the assignments
            ' below are not blocked. SetReadOnlyOnCouponScopeRuleCodeChange then applies the final
            ' flags.
            Me.ReadOnly("ProductCode") = False
            Me.ReadOnly("ParentProduct") = False
            Me.ReadOnly("Subsystem") = False
            Me.ReadOnly("ProductType") = False
            Me.ReadOnly("MembersOnlyFlag") = False

            ' Each scope keeps only the fields it narrows on. OPEN keeps none. SUBSYSTEM keeps the
            ' subsystem. PARENT_PRODUCT keeps the subsystem and the parent product. PRODUCT keeps
            ' the subsystem, parent product and product code. PRODUCT_TYPE keeps the subsystem and
            ' the product type.
            Select Case CouponScopeRuleCodeString
                Case "OPEN"
                    Me.Subsystem.Code = ""
                    ' An empty string goes straight to the base property in the ProductCode and
                    ' ParentProduct setters, so clearing never depends on the subsystem check.
                    Me.ProductCode = ""
                    Me.ParentProduct = ""
                    Me.ProductType.Code = ""
                Case "SUBSYSTEM"
                    Me.ProductType.Code = ""
                    Me.ProductCode = ""
                    Me.ParentProduct = ""
                Case "PARENT_PRODUCT"
                    Me.ProductCode = ""
                    Me.ProductType.Code = ""
                Case "PRODUCT"
                    Me.ProductType.Code = ""
                Case "PRODUCT_TYPE"
                    Me.ProductCode = ""
                    Me.ParentProduct = ""
            End Select

            SetReadOnlyOnCouponScopeRuleCodeChange()
        End If
    End Sub

    ''' <summary>
    ''' First makes every scope-related field optional and editable, then locks or requires fields
    ''' for the current scope. An unrecognised scope code leaves everything optional and editable.
    ''' </summary>
    Private Sub SetReadOnlyOnCouponScopeRuleCodeChange()

        Me.Required("ProductCode") = False
        Me.Required("ParentProduct") = False
        Me.Required("Subsystem") = False
        Me.Required("ProductType") = False

        Me.ReadOnly("ProductCode") = False
        Me.ReadOnly("ParentProduct") = False
        Me.ReadOnly("Subsystem") = False
        Me.ReadOnly("ProductType") = False
        Me.ReadOnly("MembersOnlyFlag") = False

        Select Case CouponScopeRuleCodeString
            ' An OPEN coupon applies to anything, so all product-narrowing fields and the
            ' members-only flag are locked.
            Case "OPEN"
                Me.ReadOnly("ProductCode") = True
                Me.ReadOnly("ParentProduct") = True
                Me.ReadOnly("Subsystem") = True
                Me.ReadOnly("ProductType") = True
                Me.ReadOnly("MembersOnlyFlag") = True
            Case "SUBSYSTEM"
                Me.Required("Subsystem") = True
            Case "PARENT_PRODUCT"
                Me.Required("Subsystem") = True
                Me.Required("ParentProduct") = True
                Me.ReadOnly("ProductType") = True
            Case "PRODUCT"
                Me.Required("Subsystem") = True
                Me.Required("ProductCode") = True
                Me.Required("ParentProduct") = True
                Me.ReadOnly("ProductType") = True
            Case "PRODUCT_TYPE"
                Me.Required("Subsystem") = True
                Me.Required("ProductType") = True
                Me.ReadOnly("ProductCode") = True
                Me.ReadOnly("ParentProduct") = True
        End Select

    End Sub

    ''' <summary>
    ''' The free-shipping id can be edited, and is required, only while the coupon qualifies for
    ''' free shipping.
    ''' </summary>
    Private Sub SetReadOnlyAndRequiredForFreeShipping()
        Me.ReadOnly("FreeShippingId") = Not Me.QualifiesForFreeShippingFlag
        Me.Required("FreeShippingId") = Me.QualifiesForFreeShippingFlag
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Runs GetCustomersCoupon on first read only and caches both the yes/no answer and the
    ''' earliest status date. Later reads use the cache.
    ''' </summary>
    Public Overrides ReadOnly Property IsCouponAllotedToCustomer() As Boolean

        Get
            If Not _IsCouponAllotedToCustomer.HasValue Then
                Dim ld As DataTable = Nothing
                ld = GetCustomersCoupon()
                ' GetCustomersCoupon returns Nothing when no allotment is found, so a non-Nothing
                ' table means the coupon has been allotted.
                _IsCouponAllotedToCustomer = CBool(Not (ld Is Nothing))
                If _IsCouponAllotedToCustomer Then
                    _MinCusCouponStatusDate = CType(ld.Rows(0)("MIN_STATUS_DATE"), Date)
                End If
            End If
            IsCouponAllotedToCustomer = CBool(_IsCouponAllotedToCustomer)
        End Get
    End Property

    ''' <summary>
    ''' Same lazy caching as the customer check. On the first read it also fills
    ''' _MinEffectiveBeginDate and _CouponUsed from the single aggregate row.
    ''' </summary>
    Public Overrides ReadOnly Property IsOrderExistsForCoupon() As Boolean
        Get
            If Not _IsOrderExistsForCoupon.HasValue Then
                Dim ld As DataTable = Nothing
                ld = GetOrdersForCoupon()
                _IsOrderExistsForCoupon = CBool(Not (ld Is Nothing))
                If _IsOrderExistsForCoupon Then
                    _MinEffectiveBeginDate = CType(ld.Rows(0)("MIN_ORDER_DATE"), Date)
                    _CouponUsed = CInt(ld.Rows(0)("ORDER_COUNT"))
                End If
            End If
            IsOrderExistsForCoupon = CBool(_IsOrderExistsForCoupon)
        End Get
    End Property

    ''' <summary>
    ''' Builds one aggregate query over order detail rows for this coupon code, organisation and
    ''' organisation unit. It returns the result table only when the query succeeds and the order
    ''' count is above zero.
    ''' </summary>
    Private Function GetOrdersForCoupon() As DataTable
        Dim lquer As IQueryResult
        Dim req As New SqlObjects.SelectRequest("oSelectRequest")
        With req
            .Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            .Tables("ORDER_DETAIL").AggregateExpressions.Add(New SqlObjects.AggregrateMinExpression("ORDER_DETAIL", "ORDER_DATE", "MIN_ORDER_DATE"))
            .Tables("ORDER_DETAIL").AggregateExpressions.Add(New SqlObjects.AggregrateCountExpression("ORDER_DETAIL", "ORDER_NO", "ORDER_COUNT"))
            .QueryParameters.Add("ORDER_DETAIL", "COUPON_CODE", "COUPON_CODE", Me.CouponCode)
            .QueryParameters.Add("ORDER_DETAIL", "ORG_ID", "ORG_ID", Me.OrganizationId)
            .QueryParameters.Add("ORDER_DETAIL", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId)
        End With
        lquer = [Global].App.Execute(req)
        ' Conditions are tested left to right and stop at the first failure, so a failed query or
        ' an empty table is never indexed. An aggregate over no matching orders gives a count of
        ' 0, and the method returns Nothing.
        If lquer.Success AndAlso lquer.DataSet.Tables.Count > 0 AndAlso lquer.DataSet.Tables(0).Rows.Count > 0 AndAlso lquer.DataSet.Tables(0).Rows(0)("ORDER_COUNT") > 0 Then
            Return lquer.DataSet.Tables(0)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up the earliest status date of customer coupons for this coupon code. Unlike the order
    ''' query, this one filters on the coupon code only.
    ''' </summary>
    Private Function GetCustomersCoupon() As DataTable

        Dim lquer As IQueryResult
        Dim req As New SqlObjects.SelectRequest("oSelectRequest")

        With req
            .Tables.Add("CUS_COUPON", "CUS_COUPON")
            .Tables("CUS_COUPON").AggregateExpressions.Add(New SqlObjects.AggregrateMinExpression("CUS_COUPON", "STATUS_DATE", "MIN_STATUS_DATE"))
            .QueryParameters.Add("CUS_COUPON", "COUPON_CODE", "COUPON_CODE", Me.CouponCode)
        End With
        lquer = [Global].App.Execute(req)

        ' A MIN over no matching rows comes back as a database null. Its text form is empty, so a
        ' coupon with no allotments yields Nothing here instead of a one-row table.
        If lquer.Success AndAlso lquer.DataSet.Tables.Count > 0 AndAlso lquer.DataSet.Tables(0).Rows.Count > 0 AndAlso Me.StringsEqual(lquer.DataSet.Tables(0).Rows(0)("MIN_STATUS_DATE").ToString(), String.Empty) = False Then
            Return lquer.DataSet.Tables(0)
        End If
        Return Nothing
    End Function

    Public Overrides Property CombineWithDiscountsFlag() As Boolean
        Get
            Return MyBase.CombineWithDiscountsFlag
        End Get
        Set(ByVal Value As Boolean)
            MyBase.CombineWithDiscountsFlag = Value
        End Set
    End Property
#End Region

#End Region

#Region "Business Logic"

#Region "Properties"

    ''' <summary>
    ''' Derives the customer expiration date from the coupon type and expiration rule. GENERAL
    ''' coupons take the coupon end date. Rules other than SPECIFIC_DATE store MinValue.
    ''' SPECIFIC_DATE keeps the current date.
    ''' </summary>
    Private Sub SetDefaultExpirationDate()
        Dim lDate As Date
        Dim lisro As Boolean

        'set expiration date to coupon effective enddate if coupontype=general
        'set to min value if coupontype!=general and exrule!= 'SPECIFIC_DATE'

        If Me.StringsEqual(CouponTypeCodeString, "GENERAL") Then
            lDate = Me.EffectiveEndDate
        ElseIf Me.StringsEqual(Me.ExpirationRuleCodeString, "SPECIFIC_DATE") = False Then
            lDate = Date.MinValue
        Else
            lDate = MyBase.CustomerExpirationDate
        End If

        ' The read-only flag is saved, lifted and then restored, so the default can be written
        ' even while the field is locked. Writing through MyBase skips the begin-date check in the
        ' override below.
        lisro = Me.ReadOnly("CustomerExpirationDate")
        Me.ReadOnly("CustomerExpirationDate") = False
        MyBase.CustomerExpirationDate = lDate
        Me.ReadOnly("CustomerExpirationDate") = lisro
    End Sub

    ''' <summary>
    '''   the customer  expiration can not be prior to coupon begin date
    ''' </summary>
    Public Overrides Property CustomerExpirationDate As Date
        Get
            Return MyBase.CustomerExpirationDate
        End Get
        Set(value As Date)
            ' The value is stored first and checked afterwards. MinValue counts as no expiration
            ' date. Example: a date one day before the effective begin date sets the error code to
            ' 1, CBool turns that into True, and the issue is asserted.
            MyBase.CustomerExpirationDate = Value
            Dim lErrorCode As Integer
            If CustomerExpirationDate = Date.MinValue OrElse CustomerExpirationDate >= EffectiveBeginDate Then
                lErrorCode = 0
            Else
                lErrorCode = 1
            End If
            InvalidCustomerCouponEndDateIssue.Assert(CBool(lErrorCode), Me)
        End Set
    End Property

    Public Overrides Property EffectiveBeginDate() As Date
        Get
            Return MyBase.EffectiveBeginDate
        End Get
        Set(ByVal Value As Date)
            ' The stored date part is compared with the incoming value. Validation, including its
            ' usage queries, runs only when the date really changes.
            If MyBase.EffectiveBeginDate.Date <> Value Then
                MyBase.EffectiveBeginDate = Value
                ValidateBeginDate()
            End If
        End Set
    End Property

    Public Overrides Property EffectiveEndDate() As Date
        Get
            Return MyBase.EffectiveEndDate
        End Get
        Set(ByVal Value As Date)
            ' The end date is revalidated only on a real change. The begin-date usage checks are
            ' not repeated here.
            If MyBase.EffectiveEndDate <> Value Then
                MyBase.EffectiveEndDate = Value
                ValidateEndDate()
            End If
        End Set
    End Property

    Public Overrides Property ExpirationRuleCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ExpirationRuleCode
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            ' Both flags stay False for new objects, so no usage query runs and the defaults below
            ' are always applied for them.
            Dim lisAlloted, lisOrderExists As Boolean

            ' The new rule is stored before the usage checks and is not rolled back when they
            ' fail. Only the issues are raised, and the defaults below are skipped.
            MyBase.ExpirationRuleCode = Value
            If Not Me.IsNewObjectFlag Then
                lisAlloted = Me.IsCouponAllotedToCustomer()
                lisOrderExists = Me.IsOrderExistsForCoupon()
            End If

            'if order/cus_coupons exists then raise error
            OrderExistsForCouponIssue.Assert(lisOrderExists, Me)
            ' Assert receives the raw usage flags, so the issues are cleared again when a later
            ' assignment finds the coupon unused.
            CouponAllotedToCustomerIssue.Assert(lisAlloted, Me)

            'if exrulecode changed to 'SPECIFIC_DATE' and value gets cleared, then remove the readonly for CustomerExpirationDate, ExpirationNumber
            'as default value is required
            If lisAlloted = False AndAlso lisOrderExists = False Then
                ' SPECIFIC_DATE uses a fixed customer date instead of a number, so the expiration
                ' number is unlocked just long enough to reset it to zero.
                If Me.StringsEqual(MyBase.ExpirationRuleCodeString, "SPECIFIC_DATE") Then
                    Me.ReadOnly("ExpirationNumber") = False
                    Me.ExpirationNumber = Decimal.Zero
                End If
                SetDefaultExpirationDate()
            End If

            ' The flags are refreshed even when the usage issues were raised, so they always match
            ' the stored rule.
            SetReadOnlyAndRequiredOnExpirationRuleCodeChange()
        End Set
    End Property

    ''' <summary>
    ''' A change of scope also changes which value rules are allowed. On a loaded coupon that is
    ''' already in use, the scope and the value rule are both put back.
    ''' </summary>
    Public Overrides Property OrderScopeRuleCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.OrderScopeRuleCode
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Dim oldOrderScopeRuleCode As String
            Dim oldValueRuleCode As String

            ' The old scope and value-rule codes are captured before any assignment, so that the
            ' rollback below can restore them.
            If Not (Me.StringsEqual(MyBase.OrderScopeRuleCodeString, Value.Code)) Then
                oldOrderScopeRuleCode = MyBase.OrderScopeRuleCodeString
                oldValueRuleCode = MyBase.ValueRuleCodeString
                ' The field is updated before the list is rebuilt, because ValueRuleCodeList
                ' filters on it. Clearing the cache forces the rebuild.
                _OrderScopeRuleCode = Value.Code

                _ValueRuleCodeList = Nothing
                _ValueRuleCodeList = Me.ValueRuleCodeList
                MyBase.OrderScopeRuleCode = Value

                ' Order-level coupons cannot use AMOUNT, so the value rule is moved to PERCENTAGE.
                ' This happens before the usage check, which is why the rollback below restores
                ' the value rule as well.
                If Me.StringsEqual(MyBase.OrderScopeRuleCodeString.ToUpper, "ORDER") Then
                    Me.ValueRuleCode.Code = "PERCENTAGE"
                End If

                If Me.ObjectState = BusinessObjectState.Fetched Then

                    'changing values in IsOrderExistsForCoupon() is not allowed
                    OrderExistsForCouponIssue.Assert(Me.IsOrderExistsForCoupon(), Me)
                    CouponAllotedToCustomerIssue.Assert(Me.IsCouponAllotedToCustomer, Me)
                    If Me.IsOrderExistsForCoupon() OrElse Me.IsCouponAllotedToCustomer() Then
                        'go back to previous value
                        MyBase.OrderScopeRuleCode = MyBase.OrderScopeRuleCode.List(oldOrderScopeRuleCode).ToCodeObject
                        ' The previous value rule is looked up by its saved code. The list cache
                        ' is cleared so that the next read rebuilds it for the restored scope.
                        MyBase.ValueRuleCode = MyBase.ValueRuleCode.List(oldValueRuleCode).ToCodeObject
                        _OrderScopeRuleCode = oldOrderScopeRuleCode
                        _ValueRuleCodeList = Nothing
                    End If

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A non-empty parent product is stored only when the subsystem passes IsSubsystemValid;
    ''' otherwise the assignment is ignored. The stored value is then checked against the product
    ''' catalog. An empty value is always stored.
    ''' </summary>
    Public Overrides Property ParentProduct() As String
        Get
            Return MyBase.ParentProduct
        End Get
        Set(ByVal Value As String)

            If Value.Length > 0 Then
                If Me.IsSubsystemValid Then
                    MyBase.ParentProduct = Value
                    InvalidProductIssue.Assert(Not Me.IsProductValid, Me, Me.ParentProduct)
                End If
            Else
                MyBase.ParentProduct = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Same rule as ParentProduct. The catalog check uses both product fields, so the result
    ''' depends on whatever parent product is already set.
    ''' </summary>
    Public Overrides Property ProductCode() As String
        Get
            Return MyBase.ProductCode
        End Get
        Set(ByVal Value As String)

            If Value.Length > 0 Then
                If Me.IsSubsystemValid Then
                    MyBase.ProductCode = Value
                    InvalidProductIssue.Assert(Not Me.IsProductValid, Me, Me.ProductCode)
                End If
            Else
                MyBase.ProductCode = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' A value is kept only under the AMOUNT rule; any other rule stores zero. Example: assigning
    ''' 25 while the rule is PERCENTAGE stores 0.
    ''' </summary>
    Public Overrides Property ValueAmount() As Decimal
        Get
            Return MyBase.ValueAmount
        End Get
        Set(ByVal Value As Decimal)
            If Me.StringsEqual(Me.ValueRuleCodeString, "AMOUNT") Then
                MyBase.ValueAmount = Value
            Else
                MyBase.ValueAmount = Decimal.Zero
            End If
        End Set
    End Property

    ''' <summary>
    ''' A percentage is kept only under the PERCENTAGE rule, and values above 100 are capped.
    ''' Example: 150 is stored as 100. Under any other rule, zero is stored.
    ''' </summary>
    Public Overrides Property ValuePercent() As Decimal
        Get
            Return MyBase.ValuePercent
        End Get
        Set(ByVal Value As Decimal)
            If Me.StringsEqual(Me.ValueRuleCodeString, "PERCENTAGE") Then
                If Value > 100 Then
                    MyBase.ValuePercent = 100
                Else
                    MyBase.ValuePercent = Value
                End If
            Else
                MyBase.ValuePercent = Decimal.Zero
            End If
        End Set
    End Property

    Public Overrides Property ValueRuleCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ValueRuleCode
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Dim oldValueRuleCode As String

            ' Nothing happens when the code is unchanged. Otherwise the new rule is stored first,
            ' and it is reverted on a loaded coupon that is already in use.
            If Not (Me.StringsEqual(MyBase.ValueRuleCodeString, Value.Code)) Then
                oldValueRuleCode = MyBase.ValueRuleCodeString
                MyBase.ValueRuleCode = Value

                If Me.ObjectState = BusinessObjectState.Fetched Then

                    'changing values in IsOrderExistsForCoupon() is not allowed
                    OrderExistsForCouponIssue.Assert(Me.IsOrderExistsForCoupon(), Me)

                    CouponAllotedToCustomerIssue.Assert(Me.IsCouponAllotedToCustomer, Me)
                    If Me.IsOrderExistsForCoupon() OrElse Me.IsCouponAllotedToCustomer() Then
                        'go back to previous value
                        MyBase.ValueRuleCode = MyBase.ValueRuleCode.List(oldValueRuleCode).ToCodeObject
                        ' Leaving here skips the flag and value resets below, so a rolled-back
                        ' rule keeps its existing amounts and flags.
                        Exit Property
                    End If
                End If

                ' All four flags are reset before the rule-specific branch. Both amounts are then
                ' set to zero through the setters above, so a value left over from the previous
                ' rule does not survive.
                Me.ReadOnly("ValuePercent") = False
                Me.ReadOnly("ValueAmount") = False
                Me.Required("ValuePercent") = False
                Me.Required("ValueAmount") = False

                If Me.StringsEqual(MyBase.ValueRuleCodeString, "PERCENTAGE") Then
                    Me.ValuePercent = 0
                    Me.ValueAmount = 0
                    Me.ReadOnly("ValueAmount") = True
                    Me.Required("ValuePercent") = True
                ElseIf Me.StringsEqual(MyBase.ValueRuleCodeString, "AMOUNT") Then
                    Me.ValueAmount = 0
                    Me.ValuePercent = 0
                    Me.ReadOnly("ValuePercent") = True
                    Me.Required("ValueAmount") = True
                Else
                    Me.ValueAmount = 0
                    Me.ValuePercent = 0
                    Me.ReadOnly("ValuePercent") = True
                    Me.ReadOnly("ValueAmount") = True
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' For order level coupons , amount option is not allowed.
    ''' </summary>
    Public Overrides ReadOnly Property ValueRuleCodeList As CALNENIX.API.Core.ICodeList
        Get
            ' Built once from the base code list and then cached. AMOUNT is left out only when the
            ' cached scope is ORDER. Example: for an ORDER scope, a base list of PERCENTAGE and
            ' AMOUNT becomes PERCENTAGE only.
            If _ValueRuleCodeList Is Nothing Then
                _ValueRuleCodeList = New CALNENIX.API.Core.CodeList()
                If (MyBase.ValueRuleCode.List IsNot Nothing) Then
                    For Each oentry As CALNENIX.API.Core.ICodeEntry In MyBase.ValueRuleCode.List
                        If Not Me.StringsEqual(oentry.Code.ToUpper(), "AMOUNT") OrElse Not Me.StringsEqual(Me._OrderScopeRuleCode, "ORDER") Then
                            _ValueRuleCodeList.Add(oentry.Code, oentry.Description)
                        End If
                    Next
                End If
            End If
            Return _ValueRuleCodeList
        End Get
    End Property

    Public Overrides Property CouponScopeRuleCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.CouponScopeRuleCode
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)

            ' Unlike the value-rule setter, this setter raises the usage issues but keeps the new
            ' scope. The reset call below leaves the product fields alone for a used coupon.
            If Not (Me.StringsEqual(MyBase.CouponScopeRuleCodeString, Value.Code)) Then
                MyBase.CouponScopeRuleCode = Value

                If Me.ObjectState = BusinessObjectState.Fetched Then
                    'changing values in IsOrderExistsForCoupon() is not allowed
                    OrderExistsForCouponIssue.Assert(Me.IsOrderExistsForCoupon(), Me)
                    CouponAllotedToCustomerIssue.Assert(Me.IsCouponAllotedToCustomer, Me)
                End If

                ' This call also runs for new coupons and triggers both usage queries, because the
                ' reset checks them itself.
                ResetOnCouponScopeRuleCodeChange()
            End If
        End Set
    End Property

    Public Overrides Property CouponTypeCode As CALNENIX.API.Core.ICode
        Get
            Return MyBase.CouponTypeCode
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            ' The current type code is captured before the assignment so that a real change can be
            ' detected below.
            Dim lflag1, lflag2 As Boolean, lvalue As String
            lvalue = MyBase.CouponTypeCodeString
            MyBase.CouponTypeCode = value
            ' The usage queries run only for a loaded coupon whose type now differs from the value
            ' it was loaded with. Otherwise both flags stay False.
            If Not Me.IsNewObjectFlag AndAlso (Not Me.StringsEqual(CStr(Me.GetOriginalPropertyValue("CouponTypeCode")), Me.CouponTypeCodeString)) Then
                lflag2 = Me.IsOrderExistsForCoupon()
                lflag1 = Me.IsCouponAllotedToCustomer()
            End If

            OrderExistsForCouponIssue.Assert(lflag2, Me)
            CouponAllotedToCustomerIssue.Assert(lflag1, Me)
            ' The expiration rule is reset to SPECIFIC_DATE when the coupon is unused or the type
            ' changed in this assignment. The assignment goes through the ExpirationRuleCode
            ' setter, so its defaults and flags are applied as well.
            If Not (lflag2 OrElse lflag1) OrElse Me.StringsEqual(Me.CouponTypeCodeString, lvalue) = False Then
                Me.ReadOnly("ExpirationRuleCode") = False
                Me.ExpirationRuleCode = Me.ExpirationRuleCode.List("SPECIFIC_DATE").ToCodeObject
            End If
            ' A GENERAL type locks the expiration rule, and that in turn drives the expiration
            ' number and date flags.
            SetReadOnlyAndRequiredOnCouponTypeCodeChange()
         End Set
    End Property

    Public Overrides Property StatusCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.StatusCode
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)

            ' A real status change stamps StatusDate with the server's current date, without the
            ' time part.
            If Not (Me.StringsEqual(MyBase.StatusCodeString, Value.Code)) Then
                MyBase.StatusCode = Value
                Me.StatusDate = [Global].App.ServerDateTime.Date
            End If
        End Set
    End Property

    Public Overrides Property Subsystem() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.Subsystem
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            ' The previous subsystem code is captured first. Product fields are cleared only when
            ' the code actually changes.
            Dim lvalue As String = MyBase.SubsystemString
            MyBase.Subsystem = Value
            ' An empty subsystem is not checked here. Validate handles the requirement instead.
            If Value.Code.Length > 0 Then InvalidSubsystemIssue.Assert(Not IsSubsystemValid, Me, SubsystemString)
            ' Products belong to a subsystem, so a new subsystem blanks the product code, parent
            ' product and type. OPEN scope is skipped because those fields are already empty and
            ' locked.
            If Me.StringsEqual(Me.CouponScopeRuleCodeString, "OPEN") = False AndAlso (Me.StringsEqual(lvalue, Value.Code) = False) Then
                Me.ProductCode = ""
                Me.ParentProduct = ""
                Me.ProductType.Code = ""
            End If
        End Set
    End Property

    Public Overrides Property ProductType() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ProductType
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)

            ' A non-empty type is stored only when the subsystem is valid; otherwise the
            ' assignment is ignored. Unlike the product fields, the type is not checked against
            ' the catalog.
            If Value.Code.Length > 0 Then
                If Me.IsSubsystemValid Then
                    MyBase.ProductType = Value
                End If
            Else
                MyBase.ProductType = Value
            End If
        End Set
    End Property

    Public Overrides Property DiscountAccount() As String
        Get
            Return MyBase.DiscountAccount
        End Get
        Set(value As String)
            Dim oldval As String
            ' The new account is stored, then reverted when a loaded coupon already has orders.
            ' Customer allotments alone do not block this change.
            If Not (Me.StringsEqual(MyBase.DiscountAccount, value)) Then
                oldval = MyBase.DiscountAccount
                MyBase.DiscountAccount = value
                If Me.ObjectState = BusinessObjectState.Fetched Then
                    'changing values in IsOrderExistsForCoupon() is not allowed
                    OrderExistsForCouponIssue.Assert(Me.IsOrderExistsForCoupon(), Me)
                    If Me.IsOrderExistsForCoupon() Then
                        'go back to previous value
                        MyBase.DiscountAccount = oldval
                        Exit Property
                    End If
                End If
            End If
        End Set
    End Property

    Public Overrides Property DeferredDiscountAccount() As String
        Get
            Return MyBase.DeferredDiscountAccount
        End Get
        Set(value As String)
            Dim oldval As String
            ' Same rollback rule as DiscountAccount, applied to the deferred account.
            If Not (Me.StringsEqual(MyBase.DeferredDiscountAccount, value)) Then
                oldval = MyBase.DeferredDiscountAccount
                MyBase.DeferredDiscountAccount = value
                If Me.ObjectState = BusinessObjectState.Fetched Then
                    'changing values in IsOrderExistsForCoupon() is not allowed
                    OrderExistsForCouponIssue.Assert(Me.IsOrderExistsForCoupon(), Me)
                    If Me.IsOrderExistsForCoupon() Then
                        'go back to previous value
                        MyBase.DeferredDiscountAccount = oldval
                        Exit Property
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the current ReadOnly flag, which the scope flag helpers maintain.
    ''' </summary>
    Public Overrides ReadOnly Property IsParentProductReadonly() As Boolean
        Get
            Dim ReturnValue As Boolean

            ReturnValue = Me.ReadOnly("ParentProduct")

            IsParentProductReadonly = ReturnValue
        End Get
    End Property

    Public Overrides ReadOnly Property IsProductCodeReadonly() As Boolean
        Get
            Dim ReturnValue As Boolean

            ReturnValue = Me.ReadOnly("ProductCode")

            IsProductCodeReadonly = ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Reports the order count cached by the usage query, not the stored property value. It returns
    ''' 0 when no orders exist. The setter writes only to the base property.
    ''' </summary>
    Public Overrides Property CouponUsed() As Long
        Get
            If Me.IsOrderExistsForCoupon() Then
                Return _CouponUsed
            Else
                Return 0
            End If
        End Get
        Set(value As Long)
            MyBase.CouponUsed = value
        End Set
    End Property

    Public Overrides Property QualifiesForFreeShippingFlag As Boolean
        Get
            Return MyBase.QualifiesForFreeShippingFlag
        End Get
        Set(value As Boolean)
            ' Turning the flag off also clears the free-shipping id through its setter, so an id
            ' never stays attached to a non-qualifying coupon.
            MyBase.QualifiesForFreeShippingFlag = value
            If Not MyBase.QualifiesForFreeShippingFlag Then
                Me.FreeShippingId = String.Empty
            End If
            SetReadOnlyAndRequiredForFreeShipping()
        End Set
    End Property

    Public Overrides Property FreeShippingId As String
        Get
            Return MyBase.FreeShippingId
        End Get
        Set(value As String)
            ' The id is stored before the lookup. FreeShippingInfo is read after that assignment;
            ' an unresolved non-empty id raises the error, and a resolved id is replaced by the id
            ' that FreeShippingInfo reports.
            MyBase.FreeShippingId = value
            GenericError.Assert(Not String.IsNullOrEmpty(MyBase.FreeShippingId) AndAlso FreeShippingInfo Is Nothing, Me, "Free Shipping Id", "Invalid Free Shipping Id.")
            If Not (FreeShippingInfo Is Nothing) Then
                MyBase.FreeShippingId = FreeShippingInfo.FreeShippingId
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The next coupon code comes from the application's ORD_COUPON numbering. The default value
    ''' rule goes through the setter, so the amount and percent flags are set as well.
    ''' </summary>
    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()

        CouponCode = [Global].App.NextNumber("ORD_COUPON", "COUPON_CODE")

        Me.ValueRuleCode = Me.ValueRuleCode.List("PERCENTAGE").ToCodeObject()
    End Sub

    ''' <summary>
    ''' All Required flags are cleared first, so that each save re-derives them from the current
    ''' scope and value rule.
    ''' </summary>
    Public Overrides Sub Validate()
        Dim lflag As Boolean = False

        Me.Required("Subsytem") = False
        Me.Required("ProductCode") = False
        Me.Required("ParentProduct") = False
        Me.Required("ProductType") = False
        Me.Required("ValueRuleCode") = False

        ' On a loaded coupon that has orders, only description, status, status date and end date
        ' may change. Any other change raises an issue and ends validation before the remaining
        ' checks, including the base validation.
        If Me.IsNewObjectFlag = False AndAlso Me.IsOrderExistsForCoupon Then
            lflag = ValidateForAllowedChanges()
            CouponNoUpdateAllowedIssue.Assert(lflag, Me)
            'if there are changes other than desc, status, end date return from here
            If lflag Then Exit Sub

            ' The If expression passes 1 when a set end date lies before the server's current date
            ' and 0 otherwise. For example, an end date of yesterday gives 1.
            InvalidEffectiveEndDateIssue.Assert(If(Me.EffectiveEndDate <> Date.MinValue AndAlso Me.EffectiveEndDate < [Global].App.ServerDateTime.Date, 1, 0), Me)
        End If

        ' For every scope except OPEN, a subsystem is required. The Select then requires the one
        ' field that the scope narrows on, but only while that field is empty.
        If Not Me.StringsEqual(Me.CouponScopeRuleCodeString, "OPEN") Then

            If Me.SubsystemString.Length = 0 Then
                Me.Required("Subsytem") = True
            End If

            Select Case Me.CouponScopeRuleCodeString
                Case "PRODUCT"
                    If Me.ProductCode.Length = 0 Then
                        Me.Required("ProductCode") = True
                    End If
                Case "PRODUCT_TYPE"
                    If Me.ProductTypeString.Length = 0 Then
                        Me.Required("ProductType") = True
                    End If
                Case "PARENT_PRODUCT"
                    If Me.ParentProduct.Length = 0 Then
                        Me.Required("ParentProduct") = True
                    End If
            End Select

        End If

        ' A zero value under the active rule marks ValueRuleCode as required. For example,
        ' PERCENTAGE with ValuePercent 0 sets the flag.
        If Me.StringsEqual(Me.ValueRuleCodeString, "PERCENTAGE") AndAlso Me.ValuePercent = Decimal.Zero Then
            Me.Required("ValueRuleCode") = True
        End If

        If Me.StringsEqual(Me.ValueRuleCodeString, "AMOUNT") AndAlso Me.ValueAmount = Decimal.Zero Then
            Me.Required("ValueRuleCode") = True
        End If

        ' An empty account is accepted. A non-empty discount account must be an active account in
        ' class R or X, and a deferred account must be an active account in class R, L or E.
        InvalidDiscountAccountIssue.Assert(If(String.IsNullOrEmpty(MyBase.DiscountAccount) OrElse Me.IsDiscountAccountExists("'R','X'", Me.DiscountAccount), 0, 1), Me)
        InvalidDeferredDiscountAccountIssue.Assert(If(String.IsNullOrEmpty(MyBase.DeferredDiscountAccount) OrElse Me.IsDiscountAccountExists("'R','L','E'", Me.DeferredDiscountAccount), 0, 1), Me)

        ' The free-shipping check below fails when a linked rule exists and the rule does not
        ' require a coupon, or starts after the coupon's begin date, or has an end date before
        ' that begin date. Example: a rule valid from next week fails for a coupon that begins
        ' today.
        MyBase.Validate()

        'free shipping id is valid.

        GenericError.Assert(If(Not String.IsNullOrEmpty(MyBase.FreeShippingId) AndAlso Not FreeShippingInfo Is Nothing AndAlso
            (Not FreeShippingInfo.CouponOnlyFlag OrElse Me.EffectiveBeginDate < FreeShippingInfo.ValidFromDate OrElse (FreeShippingInfo.ValidToDate <> Date.MinValue AndAlso Me.EffectiveBeginDate > FreeShippingInfo.ValidToDate)), 1, 0), Me, "FreeShippingId", "The free-shipping rule is not valid for this coupon. " +
            "Either the dates on free-shipping rule conflict with the coupon effective begin date or the free-shipping rule is not defined to require a coupon.")

        ' Free shipping is accepted only when the order scope is ORDER, compared without regard to
        ' case.
        GenericError.Assert(If(Me.QualifiesForFreeShippingFlag AndAlso Not String.Equals(Me.OrderScopeRuleCodeString, "ORDER", StringComparison.InvariantCultureIgnoreCase), 1, 0), Me, "OrderScopeRuleCode", "Free shipping is only allowed on order-level coupons.")

    End Sub

    ''' <summary>
    ''' Returns True at the first changed value property outside the allowed set.
    ''' </summary>
    Private Function ValidateForAllowedChanges() As Boolean
        Dim lvalueprop As CALNENIX.API.Core.IValuePropertyInfo
        Dim lflag As Boolean = False

        For Each lvalueprop In Me.Schema.ValueProperties
            If Not StringInArr(lvalueprop.Name, New String() {"Description", "StatusCode", "StatusDate", "EffectiveEndDate"}) Then
                ' The begin date is compared by date part against its loaded value, so a change of
                ' time only is allowed. A MinValue begin date is not counted as a change.
                If Me.StringsEqual(lvalueprop.Name, "EffectiveBeginDate") AndAlso Me.EffectiveBeginDate <> Date.MinValue AndAlso Me.EffectiveBeginDate.Date <> CDate(Me.GetOriginalPropertyValue("EffectiveBeginDate").Date) Then
                    lflag = True
                    Exit For
                End If
                ' Every other property relies on the schema's own changed flag.
                If Me.StringsEqual(lvalueprop.Name, "EffectiveBeginDate") = False AndAlso lvalueprop.ValueChanged Then
                    lflag = True
                    Exit For
                End If
            End If
        Next

        Return lflag
    End Function

    ''' <summary>
    ''' Checks that an active general-ledger account exists in the given account classes. Single
    ''' quotes in the organisation id and the account are doubled so that they stay inside the
    ''' string literals. The class list is inserted as given, so callers pass it already quoted, for
    ''' example 'R','X'.
    ''' </summary>
    Private Function IsDiscountAccountExists(ByVal strAccountClassCode As String, ByVal strAccount As String) As Boolean
        Dim ldataSet As DataSet
        Dim lrequestSet As New RequestSet
        Dim lsimpleReq As SimpleRequest
        Dim lstrSQL As New StringBuilder

        With lstrSQL
            .Append("SELECT 1 FROM FGL_ACCOUNT_MASTER WITH (NOLOCK) WHERE")
            .AppendFormat(" ORG_ID ='{0}'", Replace(OrganizationId, "'", "''"))
            .AppendFormat(" AND ACCOUNT ='{0}' AND ACTIVE_FLAG = 'Y'", Replace(strAccount, "'", "''"))
            .AppendFormat(" AND ACCOUNT_CLASS_CODE IN ({0})", (strAccountClassCode))
        End With

        lsimpleReq = New SimpleRequest("IsDiscountAccountExists", lstrSQL.ToString, Nothing)
        lrequestSet.Add(lsimpleReq)
        ldataSet = [Global].GetDataSet(lrequestSet)

        ' A missing data set, an empty data set or a data set with no rows all count as "account
        ' not found".
        If Not ldataSet Is Nothing AndAlso ldataSet.Tables.Count > 0 Then
            If ldataSet.Tables(0).Rows.Count > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' set readonly and required properties when changes are made to the value CouponTypeCode
    ''' </summary>
    ''' <remarks>
    '''  Note that we do not raise errors on the ReadOnly & Required properties itself, but on the individual properties that can change these properties.
    ''' </remarks>
    Private Sub SetReadOnlyAndRequiredOnCouponTypeCodeChange()
        ' GENERAL coupons get their expiration from the coupon end date, so the rule is locked.
        ' The dependent flags are refreshed right after.
        Me.ReadOnly("ExpirationRuleCode") = Me.StringsEqual(Me.CouponTypeCodeString, "GENERAL")
        SetReadOnlyAndRequiredOnExpirationRuleCodeChange()
    End Sub

    ''' <summary>
    ''' set readonly and required properties when changes are made to the value ExpirationRuleCode
    ''' </summary>
    ''' <remarks>
    '''  Note that we do not raise errors on the ReadOnly & Required properties itself, but on the individual properties that can change these properties.
    ''' </remarks>
    Private Sub SetReadOnlyAndRequiredOnExpirationRuleCodeChange()
        ' Under SPECIFIC_DATE the expiration number is locked and optional. Under any other rule
        ' it is required and the customer date is locked.
        Me.Required("ExpirationNumber") = Not Me.StringsEqual(Me.ExpirationRuleCodeString, "SPECIFIC_DATE")
        Me.ReadOnly("ExpirationNumber") = Me.StringsEqual(Me.ExpirationRuleCodeString, "SPECIFIC_DATE")

        ' A fixed customer date is required only for non-GENERAL coupons with the SPECIFIC_DATE
        ' rule.
        Me.Required("CustomerExpirationDate") = Not Me.StringsEqual(Me.CouponTypeCodeString, "GENERAL") AndAlso Me.StringsEqual(Me.ExpirationRuleCodeString, "SPECIFIC_DATE")

        Me.ReadOnly("CustomerExpirationDate") = Not Me.StringsEqual(Me.ExpirationRuleCodeString, "SPECIFIC_DATE")
    End Sub

    ''' <summary>
    ''' After the base builds the row, the flags, the cached scope and the default expiration date
    ''' are set so that the row matches its codes.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        SetReadOnlyAndRequiredOnCouponTypeCodeChange()
        SetReadOnlyOnCouponScopeRuleCodeChange()
        _OrderScopeRuleCode = MyBase.OrderScopeRuleCodeString
        SetDefaultExpirationDate()
        SetReadOnlyAndRequiredForFreeShipping()
    End Sub

    ''' <summary>
    ''' After a fill, the flags and the cached scope are synced from the loaded values. Unlike
    ''' BuildRow, this does not reapply the default expiration date, so the loaded date is kept.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetReadOnlyAndRequiredOnCouponTypeCodeChange()
        SetReadOnlyOnCouponScopeRuleCodeChange()
        SetReadOnlyAndRequiredForFreeShipping()
        _OrderScopeRuleCode = MyBase.OrderScopeRuleCodeString
    End Sub

#End Region

#End Region

End Class

End Namespace
#End Region
