Imports System.Runtime.Serialization
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports System.Text
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ApplicationInfo
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace InventoriedProductInfo

    '''<summary>
    ''' Inherits generated class and adds base class custom code.
    '''</summary>
    <Serializable()> _
    Public Class InventoryProduct
        Inherits CALNENIX.API.Generated.InventoriedProductInfo.InventoryProduct

        ''' <summary>
        ''' Cost method codes compared against CostMethodCodeString. Any code other than these two
        ''' is handled like MANUAL by the property setters and by GetNewAverageCost2, but like
        ''' AVERAGE by GetNewAverageCost3.
        ''' </summary>
        Protected Const AVG_COST_METHOD As String = "AVERAGE"
        Protected Const MANUAL_COST_METHOD As String = "MANUAL"
        ''' <summary>
        ''' ACTIVE_STATUS filters order lines by LineStatusCode in CreateBackOrders;
        ''' INDIVIDUAL_PROD_TYPE is the only product type IsValidForTransaction accepts.
        ''' </summary>
        Protected Const ACTIVE_STATUS As String = "A"
        Protected Const INDIVIDUAL_PROD_TYPE As String = "I"
        ''' <summary>
        ''' Detail touched by the last AdjustInventory or ValidateInventory call, or by a
        ''' TransferInventory that went ahead despite a backorder warning. It is paired with
        ''' mlngQty, the signed quantity, and GetCommands reads both to decide on a backorder
        ''' request before resetting them to Nothing and 0.
        ''' </summary>
        Private oAdjustedInvDetail As IInventoryProductDetail
        Private mlngQty As Long
        ''' <summary>
        ''' Unrounded new average cost and the on-books total set by the last UpdateTransaction or
        ''' ValidateInventory. The New* properties expose them, and the receive and adjust paths
        ''' copy mdecNewAverageCost into the product's own cost.
        ''' </summary>
        Private mdecNewAverageCost As Decimal
        Private mlngNewTotalInventoryQuantity As Long
        ''' <summary>
        ''' Lazily built list behind AdjustmentCodeList; it stays Nothing until the application code
        ''' cache returns a list.
        ''' </summary>
        Private _oAdjusustmentList As ICodeList
        ''' <summary>
        ''' Commands for the transactions created by the last receive, adjust or transfer.
        ''' GetCommands appends them to the save request once and then sets this back to Nothing.
        ''' </summary>
        Private _InvTxnRequestSet As IRequestSet = Nothing

#Region " Enumerations "
        ''' <summary>
        ''' Selects per-operation behaviour. Transfer stops GetInvDetailsToUpdate from creating a
        ''' missing detail, Adjustment makes UpdateInventoryDetail also add to AdjustedQuantity, and
        ''' UpdateTransaction maps Adjustment, Receipt, TransferIn and TransferOut to transaction
        ''' type codes. Transfer has no transaction code of its own.
        ''' </summary>
        Private Enum TransactionType
            Adjustment
            Receipt
            Transfer
            TransferIn
            TransferOut
        End Enum
#End Region

#Region " Constructors - Standard "
        ''' <summary>
        ''' Deserialization constructor; the serialized state is handed straight to the generated
        ''' base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, _
                             ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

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
#End Region
#Region " Exposed Properties "


#Region " Exposed Property Overrides - Override from Generated "
        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal Value As Long)
                MyBase.ProductId = Value

                ' Every ProductId change re-applies the product-type field rules; OnProductChange
                ' returns at once while Product is still Nothing.
                OnProductChange()

            End Set
        End Property

        Public Overrides Property AllowBackordersFlag() As Boolean
            Get
                Return MyBase.AllowBackordersFlag
            End Get
            Set(ByVal Value As Boolean)
                Dim blnValidAllowBackorderStatus As Boolean = True
                Dim OldValue As Boolean
                OldValue = MyBase.AllowBackordersFlag

                MyBase.AllowBackordersFlag = Value
                ' Only a switch from False to True is checked. A product whose status code is "D"
                ' therefore keeps an existing True value and can still be switched off.
                If Value AndAlso Not OldValue Then
                    If Utilities.StringsEqual(Me.Product.ProductStatusCodeString, "D") Then
                        blnValidAllowBackorderStatus = False
                    End If
                End If

                ' The base value has already been written, so on failure the old value is put back
                ' right after the issue is asserted. The Assert receives the failure condition,
                ' which is True only when a switch-on was rejected.
                InvalidAllowBackorderFlagIssue.Assert(Not blnValidAllowBackorderStatus, Me)

                If Not blnValidAllowBackorderStatus Then
                    MyBase.AllowBackordersFlag = OldValue
                    Exit Property
                End If

            End Set
        End Property

        Public Overrides Property InventoriedFlag() As Boolean
            Get
                Return MyBase.InventoriedFlag
            End Get
            Set(ByVal value As Boolean)

                If Me.Product.ProductTypeCodeString = "S" Then   'Product type change to S in the middle session then allow to be update-able!!
                    Me.ReadOnly("InventoriedFlag") = False 'If not so then we cann't set value to false 
                    MyBase.InventoriedFlag = False
                Else
                    MyBase.InventoriedFlag = value
                End If

                ' The test uses the incoming value, not the stored one. For an "S" product set to
                ' True, the stored flag becomes False but accounts are not cleared, while
                ' SetRequiredFields reads the stored False and locks the cost fields.
                If value = False Then
                    ClearAccounts()
                End If
                SetRequiredFields(InventoriedFlag)
            End Set
        End Property
        Public Overrides Property CostMethodCode() As ICode
            Get
                Return MyBase.CostMethodCode
            End Get
            Set(ByVal Value As ICode)

                ' Value.Code is read before anything else, so passing Nothing fails here instead
                ' of clearing the code.
                Dim oCodeString As String = Value.Code

                ' When inventoried, the code object is replaced; otherwise only the Code text of
                ' the existing object is overwritten and the same object stays attached.
                If Me.InventoriedFlag Then
                    MyBase.CostMethodCode = Value
                Else
                    'mimic the behaviour of a combo box.
                    'grid will trigger change even if you attempt to change from blank back 
                    'to blank.
                    MyBase.CostMethodCode.Code = oCodeString
                End If

                'Check for Average for Read-only
                If String.Equals(MyBase.CostMethodCodeString, AVG_COST_METHOD) Then
                    'avg
                    Me.Required("AverageUnitCost") = False
                    ' Under AVERAGE the cost is produced by receipts and adjustments, so the field
                    ' is unlocked only for other methods. This overrides whatever
                    ' SetRequiredFields last set for AverageUnitCost until SetRequiredFields runs
                    ' again.
                    Me.ReadOnly("AverageUnitCost") = True
                Else
                    Me.Required("AverageUnitCost") = True
                    Me.ReadOnly("AverageUnitCost") = False
                End If

            End Set
        End Property

        Public Overrides Property AverageUnitCost() As Decimal
            Get
                Return MyBase.AverageUnitCost
            End Get
            Set(ByVal value As Decimal)

                'TFS 8225 prevent cogs adjustments on 5-decimal level display
                Dim decValue As Decimal = value

                ' Inventoried products with a non-AVERAGE method keep a five-decimal
                ' AverageUnitCostExtended and display it at two decimals: 3.456789 is stored as
                ' 3.45679 and shown as 3.46. Every other product stores the value as given and
                ' leaves AverageUnitCostExtended untouched.
                If InventoriedFlag And Not (CostMethodCodeString = AVG_COST_METHOD) Then

                    MyBase.AverageUnitCostExtended = Math.Round(value, 5) 'Will create an adjustment for penny rounding in isustrial case
                    MyBase.AverageUnitCost = Math.Round(AverageUnitCostExtended, 2)  'Display the rounded 2-decimal level value

                Else ' TFS 8208: whether or not it can actually be changed

                    MyBase.AverageUnitCost = decValue

                End If

            End Set
        End Property

        Public Overrides Property VendorMasterCustomer() As String
            Get
                Return MyBase.VendorMasterCustomer
            End Get
            Set(ByVal Value As String)
                ' The VendorInfo child is marked unfilled only on a real change, so it is not
                ' taken as already filled for the previous vendor.
                If VendorMasterCustomer <> Value Then
                    If Me.Children("VendorInfo") IsNot Nothing Then
                        Me.Children("VendorInfo").IsFilled = False
                    End If
                End If

                MyBase.VendorMasterCustomer = Value

            End Set
        End Property
        Public Overrides Property VendorSubCustomer() As Integer
            Get
                Return MyBase.VendorSubCustomer
            End Get
            Set(ByVal Value As Integer)
                ' Same rule as VendorMasterCustomer: any change of sub customer number marks the
                ' VendorInfo child unfilled.
                If VendorSubCustomer <> Value Then
                    If Me.Children("VendorInfo") IsNot Nothing Then
                        Me.Children("VendorInfo").IsFilled = False
                    End If
                End If

                MyBase.VendorSubCustomer = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True if the product is an individual product that has not expired and is inventoried.
        ''' Requires Product to be set first.
        ''' </summary>
        Public Overrides ReadOnly Property IsValidForTransaction() As Boolean
            Get
                ' An ExpirationDate equal to Nothing is the Date default, so an unset expiration
                ' counts as never expiring. Otherwise it must be later than today's server date,
                ' which means a product whose expiration date is today is already rejected.
                If Me.Product IsNot Nothing AndAlso Me.Product.ProductTypeCodeString = INDIVIDUAL_PROD_TYPE Then
                    If Me.Product.ExpirationDate > [Global].App.ServerDateTime.Date _
                                OrElse Me.Product.ExpirationDate = Nothing Then

                        If Me.InventoriedFlag Then
                            Return True
                        End If
                    End If
                End If

                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property AdjustmentCodeList() As ICodeList
            Get

                Dim oAppCodes As IApplicationCodes
                Dim oAppCode As IApplicationCode
                ' Built once per object from the cached INV/ADJUSTMENT application codes. A
                ' repeated code is skipped, so its first description wins. If the cache returns
                ' Nothing, the field stays Nothing and the lookup is repeated on the next read.
                If _oAdjusustmentList Is Nothing Then
                    oAppCodes = Nothing
                    oAppCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("INV", "ADJUSTMENT")
                    If oAppCodes IsNot Nothing Then
                        _oAdjusustmentList = New CodeList
                        For Each oAppCode In oAppCodes
                            If _oAdjusustmentList.Contains(oAppCode.Code) = False Then
                                _oAdjusustmentList.Add(oAppCode.Code, oAppCode.Description)
                            End If
                        Next

                    End If
                End If
                Return _oAdjusustmentList
            End Get
        End Property
        Public Overrides Property AverageUnitCostExtended() As Decimal
            Get
                Return MyBase.AverageUnitCostExtended
            End Get
            Set(ByVal Value As Decimal)

                ' Extended cost keeps five decimals and the displayed AverageUnitCost is derived
                ' from it at two, so 1.234567 becomes 1.23457 and 1.23. Unlike the AverageUnitCost
                ' setter, this path applies whatever the cost method or inventoried flag.
                MyBase.AverageUnitCostExtended = Math.Round(Value, 5) 'Will create an adjustment for penny rounding in isustrial case

                MyBase.AverageUnitCost = Math.Round(MyBase.AverageUnitCostExtended, 2)  'Display the rounded 2-decimal level value
            End Set
        End Property
        ''' <summary>
        ''' Cost calculations use this five-decimal figure, whereas GetCurrentAverageCost returns
        ''' the two-decimal AverageUnitCost.
        ''' </summary>
        Public Overrides Function GetCurrentAverageUnitCostExtended() As Decimal
            Return Me.AverageUnitCostExtended
        End Function

        Public Overrides Property PreorderAvailableDate() As Date
            Get
                Return MyBase.PreorderAvailableDate
            End Get
            Set(ByVal value As Date)
                ' For a non-inventoried product the passed value is ignored and the product's
                ' AvailableDate is stored instead, the same date ClearAccounts sets.
                If MyBase.InventoriedFlag = True Then
                    MyBase.PreorderAvailableDate = value
                Else
                    MyBase.PreorderAvailableDate = Me.Product.AvailableDate
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property IsPreOrder() As Boolean
            Get
                ' All four conditions must hold: inventoried, preorder date after the product's
                ' AvailableDate, preorder date still in the future by server time, and no
                ' available stock. TotalAvailableQuantity counts inactive and POS details too, so
                ' one available unit in any detail ends the preorder state.
                If Me.InventoriedFlag = True AndAlso Me.PreorderAvailableDate > Me.Product.AvailableDate AndAlso Me.PreorderAvailableDate > [Global].ServerDateTime AndAlso Me.TotalAvailableQuantity = 0 Then
                    Return True
                End If

                Return False
            End Get
        End Property
        ''' <summary>
        ''' Returns the total quantity avaialable in POS
        ''' </summary>
        Public Overrides ReadOnly Property POSQuantity() As Long
            Get
                ' POS totals count only details that are active, not deleted, have a nonzero
                ' PrioritySeq and sit in a warehouse whose PosFlag is set.
                Return GetPOSTotalFromInventoryProductDetails("AvailableQuantity")
            End Get
        End Property
        Public Overrides ReadOnly Property POSBackorderedQuantity() As Long
            Get
                Return GetPOSTotalFromInventoryProductDetails("BackorderedQuantity")
            End Get
        End Property

        Public Overrides ReadOnly Property TotalAvailableQuantityExceptPOS() As Long
            Get
                ' Except-POS totals also drop inactive details, so they do not add up with the POS
                ' totals to the plain totals. A detail with PrioritySeq 0 is left out of both the
                ' POS and the except-POS figures.
                Return GetTotalFromInventoryProductDetails("AvailableQuantity", True, True)
            End Get
        End Property
        Public Overrides ReadOnly Property TotalBackorderedQuantityExceptPOS() As Long
            Get
                Return GetTotalFromInventoryProductDetails("BackorderedQuantity", True, True)
            End Get
        End Property

        Public Overrides ReadOnly Property TotalAvailableQuantity() As Long
            Get
                ' Plain totals include inactive and POS details and skip only rows marked deleted.
                Return GetTotalFromInventoryProductDetails("AvailableQuantity")
            End Get
        End Property

        Public Overrides ReadOnly Property TotalBackorderedQuantity() As Long
            Get
                Return GetTotalFromInventoryProductDetails("BackorderedQuantity")
            End Get
        End Property

        Public Overrides ReadOnly Property TotalCommittedQtyWithNoPackingSlip() As Long
            Get
                Return GetTotalFromInventoryProductDetails("CommittedQtyWithNoPackingSlip")
            End Get
        End Property

        Public Overrides ReadOnly Property TotalCommittedQtyWithPackingSlip() As Long
            Get
                Return GetTotalFromInventoryProductDetails("CommittedQtyWithPackingSlip")
            End Get
        End Property

        Public Overrides ReadOnly Property TotalInventoryValue() As Decimal
            Get
                ' Values available stock, not on-books stock, at the five-decimal cost: 7
                ' available at 1.23456 gives 8.64192, rounded to 8.64.
                Return Math.Round(CDec(GetTotalFromInventoryProductDetails("AvailableQuantity")) * Me.GetCurrentAverageUnitCostExtended(), 2)
            End Get
        End Property

        Public Overrides ReadOnly Property TotalOnBooksQuantity() As Long
            Get
                Return GetTotalFromInventoryProductDetails("OnBooksQuantity")
            End Get
        End Property

        Public Overrides ReadOnly Property TotalOnShelfQuantity() As Long
            Get
                Return GetTotalFromInventoryProductDetails("OnShelfQuantity")
            End Get
        End Property

        Public Overrides ReadOnly Property TotalCommittedQty() As Long
            Get
                ' Sum of both commitment totals, each taken over every non-deleted detail
                ' including inactive ones.
                Return Me.TotalCommittedQtyWithPackingSlip + Me.TotalCommittedQtyWithNoPackingSlip
            End Get
        End Property

        Public Overrides Function GetCurrentTotalInventoryValue() As Decimal
            ' Uses on-books quantity over all non-deleted details, including inactive ones, at the
            ' five-decimal cost; e.g. 12 on books at 3.33333 gives 40.00.
            Return Math.Round(Me.GetCurrentAverageUnitCostExtended * Me.GetCurrentTotalInventoryQuantity, 2)
        End Function
        ''' <summary>
        ''' After a transaction this is the on-books total including it. After ValidateInventory it
        ''' is the current total plus the requested quantity, a preview taken before anything
        ''' changes.
        ''' </summary>
        Public Overrides ReadOnly Property NewTotalInventoryQuantity() As Long
            Get
                Return mlngNewTotalInventoryQuantity

            End Get
        End Property
        Public Overrides ReadOnly Property NewTotalInventoryValue() As Decimal
            Get
                ' Multiplies by the unrounded average before rounding: 15 units at 2.333333 give
                ' 35.00, whereas 15 times the displayed 2.33 would give 34.95.
                Return Math.Round(CDec(mlngNewTotalInventoryQuantity * mdecNewAverageCost), 2)
            End Get
        End Property
        Public Overrides ReadOnly Property NewAverageCost() As Decimal
            Get
                ' Rounded only for display; the unrounded value stays in mdecNewAverageCost for
                ' other calculations.
                Return Math.Round(mdecNewAverageCost, 2)
            End Get
        End Property
        Public Overrides ReadOnly Property TotalInventoryValueOnBooks() As Decimal
            Get
                Return Me.GetCurrentTotalInventoryValue
            End Get
        End Property
#End Region

#End Region

#Region " Functions - Non Business Logic "

        Private Sub OnProductChange()
            ' Runs from the ProductId setter and from BuildRow. Without a Product no field rules
            ' can be decided, so nothing is set.
            If Me.Product Is Nothing Then Exit Sub

            ' Product type "S" is treated as standing. Such products lose their inventory settings
            ' and have those fields locked.
            Dim blnIsStanding As Boolean = Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "S")

            If blnIsStanding Then
                ' Fields are unlocked before being cleared or zeroed so the writes are not
                ' blocked; SetStandingOrderReadOnly locks them again at the end.
                Me.ReadOnly("ReorderLevel") = False
                Me.ReadOnly("ReorderQuantity") = False
                Me.ReadOnly("UnitWeight") = False

                Me.SetNull("CogsAccount")
                Me.SetNull("CostDate")
                Me.SetNull("CostMethodCode")
                Me.SetNull("InventoryAccount")
                Me.ReorderLevel = 0
                Me.ReorderQuantity = 0
                Me.SetNull("VendorMasterCustomer")
                Me.SetNull("VendorSubCustomer")
                Me.UnitWeight = 0
            End If
            ' Both flags are unlocked first because an earlier call may have locked them. They are
            ' then set through their own setters: InventoriedFlag applies SetRequiredFields and,
            ' when False, ClearAccounts, while AllowBackordersFlag runs its status check, which
            ' can restore the old value.
            Me.ReadOnly("AllowBackordersFlag") = False
            Me.ReadOnly("InventoriedFlag") = False
            Me.InventoriedFlag = Not blnIsStanding
            Me.AllowBackordersFlag = Not blnIsStanding
            ' Standing products end with the whole group locked; every other type ends with it
            ' unlocked.
            SetStandingOrderReadOnly(blnIsStanding)

        End Sub

        ''' <summary>
        ''' Locks or unlocks the inventory setup fields as a group without changing their values.
        ''' </summary>
        Private Sub SetStandingOrderReadOnly(ByVal IsReadOnly As Boolean)
            Me.ReadOnly("AllowBackordersFlag") = IsReadOnly
            Me.ReadOnly("InventoriedFlag") = IsReadOnly
            Me.ReadOnly("AllowBackordersFlag") = IsReadOnly
            Me.ReadOnly("CogsAccount") = IsReadOnly
            Me.ReadOnly("CostDate") = IsReadOnly
            Me.ReadOnly("CostMethodCode") = IsReadOnly
            Me.ReadOnly("InventoryAccount") = IsReadOnly
            Me.ReadOnly("ReorderLevel") = IsReadOnly
            Me.ReadOnly("ReorderQuantity") = IsReadOnly
            Me.ReadOnly("VendorMasterCustomer") = IsReadOnly
            Me.ReadOnly("VendorSubCustomer") = IsReadOnly
            Me.ReadOnly("UnitWeight") = IsReadOnly
        End Sub

        Private Sub ValidateVendor()
            ' Deleted or pending-delete objects get no vendor check.
            If Me.ObjectState = Enumerations.BusinessObjectState.Deleted Then Exit Sub
            If Me.ObjectState = Enumerations.BusinessObjectState.PendingDelete Then Exit Sub

            ' A blank vendor (empty master id and sub id 0) or a loaded VendorInfo passes False to
            ' the Assert. Only a vendor id with no VendorInfo passes True.
            If (Me.VendorMasterCustomer.Length = 0 AndAlso Me.VendorSubCustomer = 0) OrElse Me.VendorInfo IsNot Nothing Then
                ValidationIssues.Assert(False, New InvalidVendorIssue(Me))
            Else
                ValidationIssues.Assert(True, New InvalidVendorIssue(Me))
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Ties the inventory setup fields to the flag. Accounts, cost method and AverageUnitCost
        ''' become required and editable together, CostDate only changes its required state, and
        ''' PreorderAvailableDate only changes its read-only state. The AVERAGE rule for
        ''' AverageUnitCost must be applied after this call to take effect, as OnFillComplete does.
        ''' </summary>
        Private Sub SetRequiredFields(ByVal PropertyRequired As Boolean)

            MyBase.Required("CogsAccount") = PropertyRequired
            MyBase.Required("InventoryAccount") = PropertyRequired
            MyBase.ReadOnly("CogsAccount") = Not PropertyRequired
            MyBase.ReadOnly("InventoryAccount") = Not PropertyRequired
            MyBase.Required("CostMethodCode") = PropertyRequired
            MyBase.ReadOnly("CostMethodCode") = Not PropertyRequired
            MyBase.Required("AverageUnitCost") = PropertyRequired
            MyBase.ReadOnly("AverageUnitCost") = Not PropertyRequired
            MyBase.Required("CostDate") = PropertyRequired
            MyBase.ReadOnly("PreorderAvailableDate") = Not PropertyRequired
        End Sub

        Private Sub ClearAccounts()
            ' Each account is cleared only when it holds a value. It is unlocked first when
            ' CanWrite refuses and is left unlocked, because in the InventoriedFlag setter
            ' SetRequiredFields runs next and sets read-only again.
            If Not String.IsNullOrEmpty(Me.CogsAccountString) Then
                If Not Me.CanWrite("CogsAccount") Then
                    MyBase.ReadOnly("CogsAccount") = False
                End If
                CogsAccount = New Code
            End If
            If Not String.IsNullOrEmpty(Me.InventoryAccountString) Then
                If Not Me.CanWrite("InventoryAccount") Then
                    MyBase.ReadOnly("InventoryAccount") = False
                End If

                InventoryAccount = New Code
            End If
            ' The preorder date falls back to the product's AvailableDate, the same value the
            ' PreorderAvailableDate setter stores for non-inventoried products.
            PreorderAvailableDate = MyBase.Product.AvailableDate
        End Sub


        ''' <summary>
        ''' Adds the signed Quantity to on-books, on-shelf and available quantity alike, so a
        ''' receipt of 5 raises all three by 5 and a transfer-out of 5 lowers all three by 5. Each
        ''' field's read-only state is saved, cleared for the write and put back, and
        ''' CanSkipUpdateCheck stays True while the writes happen. Only adjustments also add to
        ''' AdjustedQuantity.
        ''' </summary>
        Private Sub UpdateInventoryDetail(ByVal InvDetail As IInventoryProductDetail, ByVal Type As TransactionType, ByVal Quantity As Long)

            With InvDetail
                'Do not run any validation. This should not happen because we validate that inventory can be
                'updated.
                .CanSkipUpdateCheck = True

                Dim blnReadOnly As Boolean = .ReadOnly("OnBooksQuantity")
                .ReadOnly("OnBooksQuantity") = False
                .OnBooksQuantity += Quantity
                .ReadOnly("OnBooksQuantity") = blnReadOnly

                blnReadOnly = .ReadOnly("OnShelfQuantity")
                .ReadOnly("OnShelfQuantity") = False
                .OnShelfQuantity += Quantity
                .ReadOnly("OnShelfQuantity") = blnReadOnly

                blnReadOnly = .ReadOnly("AvailableQuantity")
                .ReadOnly("AvailableQuantity") = False
                .AvailableQuantity += Quantity
                .ReadOnly("AvailableQuantity") = blnReadOnly

                .CanSkipUpdateCheck = False

                'set the adjusment quantity
                If Type = TransactionType.Adjustment Then .AdjustedQuantity += Quantity

            End With

        End Sub

        ''' <summary>
        ''' Looks up the product's warehouse record by id and returns the first match, or Nothing
        ''' when none is found; callers turn Nothing into an invalid-warehouse issue.
        ''' </summary>
        Public Function GetWarehouseInfo(ByVal Warehouse As String) As IProductWarehouse

            Dim oWarehouses As IProductWarehouses = Me.GetCollection(NamespaceEnum.ProductInfo, "ProductWarehouses")
            With oWarehouses
                .Filter.Add("WarehouseId", Warehouse)
                .Fill()
                If .Count > 0 Then
                    Return oWarehouses(0)
                End If
            End With
            Return Nothing

        End Function

        ''' <summary>
        ''' Finds the detail for a warehouse/bin pair. When none exists and the type is not
        ''' Transfer, a new detail is created with PrioritySeq 1 and added to Details, so it counts
        ''' in both POS and except-POS totals. For Transfer a missing detail returns Nothing, which
        ''' TransferInventory reports as BinNotAssignedToThisProductInfo.
        ''' </summary>
        Private Function GetInvDetailsToUpdate(ByVal Warehouse As String, ByVal BinLocation As String, ByVal Type As TransactionType) As IInventoryProductDetail
            Dim oInvDetail As IInventoryProductDetail
            Dim oFilter As New System.Collections.Specialized.ListDictionary
            With oFilter
                .Add("WarehouseId", Warehouse)
                .Add("BinLocation", BinLocation)
            End With

            'find the detail object
            oInvDetail = Me.Details.FindObject(oFilter)
            If oInvDetail Is Nothing AndAlso Not Type = TransactionType.Transfer Then
                'create a new one
                oInvDetail = Me.Details.CreateNew
                With oInvDetail
                    ' Keys are written with CanSkipUpdateCheck True, as in UpdateInventoryDetail,
                    ' and the flag is turned off again before the detail is added.
                    .CanSkipUpdateCheck = True
                    .WarehouseId = Warehouse
                    .BinLocation = BinLocation
                    .PrioritySeq = 1
                    .CanSkipUpdateCheck = False
                End With
                Me.Details.Add(oInvDetail)
            End If

            Return oInvDetail

        End Function


#Region "Validate Related Functions"

        ''' <summary>
        ''' Checks for valid Adjustment Type code
        ''' </summary>
        ''' <param name="AdjustmentType"></param>
        ''' <returns></returns>
        Private Function IsAdjustmentTypeValid(ByVal AdjustmentType As String) As Boolean

            ' Nothing or empty is invalid. Otherwise the code must exist among the cached
            ' INV/ADJUSTMENT application codes, the same source as AdjustmentCodeList.
            If String.IsNullOrEmpty(AdjustmentType) Then
                Return False
            Else
                If CachedApplicationData.ApplicationDataCache.ApplicationCode("INV", "ADJUSTMENT", AdjustmentType) Is Nothing Then
                    Return False
                End If
            End If

            Return True

        End Function

        ''' <summary>
        ''' Fills a new transaction from this product and the given values, and records the
        ''' resulting average cost. The caller must already have changed the detail through
        ''' UpdateInventoryDetail: the on-books total read first includes Quantity, so
        ''' CurrentTotalInventoryQuantity is that total less Quantity. For example, with 10 on books
        ''' and a receipt of 5 the total reads 15 and the current total is 10.
        ''' </summary>
        Private Sub UpdateTransaction(ByVal Txn As IInventoryTransaction, _
                ByVal TxnType As TransactionType, _
                ByVal Warehouse As String, _
                ByVal BinLocation As String, _
                ByVal TxnDate As Date, _
                ByVal Quantity As Long, _
                Optional ByVal UnitCost As Decimal = 0, _
                Optional ByVal VendorMastCustID As String = Nothing, _
                Optional ByVal VendorSubCustID As Integer = 0, _
                Optional ByVal ShippedBy As String = Nothing, _
                Optional ByVal PONumber As String = Nothing, _
                Optional ByVal VendorReference As String = Nothing, _
                Optional ByVal Comments As String = Nothing, _
                Optional ByVal AdjustmentType As String = Nothing, _
                                            Optional ByVal NewAverageCost As Decimal = 0 _
                                            )

            Dim oOrgUnit As IApplicationOrganizationUnit = Nothing

            ' Also kept as the new total, so NewTotalInventoryQuantity reports the on-books total
            ' after this transaction.
            mlngNewTotalInventoryQuantity = Me.GetCurrentTotalInventoryQuantity()

            With Txn
                'Set common fields with the passed in info
                .ProductId = ProductId
                .ParentProduct = Product.ParentProduct
                .ProductCode = Product.ProductCode
                .WarehouseId = Warehouse
                .BinLocation = BinLocation
                .TransactionDate = TxnDate
                .TransactionQuantity = Quantity
                .UnitCost = UnitCost
                ' TotalCost is derived again from the unit cost passed in, not from any total the
                ' caller had.
                .TotalCost = .UnitCost * Quantity

                .CurrentAverageCost = GetCurrentAverageCost()
                .CurrentTotalInventoryQuantity = mlngNewTotalInventoryQuantity - Quantity
                ' Worked case under AVERAGE: 10 on books at extended cost 2.00 plus a receipt of 5
                ' at 3.00 gives (20 + 15) / 15 = 2.333333. mdecNewAverageCost keeps that value and
                ' the transaction shows 2.33.
                .NewAverageCost = Me.GetNewAverageCost2(.CurrentTotalInventoryQuantity, Quantity, UnitCost, NewAverageCost)

                mdecNewAverageCost = .NewAverageCost
                .NewAverageCost = Math.Round(.NewAverageCost, 2)

                'based on the type of transaction, set the specific field values
                Select Case TxnType
                    Case TransactionType.Adjustment
                        .TransactionTypeCode = .TransactionTypeCode.List("ADJ").ToCodeObject
                        .AdjustmentCode = .AdjustmentCode.List(AdjustmentType).ToCodeObject
                        If Comments IsNot Nothing Then
                            .Comments = Comments
                        End If
                        ' When the product's organization unit asks for recalculation, adjustments
                        ' replace the average from GetNewAverageCost2 with GetNewAverageCost3, and
                        ' mdecNewAverageCost follows.
                        oOrgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.Product.OrganizationId, Me.Product.OrganizationUnitId)

                        If oOrgUnit IsNot Nothing Then
                            If oOrgUnit.RecalculateCostFlag = True Then

                                .NewAverageCost = Me.GetNewAverageCost3(.CurrentTotalInventoryQuantity, Quantity, UnitCost, NewAverageCost)
                                mdecNewAverageCost = .NewAverageCost
                                .NewAverageCost = Math.Round(.NewAverageCost, 2)
                            End If
                        End If

                    Case TransactionType.Receipt
                        .TransactionTypeCode = .TransactionTypeCode.List("RCPT").ToCodeObject
                        ' Vendor, ship-via, PO and reference fields are set only when passed, so
                        ' Nothing leaves the new transaction's defaults in place.
                        If VendorMastCustID IsNot Nothing Then
                            .VendorMasterCustomer = VendorMastCustID
                            .VendorSubCustomer = VendorSubCustID
                        End If
                        If ShippedBy IsNot Nothing Then
                            .ShipViaCode = .ShipViaCode.List(ShippedBy).ToCodeObject
                        End If
                        If PONumber IsNot Nothing Then
                            .PONumber = PONumber
                        End If
                        If VendorReference IsNot Nothing Then
                            .VendorReferenceNumber = VendorReference
                        End If

                    ' Transfers record only their type code here; TransferInventory adds comments
                    ' afterwards.
                    Case TransactionType.TransferIn
                        .TransactionTypeCode = .TransactionTypeCode.List("XFER_IN").ToCodeObject

                    Case TransactionType.TransferOut
                        .TransactionTypeCode = .TransactionTypeCode.List("XFER_OUT").ToCodeObject

                End Select

            End With

        End Sub

#End Region

#Region "Commit / Backorder Functions"

        ''' <summary>
        ''' Acts only on a detail whose available quantity went negative. It sums active order
        ''' quantities for the same product, warehouse and bin, picking the fulfill status by which
        ''' commitment kind is positive, and caps the shortfall at that sum: available -8 with a sum
        ''' of 5 becomes -5. When the sum covers the shortfall, the value is kept.
        ''' </summary>
        Private Sub CheckAndCorrectAvailableQuantity(ByVal oInvDetail As IInventoryProductDetail)
            If oInvDetail IsNot Nothing AndAlso oInvDetail.AvailableQuantity < 0 Then
                Dim lngAvailableForBackOrder As Long
                ' With only packing-slip commitments the L lines are counted, with only
                ' non-packing-slip commitments the N lines, and in every other case both.
                If oInvDetail.CommittedQtyWithNoPackingSlip <= 0 And oInvDetail.CommittedQtyWithPackingSlip > 0 Then
                    lngAvailableForBackOrder = GetActiveOrderLinesAvailableForBackOrderCount(oInvDetail.WarehouseId, oInvDetail.BinLocation, "L")
                ElseIf oInvDetail.CommittedQtyWithNoPackingSlip > 0 And oInvDetail.CommittedQtyWithPackingSlip <= 0 Then
                    lngAvailableForBackOrder = GetActiveOrderLinesAvailableForBackOrderCount(oInvDetail.WarehouseId, oInvDetail.BinLocation, "N")
                Else
                    lngAvailableForBackOrder = GetActiveOrderLinesAvailableForBackOrderCount(oInvDetail.WarehouseId, oInvDetail.BinLocation, "")
                End If
                'Make sure we aren't committing more than available
                If Math.Abs(oInvDetail.AvailableQuantity) > lngAvailableForBackOrder Then
                    oInvDetail.AvailableQuantity = 0 - lngAvailableForBackOrder
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs an aggregate SUM of ORDER_QTY on ORDER_DETAIL for this product, warehouse and bin
        ''' with line status "A". A given fulfill code filters to that code; an empty one adds N and
        ''' L items joined by Or.
        ''' </summary>
        Private Function GetActiveOrderLinesAvailableForBackOrderCount(ByVal Warehouse As String, ByVal BinLocation As String, Optional ByVal FulfillStatusCode As String = "") As Long
            Dim lngCount As Long = 0
            Dim oRequest As ISelectRequest = New SelectRequest("ORDER_DETAIL")
            Dim oResult As IQueryResult

            With oRequest
                .Tables.Add("ORDER_DETAIL")
                .Tables("ORDER_DETAIL").AggregateExpressions.Add(New AggregateSumExpression("ORDER_DETAIL", "ORDER_QTY"))
                .Parameters.Add(New ParameterItem("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", ProductId, ParameterDirection.Input, QueryOperatorType.Equal))
                .Parameters.Add(New ParameterItem("ORDER_DETAIL", "WAREHOUSE_ID", "WAREHOUSE_ID", Warehouse, ParameterDirection.Input, QueryOperatorType.Equal))
                .Parameters.Add(New ParameterItem("ORDER_DETAIL", "BIN_LOCATION", "BIN_LOCATION", BinLocation, ParameterDirection.Input, QueryOperatorType.Equal))
                .Parameters.Add(New ParameterItem("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE", "A", ParameterDirection.Input, QueryOperatorType.Equal))
                If Not String.IsNullOrEmpty(FulfillStatusCode) Then
                    .Parameters.Add(New ParameterItem("ORDER_DETAIL", "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE", FulfillStatusCode, ParameterDirection.Input, QueryOperatorType.Equal))
                Else
                    .Parameters.Add(New ParameterItem("ORDER_DETAIL", "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE1", "N", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.And, True))
                    .Parameters.Add(New ParameterItem("ORDER_DETAIL", "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE2", "L", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, True))
                End If
            End With

            oResult = [Global].App.Execute(oRequest)
            ' Rows(0)(0) holds the SUM. A failed query, an empty result or a NULL sum when no line
            ' matches all leave the count at 0.
            If oResult.Success AndAlso oResult.DataSet IsNot Nothing AndAlso oResult.DataSet.Tables.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(oResult.DataSet.Tables(0).Rows(0)(0)) Then
                    lngCount = CLng(oResult.DataSet.Tables(0).Rows(0)(0))
                End If
            End If

            Return lngCount
        End Function

        ''' <summary>
        ''' On Save we will create back orders for inventory details.  
        ''' </summary>
        ''' <param name="Warehouse"></param>
        ''' <param name="BinLocation"></param>
        ''' <param name="QtyWithNoPackingSlip"></param>
        ''' <param name="QtyWithPackingSlip"></param>
        Private Function CreateBackOrders(ByVal Warehouse As String, ByVal BinLocation As String, ByVal QtyWithNoPackingSlip As Long, ByVal QtyWithPackingSlip As Long) As Boolean
            ' Loads active order lines for this product, warehouse and bin whose fulfill code is L
            ' or N, and returns False when there are none.
            Dim oOrderDetails As IOrderDetails = Me.GetCollection(NamespaceEnum.OrderInfo, "oOrderDetails")
            With oOrderDetails.Filter
                .Add("ProductId", ProductId)
                .Add("WarehouseId", Warehouse)
                .Add("BinLocation", BinLocation)
                .Add("LineStatusCode", ACTIVE_STATUS)
                .Add("FulfillStatusCode", QueryOperatorEnum.In, "('L','N')")
            End With


            oOrderDetails.Fill()

            If oOrderDetails.Count = 0 Then
                Return False
            End If

            Dim oOrderDetail As IOrderDetail

            ' Marks lines with line status B, in load order, while the matching remaining quantity
            ' is positive, subtracting each line's full OrderQuantity, so the last marked line can
            ' overshoot: 5 remaining with lines of 3 and 4 marks both and ends at -2. Lines that
            ' fall to the Else branch are also given fulfill code N. The loop stops once both
            ' remainders are zero or below.
            For Each oOrderDetail In oOrderDetails
                If oOrderDetail.FulfillStatusCode Is oOrderDetail.FulfillStatusCode.List("N").ToCodeObject Then
                    If QtyWithNoPackingSlip > 0 Then
                        oOrderDetail.LineStatusCode = oOrderDetail.LineStatusCode.List("B").ToCodeObject
                        'commit the quantity
                        QtyWithNoPackingSlip -= oOrderDetail.OrderQuantity
                    End If
                Else
                    If QtyWithPackingSlip > 0 Then
                        oOrderDetail.LineStatusCode = oOrderDetail.LineStatusCode.List("B").ToCodeObject
                        oOrderDetail.FulfillStatusCode = oOrderDetail.FulfillStatusCode.List("N").ToCodeObject

                        'commit the quantity
                        QtyWithPackingSlip -= oOrderDetail.OrderQuantity
                    End If

                End If
                If QtyWithNoPackingSlip <= 0 And QtyWithPackingSlip <= 0 Then
                    Exit For
                End If
            Next

            Return True

        End Function

        ''' <summary>
        ''' Builds the text of a usp_CreateBackorders call from the product id, the quoted warehouse
        ''' and bin of oAdjustedInvDetail, its two commitment quantities and the quoted upper-cased
        ''' operator alias, then adds it to the request set. oAdjustedInvDetail must be set;
        ''' GetCommands calls this only then.
        ''' </summary>
        Private Sub AddBackOrderCreationRequest(ByVal Requests As IRequestSet)
            'Add the request to create the backorders
            Dim sb As New Text.StringBuilder

            With sb
                .Append("usp_CreateBackorders ")           'Start building the sproc execution SQL
                .Append(Me.ProductId.ToString)            'Add the product Id param
                .Append(",")
                .Append(Functions.QuoteString(Me.oAdjustedInvDetail.WarehouseId))               'Add the warehouse Id param
                .Append(",")
                .Append(Functions.QuoteString(Me.oAdjustedInvDetail.BinLocation))               'Add the bin location  param
                .Append(",")
                .Append(Me.oAdjustedInvDetail.CommittedQtyWithPackingSlip)
                .Append(",")
                .Append(Me.oAdjustedInvDetail.CommittedQtyWithNoPackingSlip)
                .Append(",")
                .Append(Functions.QuoteString(Me.AddModOperatorAlias.ToUpper))
            End With
            Dim oRequest As New SimpleRequest("CreateBackorder", sb.ToString, Nothing)
            Requests.Add(oRequest)
        End Sub

        ''' <summary>
        ''' Default overload: counts every non-deleted detail, inactive and POS ones included.
        ''' </summary>
        Private Function GetTotalFromInventoryProductDetails(ByVal PropertyName As String) As Long
            Return GetTotalFromInventoryProductDetails(PropertyName, False, False)
        End Function

        ''' <summary>
        ''' Sums a numeric property, read by name through GetPropertyValue, over non-deleted
        ''' details. ExcludeInactive drops inactive details; ExcludePOS drops those with PrioritySeq
        ''' 0 or in a POS warehouse. The POS test runs only for nonzero values, so WarehouseInfo is
        ''' not read for details that would add nothing anyway.
        ''' </summary>
        Private Function GetTotalFromInventoryProductDetails(ByVal PropertyName As String, ByVal ExcludePOS As Boolean, ByVal ExcludeInactive As Boolean) As Long
            Dim lngValue As Long
            Dim lngTotal As Long = 0

            For Each oInvDetail As IInventoryProductDetail In Me.Details
                If oInvDetail.SourceRow.RowState <> DataRowState.Deleted Then
                    If Not ExcludeInactive OrElse oInvDetail.ActiveFlag Then
                        lngValue = CLng(oInvDetail.GetPropertyValue(PropertyName))
                        If ExcludePOS AndAlso lngValue <> 0 Then
                            If oInvDetail.PrioritySeq = 0 Then Continue For
                            If oInvDetail.WarehouseInfo.PosFlag Then Continue For
                        End If
                        lngTotal += lngValue
                    End If
                End If
            Next

            Return lngTotal
        End Function

        Private Function GetPOSTotalFromInventoryProductDetails(ByVal PropertyName As String) As Long
            Dim lngTotal As Long = 0

            ' Every condition is tested for each detail, so WarehouseInfo is read for all active
            ' non-deleted details with a nonzero PrioritySeq.
            For Each oInvDetail As IInventoryProductDetail In Me.Details
                If oInvDetail.SourceRow.RowState <> DataRowState.Deleted AndAlso oInvDetail.ActiveFlag AndAlso oInvDetail.PrioritySeq <> 0 AndAlso oInvDetail.WarehouseInfo.PosFlag Then
                    lngTotal += CLng(oInvDetail.GetPropertyValue(PropertyName))
                End If
            Next

            Return lngTotal
        End Function

#End Region

#Region " Receipt - Functions "
        ''' <summary>
        ''' Receives stock into a warehouse/bin: raises on-books, on-shelf and available quantity,
        ''' writes a receipt transaction and moves the product's average cost and cost date to the
        ''' results. Returns False, with the reasons in ValidationIssues, when any check fails.
        ''' UnitCost takes precedence; TotalCost is used only when UnitCost is 0.
        ''' </summary>
        Public Overrides Function ReceiveInventory( _
         ByVal Warehouse As String, _
         ByVal BinLocation As String, _
         ByVal ReceiptDate As Date, _
         ByVal Quantity As Long, _
         Optional ByVal UnitCost As Decimal = 0, _
         Optional ByVal TotalCost As Decimal = 0, _
         Optional ByVal VendorMastCustID As String = Nothing, _
         Optional ByVal VendorSubCustID As Integer = 0, _
         Optional ByVal ShippedBy As String = Nothing, _
         Optional ByVal PONumber As String = Nothing, _
         Optional ByVal VendorReference As String = Nothing, _
         Optional ByVal NewAverageCost As Decimal = 0 _
         ) As Boolean


            Dim oWarehouse As IProductWarehouse = Nothing
            Dim oBin As IProductWarehouseBin = Nothing
            Dim oInvDetail As IInventoryProductDetail
            Dim oTxns As IInventoryTransactions = Nothing
            Dim oTxn As IInventoryTransaction

            ' Fetched before validation. Because Receipt creates a missing detail, a new one is
            ' added to Details even if validation then fails, and the inactive-warehouse check
            ' below reads its WarehouseInfo.
            oInvDetail = GetInvDetailsToUpdate(Warehouse, BinLocation, TransactionType.Receipt)


            '--------------------------------------------------
            'Validation - Add any issues to ValidationIssues
            '--------------------------------------------------

            'If Warehouse name is not selected
            If Warehouse.Length = 0 Then
                ValidationIssues.Add(New WarehouseInfoIsRequired(Me))
            Else
                'If warehouse string is selected, then we will get oWarehouse object for further process and validation.
                oWarehouse = GetWarehouseInfo(Warehouse)
                If oWarehouse Is Nothing Then
                    ValidationIssues.Add(New InvalidWarehouseInfo(Me))
                End If
            End If

            'if Bin location is not entered and no proper bin object
            If BinLocation.Length = 0 Then
                ValidationIssues.Add(New BinLocationInfoIsRequired(Me))
            ElseIf oWarehouse IsNot Nothing Then
                'If bin location string is not empty and we do have any wareouse object then we get bin objet to validate and to process.
                oBin = oWarehouse.Bins.FindObject("BinLocation", BinLocation)

            End If

            'if Bin validation is only at warehouse, there is no need for below issue check
            InvalidBinLocationIssue.Assert(oWarehouse IsNot Nothing AndAlso oWarehouse.ValidateBinsFlag AndAlso oBin Is Nothing, Me)


            'If quantity is less then 0
            If Quantity <= 0 Then
                ' Receipts need a positive quantity, which also rules out a division by zero when
                ' UnitCost is derived below.
                ValidationIssues.Add(New QuantityMustBeGreaterThanZeroInfo(Me))
            End If

            If Not Me.IsValidForTransaction Then
                ValidationIssues.Add(New ValidProductForTransactionInfo(Me))
            End If

            ' The vendor has to exist as a customer only when a master id is passed.
            If Not Me.IsVendorValidForTransaction(VendorMastCustID, VendorSubCustID) Then
                ValidationIssues.Add(New InvalidVendorInfo(Me))
            End If

            InactiveWarehouseIssue.Assert(oInvDetail.WarehouseInfo.ActiveFlag = False, Me, "Inventory cannot be received in inavtive warehosue.")
            'Return on all validation issues
            If ValidationIssues.Count > 0 Then Return False

            If UnitCost = 0 Then
                ' With UnitCost 0, TotalCost 50 and Quantity 4, UnitCost becomes 12.5. With
                ' UnitCost 12.5 given, TotalCost becomes 50 whatever was passed.
                UnitCost = TotalCost / Quantity
            Else
                TotalCost = UnitCost * Quantity
            End If

            ' Quantities change before UpdateTransaction so that its on-books total already
            ' includes the receipt.
            UpdateInventoryDetail(oInvDetail, TransactionType.Receipt, Quantity)

            oTxns = GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryTransactions")
            oTxn = oTxns.CreateNew
            UpdateTransaction(oTxn, TransactionType.Receipt, Warehouse, BinLocation, _
                ReceiptDate, Quantity, UnitCost, VendorMastCustID, VendorSubCustID, ShippedBy, PONumber, VendorReference, , , NewAverageCost)

            oTxns.Add(oTxn)
            ' A later receive, adjust or transfer before GetCommands replaces this set.
            Me._InvTxnRequestSet = oTxns.GetCommands

            'TFS 8225 allow injection of receipt cost with 5 dec places
            MyBase.ReadOnly("AverageUnitCost") = False
            ' The CostDate schema rule for updates is lifted as well so CostDate can be written,
            ' and both fields are relocked afterwards.
            MyBase.Schema.Item("CostDate").IsReadOnly.OnUpdate = False

            'TFS 8225 allow injection of receipt cost with 5 dec places; else assignment with 2 dec place rounding will not happen
            MyBase.AverageUnitCostExtended = Math.Round(mdecNewAverageCost, 5) 'Will create an adjustment for penny rounding in industrial case
            MyBase.AverageUnitCost = Math.Round(MyBase.AverageUnitCostExtended, 2)  'Display the rounded 2-decimal level value
            ' mdecNewAverageCost comes from the UpdateTransaction call above. For non-AVERAGE
            ' methods GetNewAverageCost2 returns the NewAverageCost argument as passed, 0 when
            ' omitted, and that is what lands in the product's cost.
            MyBase.CostDate = oTxn.TransactionDate
            'Setting back to read only to restrict calculated price for this transaction
            MyBase.ReadOnly("AverageUnitCost") = True
            ' AverageUnitCost ends read-only here whatever its state before the call.
            MyBase.Schema.Item("CostDate").IsReadOnly.OnUpdate = True

            Return True

        End Function

#End Region

#Region " Validate Inventory - Functions "
        'Overload with Warehouse and Bin location
        Public Overrides Function ValidateInventory( _
             ByVal Warehouse As String, _
             ByVal BinLocation As String, _
             ByVal Quantity As Long, _
             ByVal AdjustmentType As String) As Boolean

            ' Runs the same checks as AdjustInventory and previews the outcome without changing
            ' quantities or writing a transaction. It sets mlngNewTotalInventoryQuantity to the
            ' current on-books total plus Quantity and mdecNewAverageCost to the cost the
            ' adjustment would give. It still records oAdjustedInvDetail and mlngQty, may add a
            ' new detail for a bin with no detail yet, and may set BackorderDate, all of which
            ' GetCommands later sees.
            Dim oWarehouse As IProductWarehouse = Nothing
            Dim oBin As IProductWarehouseBin = Nothing
            Dim oInvDetail As IInventoryProductDetail
            Dim decCurAvgCost As Decimal
            Dim decTotalCost As Decimal
            Dim decNewAverageCost As Decimal = Decimal.Zero
            Dim oOrgUnit As IApplicationOrganizationUnit = Nothing

            Dim blnBackOrderWillBeCreated As Boolean = False
            Dim oIssue As Validation.IIssue

            'Set the Validate events to False
            'This will disable the trigger on validation issues which marks 
            'the Non-Dirty businessobject dirty
            Me.ValidationIssues.TriggerValidationIssueEvent = False

            ' Issue events stay muted through these first checks, and every exit path turns them
            ' back on.
            WarehouseInfoIsRequired.Assert(Warehouse.Length = 0, Me)

            If Warehouse.Length <> 0 Then
                oWarehouse = GetWarehouseInfo(Warehouse)
                InvalidWarehouseInfo.Assert(oWarehouse Is Nothing, Me)
            End If

            BinLocationInfoIsRequired.Assert(BinLocation.Length = 0, Me)

            If oWarehouse IsNot Nothing Then
                oBin = oWarehouse.Bins.FindObject("BinLocation", BinLocation)
            End If

            ' Unlike ReceiveInventory, the bin must exist whatever the warehouse's
            ' ValidateBinsFlag. When no warehouse was found, oBin stays Nothing and this issue is
            ' raised too.
            InvalidBinLocationInfo.Assert(oBin Is Nothing, Me)

            ' Adjustments may be negative; only zero is rejected.
            QuantityMustBeGreaterThanZeroInfo.Assert(Quantity = 0, Me)

            InvalidAdjustmentTypeInfo.Assert(Not IsAdjustmentTypeValid(AdjustmentType), Me)

            ' TriggerValidationIssueEvent is switched back on before returning here.
            If ValidationIssues.Count > 0 Then
                Me.ValidationIssues.TriggerValidationIssueEvent = True
                Return False
            End If

            oInvDetail = GetInvDetailsToUpdate(Warehouse, BinLocation, TransactionType.Adjustment)

            oAdjustedInvDetail = oInvDetail
            mlngQty = Quantity
            If oInvDetail.OnShelfQuantity + Quantity < 0 Then   'Base the onshelf quantity check on just the totals,available quantity check is done next in the case of backordered items
                Me.ValidationIssues.Add(New OnShelfQuantityMustNotBeNegativeInfo(Me))
            End If

            If Not Me.IsValidForTransaction Then
                Me.ValidationIssues.Add(New ValidProductForTransactionInfo(Me))
            End If

            Me.ValidationIssues.TriggerValidationIssueEvent = True

            'Return on all validation issues
            If ValidationIssues.Count > 0 Then Return False

            ' A decrease leads to backorders when total commitments exceed what would remain on
            ' the shelf: 10 on shelf, 8 committed and -4 requested gives 8 > 6.
            blnBackOrderWillBeCreated = (Quantity < 0 AndAlso (oInvDetail.CommittedQtyWithPackingSlip + oInvDetail.CommittedQtyWithNoPackingSlip > oInvDetail.OnShelfQuantity + Quantity))

            BackOrderWillBeCreated.Assert(blnBackOrderWillBeCreated, Me)

            'if back orders will be created
            oIssue = Me.ValidationIssues.Item(BackOrderWillBeCreated.GetKey(Me))
            ' Goes on only when the issue was answered Yes, stamping the detail's BackorderDate.
            ' An unanswered issue or any other answer removes it and returns False; on Yes it is
            ' removed as well.
            If oIssue IsNot Nothing Then
                If oIssue.Responded AndAlso oIssue.Response.StandardResponseValue = Validation.StandardResponseEnum.Yes Then
                    oInvDetail.BackorderDate = [Global].App.ServerDateTime
                Else
                    Me.ValidationIssues.Remove(oIssue)
                    Return False
                End If
                Me.ValidationIssues.Remove(oIssue)
            End If

            decCurAvgCost = GetCurrentAverageCost()
            decTotalCost = decCurAvgCost * Quantity
            mlngNewTotalInventoryQuantity = Me.GetCurrentTotalInventoryQuantity()

            ' The current total is passed because quantities are untouched here, which equals the
            ' pre-change total AdjustInventory's path derives. Under AVERAGE the current cost also
            ' serves as the unit cost, so 10 at 2.00 adjusted by -4 gives (20 - 8) / 6 = 2.00.
            decNewAverageCost = GetNewAverageCost2(mlngNewTotalInventoryQuantity, Quantity, decCurAvgCost, decNewAverageCost)

            oOrgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.Product.OrganizationId, Me.Product.OrganizationUnitId)

            If oOrgUnit IsNot Nothing Then
                If oOrgUnit.RecalculateCostFlag = True Then

                    ' With recalculation the whole current cost is spread over the new quantity
                    ' instead under AVERAGE: 20 / 6 = 3.333333.
                    decNewAverageCost = Me.GetNewAverageCost3(mlngNewTotalInventoryQuantity, Quantity, decCurAvgCost, decNewAverageCost)

                End If
            End If


            mdecNewAverageCost = decNewAverageCost
            ' Turns the stored total into the total expected after the adjustment.
            mlngNewTotalInventoryQuantity = mlngNewTotalInventoryQuantity + Quantity

            Return True
        End Function

#End Region

#Region " Adjust Inventory - Functions "

        ''' <summary>
        ''' Changes stock in one warehouse/bin by a signed quantity with an adjustment code. It
        ''' validates, asks about backorders on decreases, updates the detail, caps a negative
        ''' available quantity, and writes an adjustment transaction. When the organization unit
        ''' recalculates cost, it also moves AverageUnitCost and CostDate to the new average. The
        ''' detail and quantity are kept for GetCommands, which adds the backorder request.
        ''' </summary>
        Public Overrides Function AdjustInventory( _
           ByVal Warehouse As String, _
           ByVal BinLocation As String, _
           ByVal AdjustmentDate As Date, _
           ByVal Quantity As Long, _
           ByVal AdjustmentType As String, _
           Optional ByVal Comments As String = Nothing) As Boolean

            Dim oWarehouse As IProductWarehouse = Nothing
            Dim oBin As IProductWarehouseBin = Nothing
            Dim oInvDetail As IInventoryProductDetail
            Dim oTxns As IInventoryTransactions = Nothing
            Dim oTxn As IInventoryTransaction
            Dim blnBackOrderWillBeCreated As Boolean = False

            Dim oIssue As Validation.IIssue

            Dim blnIsAvgUnitCostReadOnly As Boolean
            Dim blnIsCostDateReadOnly As Boolean
            Dim oOrgUnit As IApplicationOrganizationUnit = Nothing

            '--------------------------------------------------
            'Validation - Add any issues to ValidationIssues
            '--------------------------------------------------

            'Set the Validate events to False
            'This will disable the trigger on validation issues which marks 
            'the Non-Dirty businessobject dirty
            Me.ValidationIssues.TriggerValidationIssueEvent = False

            WarehouseInfoIsRequired.Assert(Warehouse.Length = 0, Me)

            If Warehouse.Length <> 0 Then
                oWarehouse = GetWarehouseInfo(Warehouse)
                InvalidWarehouseInfo.Assert(oWarehouse Is Nothing, Me)
            End If

            BinLocationInfoIsRequired.Assert(BinLocation.Length = 0, Me)

            If oWarehouse IsNot Nothing Then
                oBin = oWarehouse.Bins.FindObject("BinLocation", BinLocation)
            End If

            InvalidBinLocationInfo.Assert(oBin Is Nothing, Me)

            QuantityMustBeGreaterThanZeroInfo.Assert(Quantity = 0, Me)

            InvalidAdjustmentTypeInfo.Assert(Not IsAdjustmentTypeValid(AdjustmentType), Me)

            'Return on all validation issues
            If ValidationIssues.Count > 0 Then
                Me.ValidationIssues.TriggerValidationIssueEvent = True
                Return False
            End If

            ' Adjustment creates a missing detail, but InvalidBinLocationInfo has already required
            ' the bin to exist in the warehouse.
            oInvDetail = GetInvDetailsToUpdate(Warehouse, BinLocation, TransactionType.Adjustment)

            oAdjustedInvDetail = oInvDetail
            mlngQty = Quantity

            ' Only on-shelf quantity is checked here; available quantity may go negative and is
            ' capped after the update.
            If oInvDetail.OnShelfQuantity + Quantity < 0 Then
                Me.ValidationIssues.Add(New OnShelfQuantityMustNotBeNegativeInfo(Me))
            End If

            If Not Me.IsValidForTransaction Then
                Me.ValidationIssues.Add(New ValidProductForTransactionInfo(Me))
            End If

            Me.ValidationIssues.TriggerValidationIssueEvent = True

            'Return on all validation issues
            If ValidationIssues.Count > 0 Then Return False

            ' Same backorder test as ValidateInventory, made before any quantity changes.
            blnBackOrderWillBeCreated = (Quantity < 0 AndAlso (oInvDetail.CommittedQtyWithPackingSlip + oInvDetail.CommittedQtyWithNoPackingSlip > oInvDetail.OnShelfQuantity + Quantity))

            BackOrderWillBeCreated.Assert(blnBackOrderWillBeCreated, Me)

            'if back orders will be created
            oIssue = Me.ValidationIssues.Item(BackOrderWillBeCreated.GetKey(Me))
            If oIssue IsNot Nothing Then
                If oIssue.Responded AndAlso oIssue.Response.StandardResponseValue = Validation.StandardResponseEnum.Yes Then
                    oInvDetail.BackorderDate = [Global].App.ServerDateTime
                Else
                    Me.ValidationIssues.Remove(oIssue)
                    Return False
                End If
                Me.ValidationIssues.Remove(oIssue)
            End If

            ' The detail changes before the transaction is built so UpdateTransaction sees the new
            ' on-books total.
            UpdateInventoryDetail(oInvDetail, TransactionType.Adjustment, Quantity)
            'Create the commitments now
            '7877 crm-888 crm-0884 to avoid deadlock calling of create backorder is moved in save regions getcommand
            If blnBackOrderWillBeCreated = True Then
                'Make sure we aren't committing more than available
                CheckAndCorrectAvailableQuantity(oInvDetail)
            End If

            oTxns = GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryTransactions")
            oTxn = oTxns.CreateNew
            ' The adjustment is valued at the current two-decimal average cost, passed as its unit
            ' cost, with NewAverageCost 0.
            UpdateTransaction(oTxn, TransactionType.Adjustment, Warehouse, BinLocation, AdjustmentDate, Quantity, GetCurrentAverageCost(), , , , , , Comments, AdjustmentType, Decimal.Zero)

            oTxns.Add(oTxn)
            Me._InvTxnRequestSet = oTxns.GetCommands

            ' Recalculation is looked up by the detail's organization ids here, while
            ' UpdateTransaction uses the product's. The cost is written only when this lookup
            ' finds a unit with the flag set.
            oOrgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(oInvDetail.OrganizationId, oInvDetail.OrganizationUnitId)

            If oOrgUnit IsNot Nothing Then
                If oOrgUnit.RecalculateCostFlag = True Then

                    ' Read-only states are saved and restored around the write, unlike
                    ' ReceiveInventory, which always relocks AverageUnitCost.
                    blnIsAvgUnitCostReadOnly = Me.ReadOnly("AverageUnitCost")
                    blnIsCostDateReadOnly = Me.ReadOnly("CostDate")
                    Me.ReadOnly("AverageUnitCost") = False
                    Me.ReadOnly("CostDate") = False

                    'False below allows injection of receipt cost with 5 decimal places; else assignment with 2 decinal place roundung will not happen
                    'This would be seen as a pricze adjustment instead to be entered in dec-2 places

                    MyBase.AverageUnitCostExtended = Math.Round(mdecNewAverageCost, 5) 'Will create an adjustment for penny rounding in industrial case
                    MyBase.AverageUnitCost = Math.Round(MyBase.AverageUnitCostExtended, 2)  'Display the rounded 2-decimal level value
                    MyBase.CostDate = AdjustmentDate

                    Me.ReadOnly("AverageUnitCost") = blnIsAvgUnitCostReadOnly
                    Me.ReadOnly("CostDate") = blnIsCostDateReadOnly

                End If
            End If

            Return True


        End Function

#End Region

#Region " Transfer Inventory - Functions "

        ''' <summary>
        ''' Transfer quanity from a warehouse/bin to another warehouse/bin
        ''' </summary>

        Public Overrides Function TransferInventory( _
            ByVal WarehouseFrom As String, ByVal BinLocationFrom As String, _
             ByVal WarehouseTo As String, ByVal BinLocationTo As String, _
             ByVal TransferDate As Date, _
             ByVal Quantity As Long) As Boolean

            ' Transfers with no comment by passing an empty string, which the full overload skips.
            Return TransferInventory(WarehouseFrom, BinLocationFrom, _
            WarehouseTo, BinLocationTo, TransferDate, Quantity, String.Empty)

        End Function
        ''' <summary>
        ''' Moves stock from one warehouse/bin to another as a transfer-out and a transfer-in
        ''' transaction. The source detail must already exist and hold at least Quantity on the
        ''' shelf; the destination detail is created when missing. Returns False, with issues, when
        ''' a check fails or a backorder warning is answered No.
        ''' </summary>
        Public Overrides Function TransferInventory(ByVal WarehouseFrom As String, ByVal BinLocationFrom As String, _
                 ByVal WarehouseTo As String, ByVal BinLocationTo As String, _
                 ByVal TransferDate As Date, _
                 ByVal Quantity As Long, _
                 ByVal Comments As String) As Boolean

            Dim oWarehouseFrom As IProductWarehouse = Nothing
            Dim oWarehouseTo As IProductWarehouse = Nothing

            Dim oBinFrom As IProductWarehouseBin = Nothing
            Dim oBinTo As IProductWarehouseBin = Nothing

            Dim oInvDetailFrom As IInventoryProductDetail
            Dim oInvDetailTo As IInventoryProductDetail

            Dim oTxns As IInventoryTransactions = Nothing
            Dim oTxnOut As IInventoryTransaction
            Dim oTxnIn As IInventoryTransaction

            'Set the Validate events to False
            'This will disable the trigger on validation issues which marks 
            'the Non-Dirty businessobject dirty
            Me.ValidationIssues.TriggerValidationIssueEvent = False


            Dim blnBackOrderWillBeCreated As Boolean = False
            Dim oIssue As Validation.IIssue

            ' All existing issues are cleared first, so issues left from earlier calls do not stop
            ' this transfer.
            Me.ValidationIssues.RemoveAll()

            '---------------------------------------------------
            'Check for Warehouse Validations for From and To
            '--------------------------------------------------

            WarehouseFromIsRequired.Assert(WarehouseFrom.Length = 0, Me)

            If WarehouseFrom.Length <> 0 Then
                oWarehouseFrom = GetWarehouseInfo(WarehouseFrom)
                InvalidWarehouseFrom.Assert(oWarehouseFrom Is Nothing, Me)
            End If

            WarehouseToIsRequired.Assert(WarehouseTo.Length = 0, Me)
            If WarehouseTo.Length <> 0 Then
                oWarehouseTo = GetWarehouseInfo(WarehouseTo)
                InvalidWarehouseTo.Assert(oWarehouseTo Is Nothing, Me)
                ' Only the destination must be active; the source warehouse's ActiveFlag is not
                ' checked.
                InactiveWarehouseIssue.Assert(oWarehouseTo IsNot Nothing AndAlso oWarehouseTo.ActiveFlag = False, Me, "Inventory cannot be transferred to inavtive warehosue.")
            End If

            '--------------------------------------------------
            'Check for Bin Updates
            '--------------------------------------------------


            BinLocationFromIsRequired.Assert(BinLocationFrom.Length = 0, Me)
            ' Bin checks need a found warehouse; a missing warehouse has already raised its own
            ' issue.
            If BinLocationFrom.Length <> 0 AndAlso oWarehouseFrom IsNot Nothing Then
                oBinFrom = oWarehouseFrom.Bins.FindObject("BinLocation", BinLocationFrom)
                InvalidBinLocationFrom.Assert(oBinFrom Is Nothing, Me)
            End If

            BinLocationToIsRequired.Assert(BinLocationTo.Length = 0, Me)
            If BinLocationTo.Length <> 0 AndAlso oWarehouseTo IsNot Nothing Then
                oBinTo = oWarehouseTo.Bins.FindObject("BinLocation", BinLocationTo)
                InvalidBinLocationTo.Assert(oBinTo Is Nothing, Me)
            End If

            '-------------------------------------------------------------------------------
            '   Check if the warehouse, binlocation from and to are same, 
            '--------------------------------------------------------------------------------

            FromAndToWarehouseBinSameInfo.Assert(WarehouseFrom = WarehouseTo AndAlso BinLocationFrom = BinLocationTo AndAlso WarehouseFrom.Length > 0, Me)

            ' A transfer to the same warehouse and bin is rejected above, and the length test
            ' keeps that issue from firing when both warehouses are empty, which the required
            ' checks already report.
            ValidProductForTransactionInfo.Assert(Not Me.IsValidForTransaction, Me)

            QuantityMustBeGreaterThanZeroInfo.Assert(Quantity <= 0, Me)

            'Return on all validation issues
            If ValidationIssues.Count > 0 Then
                Me.ValidationIssues.TriggerValidationIssueEvent = True
                Return False
            End If

            ' Transfer keeps a missing source from being created; Receipt creates a missing
            ' destination.
            oInvDetailFrom = GetInvDetailsToUpdate(WarehouseFrom, BinLocationFrom, TransactionType.Transfer)
            oInvDetailTo = GetInvDetailsToUpdate(WarehouseTo, BinLocationTo, TransactionType.Receipt)


            BinNotAssignedToThisProductInfo.Assert(oInvDetailFrom Is Nothing, Me)

            TransferQuantityMustNotBeGreaterThanOnShelfQuantity.Assert(oInvDetailFrom IsNot Nothing AndAlso Quantity > oInvDetailFrom.OnShelfQuantity, Me)

            'set the eventing back to true
            Me.ValidationIssues.TriggerValidationIssueEvent = True


            ' Backorders follow when commitments exceed the source's on-shelf quantity after the
            ' move: 10 on shelf, 7 committed and 5 moved gives 7 > 5.
            blnBackOrderWillBeCreated = (oInvDetailFrom IsNot Nothing AndAlso oInvDetailFrom.CommittedQtyWithPackingSlip + oInvDetailFrom.CommittedQtyWithNoPackingSlip > oInvDetailFrom.OnShelfQuantity - Quantity)

            BackOrderWillBeCreated.Assert(blnBackOrderWillBeCreated, Me)

            'if back orders will be created
            oIssue = Me.ValidationIssues.Item(BackOrderWillBeCreated.GetKey(Me))
            If oIssue IsNot Nothing Then
                ' Unlike adjustments, a transfer goes ahead unless the issue was answered No, so
                ' an unanswered warning still proceeds. Going ahead sets oAdjustedInvDetail and a
                ' negative mlngQty so that GetCommands can add the backorder request.
                If oIssue.Responded AndAlso oIssue.Response.StandardResponseValue = Validation.StandardResponseEnum.No Then
                    Me.ValidationIssues.Remove(oIssue)
                    Return False
                Else
                    oInvDetailFrom.BackorderDate = [Global].App.ServerDateTime

                    'If the user said that they want to continue even though backorders may be created
                    'we need to set the detail to be adjusted so backorders can be created
                    oAdjustedInvDetail = oInvDetailFrom
                    mlngQty = Quantity * -1
                End If
                Me.ValidationIssues.Remove(oIssue)
            End If

            ' Catches BinNotAssignedToThisProductInfo and the on-shelf quantity issue, which were
            ' asserted after the first early return.
            If ValidationIssues.Count > 0 Then Return False

            ' Each bin is moved just before its own transaction is built, so the on-books total
            ' read in UpdateTransaction includes only the halves of the transfer done so far.
            UpdateInventoryDetail(oInvDetailFrom, TransactionType.TransferOut, Quantity * -1)

            oTxns = GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryTransactions")
            oTxnOut = oTxns.CreateNew
            ' Both halves are valued at the current two-decimal average cost. With 20 on books and
            ' 5 moved, the out half sees a total of 15 and a current total of 20, and the in half
            ' a total of 20 and a current total of 15.
            UpdateTransaction(oTxnOut, TransactionType.TransferOut, WarehouseFrom, BinLocationFrom, TransferDate, Quantity * -1, GetCurrentAverageCost())

            If String.IsNullOrEmpty(Comments) = False Then
                oTxnOut.Comments = Comments
            End If

            oTxns.Add(oTxnOut)

            UpdateInventoryDetail(oInvDetailTo, TransactionType.TransferIn, Quantity)
            oTxnIn = oTxns.CreateNew
            UpdateTransaction(oTxnIn, TransactionType.TransferIn, WarehouseTo, BinLocationTo, TransferDate, Quantity, GetCurrentAverageCost())

            If String.IsNullOrEmpty(Comments) = False Then
                oTxnIn.Comments = Comments
            End If

            oTxns.Add(oTxnIn)

            Me._InvTxnRequestSet = oTxns.GetCommands
            Return True

        End Function


#End Region

#Region " Cost Functions"

        ''' <summary>
        ''' Sums OnBooksQuantity over every non-deleted detail, with no filter on active flag.
        ''' </summary>
        Public Overrides Function GetCurrentTotalInventoryQuantity() As Long
            Dim lngCurrentTotalQty As Long
            For Each oInvDetail As IInventoryProductDetail In Me.Details
                If oInvDetail.SourceRow.RowState <> DataRowState.Deleted Then
                    lngCurrentTotalQty = lngCurrentTotalQty + oInvDetail.OnBooksQuantity
                End If
            Next

            Return lngCurrentTotalQty
        End Function
        ''' <summary>
        ''' Returns the two-decimal AverageUnitCost; the five-decimal figure comes from
        ''' GetCurrentAverageUnitCostExtended.
        ''' </summary>
        Public Overrides Function GetCurrentAverageCost() As Decimal
            Return Me.AverageUnitCost
        End Function
        ''' <summary>
        ''' Under AVERAGE, weights the current on-books quantity at the extended cost and the
        ''' transaction at NewUnitCost, then divides by the combined quantity; a combined quantity
        ''' of zero or less returns 0. For any other method the NewAverageCost argument is returned
        ''' unchanged. The arithmetic runs in Double and is converted back to Decimal at the end.
        ''' </summary>
        Private Function GetNewAverageCost2(ByVal CurrentTotalQty As Long, ByVal TxnQty As Decimal, ByVal NewUnitCost As Decimal, Optional ByVal NewAverageCost As Decimal = 0) As Decimal
            Dim decNewAverageCost As Decimal
            Dim dblCurrentTotalCost As Double
            Dim dblNewTotalCost As Double
            Dim dblNewTotalQty As Integer
            dblNewTotalQty = CurrentTotalQty + TxnQty

            If CostMethodCodeString = AVG_COST_METHOD Then
                dblCurrentTotalCost = CurrentTotalQty * Me.GetCurrentAverageUnitCostExtended()
                If dblNewTotalQty > 0 Then
                    dblNewTotalCost = dblCurrentTotalCost + (TxnQty * NewUnitCost)
                    decNewAverageCost = CDec(dblNewTotalCost / dblNewTotalQty)
                End If

            Else
                'Manual 
                decNewAverageCost = NewAverageCost
            End If


            Return decNewAverageCost

        End Function

        ''' <summary>
        ''' Used when the organization unit recalculates cost. Under MANUAL it weights the current
        ''' quantity at the two-decimal cost and the transaction at NewUnitCost, so 10 at 2.00 plus
        ''' 5 at 3.00 gives 35 / 15 = 2.333333. For every other method it divides the current total
        ''' cost by the new quantity without the transaction's cost: 10 at 2.00 less 4 gives 20 / 6
        ''' = 3.333333. A new quantity of zero or less returns 0.
        ''' </summary>
        Private Function GetNewAverageCost3(ByVal CurrentTotalQty As Long, ByVal TxnQty As Decimal, ByVal NewUnitCost As Decimal, Optional ByVal NewAverageCost As Decimal = 0) As Decimal
            Dim decNewAverageCost As Decimal
            Dim dblCurrentTotalCost As Double
            Dim dblNewTotalCost As Double
            Dim dblNewTotalQty As Integer
            dblNewTotalQty = CurrentTotalQty + TxnQty

            If CostMethodCodeString = MANUAL_COST_METHOD Then
                dblCurrentTotalCost = CurrentTotalQty * Me.GetCurrentAverageCost()
                If dblNewTotalQty > 0 Then
                    dblNewTotalCost = dblCurrentTotalCost + (TxnQty * NewUnitCost)
                    decNewAverageCost = CDec(dblNewTotalCost / dblNewTotalQty)
                End If

            Else
                'AVG 
                dblCurrentTotalCost = CurrentTotalQty * Me.GetCurrentAverageUnitCostExtended()
                If dblNewTotalQty > 0 Then
                    decNewAverageCost = CDec(dblCurrentTotalCost / dblNewTotalQty)
                End If
            End If


            Return decNewAverageCost

        End Function

#End Region

#Region " Business Related Functions "

        ''' <summary>
        ''' Checks for valid bin
        ''' </summary>
        ''' <param name="Warehouse"></param>
        ''' <param name="BinLocation"></param>
        ''' <returns></returns>
        Public Overrides Function IsBinAssignedToAnotherProduct(ByVal Warehouse As String, ByVal BinLocation As String) As Boolean
            ' Searches for details of any other product at the same warehouse and bin; True means
            ' the bin is already in use by another product.
            Dim oInvDetails As IInventoryProductDetails = Me.GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryProductDetails")

            With oInvDetails
                .Filter.Add("WarehouseId", Warehouse)
                .Filter.Add("BinLocation", BinLocation)
                .Filter.Add("ProductId", QueryOperatorEnum.NotEqual, ProductId.ToString)
                .Fill()
            End With

            Return CBool(IIf(oInvDetails.Count > 0, True, False))
        End Function

        ''' <summary>
        ''' Returns True if Vendor Exists in Customer Table
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function IsVendorValidForTransaction(ByVal VendorMasterCustId As String, ByVal VendorSubCustId As Integer) As Boolean

            ' When no vendor is given, either as Nothing or as an empty master id, the check
            ' passes without a lookup.
            If VendorMasterCustId Is Nothing Then Return True

            If VendorMasterCustId = "" Then Return True

            ' Otherwise the master and sub customer id must match an existing customer.
            Dim oCustomers As ICustomers = Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers")
            With oCustomers
                .Filter.Add("MasterCustomerId", VendorMasterCustId)
                .Filter.Add("SubCustomerId", CStr(VendorSubCustId))
                .Fill()

                If .Count > 0 Then
                    Return True
                End If

            End With

            Return False
        End Function

#End Region

#Region " Inherited Methods - Overrides"

        ''' <summary>
        ''' Builds the save requests in order: base commands, then pending transaction commands,
        ''' then the backorder procedure call. That call is added only when the last adjustment or
        ''' transfer lowered stock and the detail's TotalCommitted now exceeds its OnShelfQuantity.
        ''' Pending state is cleared here, so a second call adds neither again.
        ''' </summary>
        Public Overrides Function GetCommands() As IRequestSet
            Dim oInvRequestSet As RequestSet = MyBase.GetCommands()
            If _InvTxnRequestSet IsNot Nothing AndAlso _InvTxnRequestSet.Count > 0 Then
                oInvRequestSet.Add(_InvTxnRequestSet)
                _InvTxnRequestSet = Nothing
            End If
            'Figure out if we need to backorder here
            If Me.oAdjustedInvDetail IsNot Nothing Then
                If Me.mlngQty < 0 Then      'If the quantity has been decreased
                    'If the new commitment is greater than the inventory on the shelf, create backorders
                    If Me.oAdjustedInvDetail.TotalCommitted > Me.oAdjustedInvDetail.OnShelfQuantity Then

                        Me.AddBackOrderCreationRequest(oInvRequestSet)

                    End If
                End If
                ' The reset happens even when no backorder was needed.
                Me.oAdjustedInvDetail = Nothing
                Me.mlngQty = 0
            End If


            Return oInvRequestSet

        End Function

        ''' <summary>
        ''' Applies the field rules after a load with DisableNotifyPropertyChange set for the
        ''' duration. Order matters: SetRequiredFields first, then the AVERAGE override for
        ''' AverageUnitCost, then the standing lockout for "S" products, each overriding the one
        ''' before.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            SetRequiredFields(InventoriedFlag)

            If String.Equals(Me.CostMethodCodeString, AVG_COST_METHOD) Then
                'avg
                Me.Required("AverageUnitCost") = False
                Me.ReadOnly("AverageUnitCost") = True
            Else
                Me.Required("AverageUnitCost") = True
                Me.ReadOnly("AverageUnitCost") = False
            End If
            If Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "S") Then
                SetStandingOrderReadOnly(True)
            End If
            DisableNotifyPropertyChange = False
        End Sub

        ''' <summary>
        ''' A newly built row gets the product-type field rules straight away.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            OnProductChange()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()

            ValidateVendor()

            ' New inventoried objects take LimitedQuantityThreshold, and WebDisplayOutOfStockFlag
            ' when backorders are allowed, from the product's organization unit defaults,
            ' overwriting values already set. The preorder check that follows compares against the
            ' product's AvailableDate.
            If Me.IsNewObjectFlag AndAlso Me.InventoriedFlag AndAlso Me.Product.OrganizationUnit IsNot Nothing Then
                If Me.AllowBackordersFlag = True Then
                    Me.WebDisplayOutOfStockFlag = Me.Product.OrganizationUnit.DefaultInventoryWebDisplayOutOfStockFlag
                End If
                Me.LimitedQuantityThreshold = Me.Product.OrganizationUnit.DefaultInventoryLimitedQuantityThreshold
            End If

            'Preorder Availabledate 
            InvalidPreOrderDateIssue.Assert(MyBase.PreorderAvailableDate <> Nothing AndAlso MyBase.PreorderAvailableDate < MyBase.Product.AvailableDate, Me)

        End Sub

#End Region

    End Class

End Namespace
