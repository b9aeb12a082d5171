Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo

    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

        ''' <summary>
        ''' Sets customer information for the order master i.e. the ship-bill customer, addresses,
        ''' currency, credit status etc. It also propogates this change to the detail customer if current
        ''' detail record is tied to the same customer.
        ''' If the IsBillCustomer is true then it only validates and sets information for bill customer.
        ''' The IsBillCustomer is flagged only when the control is already in call of Ship customer.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Function SetCustomerInfo(Optional ByVal IsBillCustomer As Boolean = False) As Boolean
            If Not IsBillCustomer Then
                If Not Me.IsCustomerValid(CALNENIX.Enumerations.OrderInfo.OrderCustomer.Ship) Then Return False
                If Me.ShipMasterCustomerId.Length <> 0 Then
                    Me._PreventRecursion = True
                    Me.PropogateShipCustomerToDetail()
                    ' The advertising customer's address is used only when it has an id and the
                    ' order has an advertising contract. Otherwise ShipAddressId is zeroed so
                    ' SetAddressInfo picks the default shipping or primary address.
                    If Not Me.ShipToCustomer Is Nothing AndAlso Not Me.ShipToCustomer.AdvertisingCustomer Is Nothing AndAlso
                        Me.ShipToCustomer.AdvertisingCustomer.CustomerAddressId > 0 AndAlso Me.AdvertisingContractId > 0 Then

                        Me.ShipAddressTypeCode.Code = Me.ShipToCustomer.AdvertisingCustomer.AddressTypeCodeString
                        Me.ShipAddressId = Me.ShipToCustomer.AdvertisingCustomer.CustomerAddressId
                    Else
                        Me.ShipAddressId = 0
                    End If
                    If Not Me.SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Ship) Then
                        ' If the ship address raised a pending address issue, the bill side is
                        ' copied from the ship side. Both sides then name the same customer and
                        ' address before the call returns False.
                        If Not Me.ValidationIssues(InvalidCustomerAddressIssue.GetKey(Me, Enumerations.OrderInfo.OrderCustomer.Ship)) Is Nothing OrElse
                            Not Me.ValidationIssues(InvalidCustomerAddressIssueForNewOrder.GetKey(Me, Enumerations.OrderInfo.OrderCustomer.Ship)) Is Nothing Then
                            Me.BillMasterCustomerId = Me.ShipMasterCustomerId
                            Me.BillSubCustomerId = Me.ShipSubCustomerId
                            Me.BillAddressTypeCode.Code = Me.ShipAddressTypeCodeString
                            Me.BillAddressId = Me.ShipAddressId
                        End If
                        Return False
                    End If
                    ' SetAddressInfo clears _PreventRecursion when it returns, so it is set again
                    ' here before the bill fields are assigned below.
                    Me._PreventRecursion = True
                    If Me.BillMasterCustomerId.Length = 0 Then
                        Dim bIsBillCustomerValid As Boolean
                        'For FND002 billing of subcustomer is not allowed
                        If If(Me.Application = "FND002" OrElse Me.ShipToCustomer.BillPrimaryAccountFlag = False, False, True) And Me.ShipToCustomer.SubCustomerId > 0 Then
                            Me.BillMasterCustomerId = Me.ShipMasterCustomerId
                            Me.BillSubCustomerId = 0
                            If Not Me.IsCustomerValid(Enumerations.OrderInfo.OrderCustomer.Bill) Then Return False
                            bIsBillCustomerValid = True
                        Else
                            'For FND002 order for primary employer is not allowed
                            If If(Me.Application = "FND002" OrElse Me.ShipToCustomer.BillPrimaryEmployerFlag = False, False, True) And Me.ShipToCustomer.SubCustomerId = 0 AndAlso Not (Me.ShipToCustomer.PrimaryEmployer Is Nothing) Then
                                Me.BillMasterCustomerId = Me.ShipToCustomer.PrimaryEmployer.MasterCustomerId
                                Me.BillSubCustomerId = Me.ShipToCustomer.PrimaryEmployer.SubCustomerId
                                ' The result is cached together with a flag recording that it was
                                ' fetched.
                                Me._CanBillPrimaryEmployer = Me.IsCustomerValid(Enumerations.OrderInfo.OrderCustomer.Bill)
                                Me._billPrimaryEmployerRetrieved = True
                                ' Only WEB orders fall back to the ship customer when the employer
                                ' fails IsCustomerValid. Other order methods keep the employer as
                                ' bill customer, and any issues raised for it remain in
                                ' ValidationIssues.
                                bIsBillCustomerValid = If(Not Me._CanBillPrimaryEmployer AndAlso Me.OrderMethodCodeString = "WEB", False, True)
                            End If
                        End If
                        ' Reached when neither rule above applied, or when a WEB order's employer
                        ' failed validation. The ship customer then bills itself.
                        If Not bIsBillCustomerValid Then
                            Me.BillMasterCustomerId = Me.ShipMasterCustomerId
                            Me.BillSubCustomerId = Me.ShipSubCustomerId
                            If Not Me.IsCustomerValid(Enumerations.OrderInfo.OrderCustomer.Bill) Then Return False
                        End If
                        If Not Me.SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Bill) Then
                            Return False
                        End If
                        ' Marks that the bill customer was set in this call, so the currency block
                        ' below runs.
                        IsBillCustomer = True
                    End If

                    Me.SetEmployerDetailForOrder()
                ElseIf Me.BillMasterCustomerId <> "" AndAlso Me.ShipMasterCustomerId.Length = 0 Then
                    Me.ShipMasterCustomerId = Me.BillMasterCustomerId
                    Me.ShipSubCustomerId = Me.BillSubCustomerId
                    If Not Me.SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Ship) Then Return False
                End If
            ElseIf IsBillCustomer = True Then
                ' Reset on each bill-customer run, and set again only when the bill address fails
                ' below.
                Me._IsBillAddressBad = False
                If Not Me.IsCustomerValid(Enumerations.OrderInfo.OrderCustomer.Bill) Then Return False
                ' currency is set from the bill customer's code.
                'remove the addressId that is assigned to the bill customer object in the previous run as new bill customer has been selected
                Me.BillAddressId = 0
                If Not Me.SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Bill) Then
                    'all done exit
                    Me._IsBillAddressBad = True
                    Return False
                End If
                If Me.ShipMasterCustomerId.Length <> 0 Then
                    If Me.BillMasterCustomerId.Length = 0 Then
                        Me.BillMasterCustomerId = Me.ShipMasterCustomerId
                        Me.BillSubCustomerId = Me.ShipSubCustomerId

                        If Not ValidateCreditStatusForBillCustomer() Then Return False

                        If Not Me.SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Bill) Then Return False
                    End If
                Else
                    ' With no ship customer, the bill customer and its address become the ship
                    ' side as well.
                    If Me.BillMasterCustomerId <> "" AndAlso Me.ShipMasterCustomerId.Length = 0 Then
                        Me.ShipMasterCustomerId = Me.BillMasterCustomerId
                        Me.ShipSubCustomerId = Me.BillSubCustomerId
                        If Not Me.SetAddressInfo(Enumerations.OrderInfo.OrderCustomer.Ship) Then Return False
                    End If
                End If
            End If
            ' Added to set Currency Code when order is performed for
            ' organization customer. Ship customer currency code is
            ' set from default address of Bill customer.
            If Me.BillMasterCustomerId.Length > 0 Then
                ' Currency follows the bill customer only when the bill customer was set in this
                ' call and the order currency is not locked.
                If IsBillCustomer AndAlso Not Me.IsOrderCurrencyLocked Then
                    Dim strCurrencyCode As String = Me.GetCustomerCurrency
                    ' The exchange rate is recalculated only when the code actually changes.
                    If Not Utilities.StringsEqual(strCurrencyCode, Me.CurrencyCodeString) Then
                        Me.CurrencyCode.Code = strCurrencyCode
                        Me.SetExchangeRate()
                    End If
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Applies only to individual ("I") ship customers. The order's employer is copied from
        ''' PrimaryEmployer, or cleared when there is none. Other record types leave the employer
        ''' fields unchanged.
        ''' </summary>
        Private Sub SetEmployerDetailForOrder()
            If Not Me.ShipToCustomer Is Nothing Then
                If Me.ShipToCustomer.RecordType = "I" Then
                    If Not Me.ShipToCustomer.PrimaryEmployer Is Nothing Then
                        Me.EmployerMasterCustomerId = Me.ShipToCustomer.PrimaryEmployer.MasterCustomerId
                        Me.EmployerSubCustomerId = Me.ShipToCustomer.PrimaryEmployer.SubCustomerId

                    ElseIf Not Me.EmployerMasterCustomerId Is Nothing Then
                        Me.EmployerMasterCustomerId = Nothing
                        Me.EmployerSubCustomerId = 0
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Validates whether supplied customer type is a valid existing customer or not.
        ''' Checks for customer active status
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Function IsCustomerValid(ByVal CustomerType As Integer, Optional ByVal oDetail As IOrderDetail = Nothing) As Boolean
            Dim oCustomer As ICustomer
            Dim cCustomerInvalid As String = String.Empty
            Dim cCustomerNotActive As String = String.Empty
            Dim cCustomerCannotPlaceOrder As String = String.Empty

            oCustomer = Nothing

            Select Case CustomerType
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.Bill
                    'If we are setting information for bill customer then
                    '  check validity of the bill customer.
                    If Me.BillMasterCustomerId.Length > 0 Then
                        oCustomer = Me.BillToCustomer
                        cCustomerInvalid = InvalidCustomerIssue.GetKey(Me, CustomerType)
                        cCustomerNotActive = CustomerNotActiveIssue.GetKey(Me, CustomerType)
                        cCustomerCannotPlaceOrder = CustomerCannotPlaceOrderIssue.GetKey(Me)
                    End If
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.Ship
                    'If we are setting information for ship customer then
                    '  check validity of the ship customer.
                    If Me.ShipMasterCustomerId.Length > 0 Then
                        oCustomer = Me.ShipToCustomer
                        cCustomerInvalid = InvalidCustomerIssue.GetKey(Me, CustomerType)
                        cCustomerNotActive = CustomerNotActiveIssue.GetKey(Me, CustomerType)
                    End If
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.OrderDetailShipCustomer
                    If oDetail Is Nothing Then
                        Me.ValidationIssues.Assert(True,
                                New InvalidParameterIssue(Me, "Order Detail has to be passed",
                                "IsCustomerValid"))
                        Return False
                    End If
                    ' A detail with no ship customer returns False without raising any issue.
                    If oDetail.ShipMasterCustomerId.Length = 0 Then
                        Return False
                    End If
                    oCustomer = oDetail.ShipCustomer
                    cCustomerInvalid = InvalidCustomerIssue.GetKey(oDetail, CustomerType)
                    cCustomerNotActive = CustomerNotActiveIssue.GetKey(oDetail, CustomerType)
            End Select

            ' An empty customer id also ends here. It is reported as an invalid customer and
            ' returns False.
            If oCustomer Is Nothing Then
                If Not Me.ValidationIssues.Contains(cCustomerInvalid) Then
                    Me.ValidationIssues.Add(New InvalidCustomerIssue(Me, CustomerType))
                    ' An issue already answered when added is removed at once, yet the method
                    ' still returns False.
                    If Me.ValidationIssues.Item(cCustomerInvalid).Responded Then
                        Me.ValidationIssues.Remove(cCustomerInvalid)
                    End If
                End If
                Return False
            Else
                ' Passing a check removes that check's earlier issue, so stale issues from a
                ' previous customer disappear.
                If Me.ValidationIssues.Contains(cCustomerInvalid) Then
                    Me.ValidationIssues.Remove(cCustomerInvalid)
                End If
            End If

            If Not oCustomer.IsCustomerActive Then
                If Not Me.ValidationIssues.Contains(cCustomerNotActive) Then
                    Me.ValidationIssues.Add(New CustomerNotActiveIssue(Me, oCustomer.LabelName,
                                                                                    CustomerType))
                    If Me.ValidationIssues.Item(cCustomerNotActive).Responded Then
                        Me.ValidationIssues.Remove(cCustomerNotActive)
                    End If
                Else
                    ' An existing issue is not added again. Only its customer name is refreshed to
                    ' the current customer.
                    CType(Me.ValidationIssues.Item(cCustomerNotActive), CustomerNotActiveIssue).CustomerName =
                                                                                                            oCustomer.LabelName
                End If
                Return False
            Else
                If Me.ValidationIssues.Contains(cCustomerNotActive) Then
                    Me.ValidationIssues.Remove(cCustomerNotActive)
                End If
            End If
            ' Only the bill customer must be allowed to place orders and must pass the credit
            ' check. The credit check runs last, after existence, active status and
            ' CanPlaceOrderFlag have passed.
            If CustomerType = CALNENIX.Enumerations.OrderInfo.OrderCustomer.Bill Then 'only for the bill customer we check whether customer can place order.
                'If not able to place order on billing customer then return false
                'checking whether the billing customer can place that order
                If Not oCustomer.CanPlaceOrderFlag Then
                    If Not Me.ValidationIssues.Contains(cCustomerCannotPlaceOrder) Then
                        Me.ValidationIssues.Add(New CustomerCannotPlaceOrderIssue(Me, oCustomer.LabelName))
                        If Me.ValidationIssues.Item(cCustomerCannotPlaceOrder).Responded Then
                            Me.ValidationIssues.Remove(cCustomerCannotPlaceOrder)
                        End If
                    Else
                        CType(Me.ValidationIssues.Item(cCustomerCannotPlaceOrder),
                                                            CustomerCannotPlaceOrderIssue).CustomerName = oCustomer.LabelName
                    End If
                    Return False
                Else
                    If Me.ValidationIssues.Contains(cCustomerCannotPlaceOrder) Then
                        Me.ValidationIssues.Remove(cCustomerCannotPlaceOrder)
                    End If
                End If
                If Not Me.ValidateCreditStatusForBillCustomer() Then Return False
            End If
            Return True
        End Function

        '''<summary>
        ''' An event on field change on customer information, which checks if customer
        ''' id has changed, then resets the customer information to null.
        ''' This will lead to reloading of customer information as customer information
        ''' if it has been gathered it php api is destorying the workflows
        ''' prepared in api. This needs to avoided.
        '''</summary>
        Private Sub ValidateCustomerChange(ByVal CustomerId As String, ByVal SubCustomerId As Integer, ByVal CustomerType As Enumerations.OrderInfo.OrderCustomer)
            ' Detached rows are ignored, so changes made before the row is attached never force a
            ' reload.
            If Me.SourceRow.RowState = DataRowState.Detached Then Exit Sub
            'Added to cover scenario of change of customer id size. In this case we need to remove customer object, so that
            'it is reloaded
            If CustomerId.Length <> [Global].App.ApplicationRuntimeParameters.CustomerIDLength Then
                CustomerId = CustomerId.PadLeft([Global].App.ApplicationRuntimeParameters.CustomerIDLength, "0"c)
                If Functions.IsNumeric(CustomerId) AndAlso CInt(CustomerId) = 0 Then
                    CustomerId = ""
                End If
            End If
            Select Case CustomerType
                Case Enumerations.OrderInfo.OrderCustomer.Ship
                    ' A different id or sub-customer marks the cached customer child as not
                    ' filled, so it is loaded again on next access.
                    If Not Utilities.StringsEqual(Me.ShipMasterCustomerId, CustomerId) OrElse Not SubCustomerId = Me.ShipSubCustomerId Then
                        If Not Me.Children("ShipToCustomer") Is Nothing Then
                            Me.Children("ShipToCustomer").IsFilled = False
                        End If
                    End If
                Case Enumerations.OrderInfo.OrderCustomer.Bill
                    If Not Utilities.StringsEqual(Me.BillMasterCustomerId, CustomerId) OrElse Not SubCustomerId = Me.BillSubCustomerId Then
                        If Not Me.Children("BillToCustomer") Is Nothing Then
                            Me.Children("BillToCustomer").IsFilled = False
                        End If
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Validate the credit status of the bill customer and return false if the credit status is STOP
        ''' </summary>
        ''' <remarks>Credit status check is skipped for FND002 and for orders created in preview mode.</remarks>
        Private Function ValidateCreditStatusForBillCustomer() As Boolean
            Dim issuekey As String = CustomerCreditIssue.GetKey(Me)
            ' FND002 and preview-mode orders skip the credit check entirely and leave any existing
            ' credit issue untouched.
            If Me.Application = "FND002" OrElse CType(Me.Container, CALNENIX.API.OrderInfo.IOrderMasters).CreateOrderInPreviewMode Then
                Return True
            End If

            ' Only the first entry of CreditInfoList is examined, not the entry matched by
            ' organization in CreditInfo.
            If Me.IsBillCreditStatusStop Then
                AddCreditIssue("STOP")
                Return False
            End If

            ' A WARN status raises a warning but still returns True. WARN or STOP with a credit
            ' limit of 0 raises nothing and clears any credit issue.
            If Me.BillToCustomer.CreditInfoList.Count > 0 AndAlso
                Utilities.StringsEqual(Me.BillToCustomer.CreditInfoList(0).CreditStatusCodeString, "WARN") AndAlso
                Me.BillToCustomer.CreditInfoList(0).CreditLimit > 0 Then
                AddCreditIssue("WARN")
                Return True
            End If

            If Me.ValidationIssues.Contains(issuekey) Then
                Me.ValidationIssues.Remove(issuekey)
            End If

            Return True
        End Function

        Private Sub AddCreditIssue(ByVal IssueType As String)
            Dim issuekey As String = CustomerCreditIssue.GetKey(Me)
            ' An existing credit issue is kept as is, even if it was raised for the other status.
            ' The limit is copied only for WARN.
            If Not Me.ValidationIssues.Contains(issuekey) Then
                Dim credIssue As New CustomerCreditIssue(Me, Me.BillToCustomer.LabelName)
                If IssueType = "STOP" Then
                    credIssue.IsStop = True
                Else
                    credIssue.CustomerLimit = Me.BillToCustomer.CreditInfoList(0).CreditLimit
                    credIssue.IsWarn = True
                End If

                Me.ValidationIssues.Add(credIssue)
                ' An issue already answered when added is removed at once. The caller's return
                ' value does not change.
                If Me.ValidationIssues.Item(issuekey).Responded Then
                    Me.ValidationIssues.Remove(issuekey)
                End If
            End If
        End Sub

        '**********************************************************************************
        ' Class : <Orders>
        ' Property: IsBillCreditStatusStop (Boolean)
        '
        ' Returns True if the credit status of the bill customer is STOP
        ' False otherwise
        '**********************************************************************************
        Public Overrides ReadOnly Property IsBillCreditStatusStop() As Boolean
            Get
                Me._IsBillCreditStatusStop = False
                ' Recomputed on every read. STOP counts only when the credit limit is above 0.
                ' Example: STOP with limit 0 gives False.
                If Not Me.BillToCustomer Is Nothing AndAlso Me.BillToCustomer.CreditInfoList.Count > 0 _
                        AndAlso Utilities.StringsEqual(Me.BillToCustomer.CreditInfoList(0).CreditStatusCodeString, "STOP") _
                        AndAlso Me.BillToCustomer.CreditInfoList(0).CreditLimit > 0 Then
                    Me._IsBillCreditStatusStop = True
                End If
                Return Me._IsBillCreditStatusStop
            End Get
        End Property

        ''' <summary>
        ''' Checks for the existing of customer address for valid address status and
        ''' whether we are not taking creating non existing address
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Function SetAddressInfo(ByVal CustomerType As Enumerations.OrderInfo.OrderCustomer) As Boolean
            Dim cstAddrNotFound As InvalidCustomerAddressIssue = Nothing
            Dim cstAddrNotFoundForTypeCode As InvalidCustomerAddressIssueForNewOrder = Nothing
            Dim cAddrNotFoundIssueKey As String = String.Empty
            Dim cAddrNotFoundForTypeCodeIssueKey As String = String.Empty
            Dim strStatusCode As String = String.Empty
            Dim bFoundStatus As Boolean = True
            Dim oCustomerAddress As API.CustomerInfo.ICustomerAddressDetail = Nothing
            Dim bAddressNotFound As Boolean
            Dim bAddressNotFoundForTypeCode As Boolean
            Dim oCustomerAddresses() As IBusinessObject

            Select Case CustomerType
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.Bill
                    If Me.BillToCustomer Is Nothing Then Return False
                    cAddrNotFoundIssueKey = InvalidCustomerAddressIssue.GetKey(Me, Enumerations.OrderInfo.OrderCustomer.Bill)
                    cAddrNotFoundForTypeCodeIssueKey = InvalidCustomerAddressIssueForNewOrder.GetKey(Me, Enumerations.OrderInfo.OrderCustomer.Bill)
                    ' The guard stays set while order fields are assigned. It is cleared at the
                    ' end and on the early returns after a No answer.
                    Me._PreventRecursion = True
                    Me.BillCustomerClassCode.Code = Me.BillToCustomer.CustomerClassCode.Code
                    Me.BillCustomerStatusCode.Code = Me.BillToCustomer.CustomerStatusCode.Code
                    'Check if we are validating the AddressId set in ICustomer
                    If Me.BillAddressId <> 0 Then
                        oCustomerAddresses = Me.BillToCustomer.GetAddressDetailArray(Me.BillAddressId)
                        If oCustomerAddresses Is Nothing OrElse oCustomerAddresses.Length = 0 Then
                            'Address was not even filled in ICustomer. Way bad
                            bAddressNotFound = True
                        Else
                            ' Set whenever the id matched any address, whether or not the type
                            ' lookup below succeeds. A matched id with a non-GOOD status is
                            ' therefore also reported as not found for its type code.
                            bAddressNotFoundForTypeCode = True
                            oCustomerAddress = Me.BillToCustomer.GetAddressDetail(oCustomerAddresses, Me.BillAddressTypeCodeString)
                            If Not oCustomerAddress Is Nothing Then
                                strStatusCode = oCustomerAddress.AddressStatusCodeString
                            Else
                                'There were no addresses found for the AddressType supplied.
                                bAddressNotFound = True
                            End If
                        End If
                    Else
                        ' With no preset id, the default billing address is used first, then the
                        ' primary address.
                        If Me.BillToCustomer.DefaultBillingAddress Is Nothing Then
                            If Me.BillToCustomer.PrimaryAddress Is Nothing Then
                                bAddressNotFound = True
                            Else
                                Me.BillAddressTypeCode.Code = Me.BillToCustomer.PrimaryAddress.AddressTypeCode.Code
                                Me.BillAddressId = Me.BillToCustomer.PrimaryAddress.CustomerAddressId
                                strStatusCode = Me.BillToCustomer.PrimaryAddress.AddressStatusCode.Code
                            End If
                        Else
                            Me.BillAddressTypeCode.Code = Me.BillToCustomer.DefaultBillingAddress.AddressTypeCode.Code
                            Me.BillAddressId = Me.BillToCustomer.DefaultBillingAddress.CustomerAddressId
                            strStatusCode = Me.BillToCustomer.DefaultBillingAddress.AddressStatusCode.Code
                        End If
                    End If
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.Ship
                    If Me.ShipToCustomer Is Nothing Then Return False
                    Me._PreventRecursion = True
                    cAddrNotFoundIssueKey = InvalidCustomerAddressIssue.GetKey(Me, Enumerations.OrderInfo.OrderCustomer.Ship)
                    cAddrNotFoundForTypeCodeIssueKey = InvalidCustomerAddressIssueForNewOrder.GetKey(Me, Enumerations.OrderInfo.OrderCustomer.Ship)
                    Me.ShipCustomerClassCode.Code = Me.ShipToCustomer.CustomerClassCode.Code
                    Me.ShipCustomerStatusCode.Code = Me.ShipToCustomer.CustomerStatusCode.Code
                    If Me.ShipAddressId <> 0 Then
                        oCustomerAddresses = Me.ShipToCustomer.GetAddressDetailArray(Me.ShipAddressId)
                        If oCustomerAddresses Is Nothing OrElse oCustomerAddresses.Length = 0 Then
                            'Address was not even filled in ICustomer. Way bad
                            bAddressNotFound = True
                        Else
                            bAddressNotFoundForTypeCode = True
                            oCustomerAddress = Me.ShipToCustomer.GetAddressDetail(oCustomerAddresses, Me.ShipAddressTypeCodeString)
                            If Not oCustomerAddress Is Nothing Then
                                strStatusCode = oCustomerAddress.AddressStatusCodeString
                            Else
                                'There were no addresses found for the AddressType supplied.
                                bAddressNotFound = True
                            End If
                        End If
                    Else
                        If Me.ShipToCustomer.DefaultShippingAddress Is Nothing Then
                            If Me.ShipToCustomer.PrimaryAddress Is Nothing Then
                                ' With no default shipping or primary address this stays False,
                                ' but strStatusCode stays empty. The GOOD check below therefore
                                ' still flags it, as a bad address rather than a missing one.
                                bAddressNotFound = False
                            Else
                                Me.ShipAddressTypeCode.Code = Me.ShipToCustomer.PrimaryAddress.AddressTypeCode.Code
                                Me.ShipAddressId = Me.ShipToCustomer.PrimaryAddress.CustomerAddressId
                                strStatusCode = Me.ShipToCustomer.PrimaryAddress.AddressStatusCode.Code
                            End If
                        Else
                            Me.ShipAddressTypeCode.Code = Me.ShipToCustomer.DefaultShippingAddress.AddressTypeCode.Code
                            Me.ShipAddressId = Me.ShipToCustomer.DefaultShippingAddress.CustomerAddressId
                            strStatusCode = Me.ShipToCustomer.DefaultShippingAddress.AddressStatusCode.Code
                        End If
                    End If
                    ' New orders record that a ship address was chosen whenever the lookup did not
                    ' mark it as missing.
                    If Not bAddressNotFound AndAlso Me.IsNewObjectFlag Then Me.IsMasterShipAddressChanged = True
            End Select
            'For new order in preview mode, we do not void the order, so instead of having two flagging processes,
            'we have a common framework at api level for creating the orders flagged in preview. This mode
            'enforces the order to be created in void mode. All such orders have following characteristics
            ' 1. Impact History Record is false
            ' 2. Impact Status History Record is false
            ' 3. Impact Inventory is false
            ' 4. Impact Accounting is false - This is no account impact.
            ' 5. IsVoid is forcibly set to the processing of copy order.
            ' We are making an exception here to allow the creation of order
            ' which impacts history too, by setting isVoid flag as do details of
            ' imact record to true. We therefore deviate from the norm of CALNENIX, which
            ' says whenever IsVoid is true, there will be no impact on history, account, inventory and status machines.
            ' So that we retain the IsVoid = true's CALNENIX design, we are removing all the validation that IsVoid will
            ' enforce like Inventory not available, account not having proper tender type, status not being proper and lastly credit check.
            'This works in collaboration in APINGwWeb's CheckoutFactory(..) method, that
            ' sets this flag to prevent order duplication for Renewal prompt. This method becomes the path for
            ' flag-preview order path as well.
            'We do not remove validations for statushistory, as that status should be valid always, so is the history table.
            If Not CType(Me.Container, CALNENIX.API.OrderInfo.IOrderMasters).CreateOrderInPreviewMode AndAlso Not _
                CType(Me.Container, CALNENIX.API.OrderInfo.IOrderMasters).SkipBadAddressValidation Then
                ' Any status other than "GOOD", including an empty status, is treated as a bad
                ' address.
                If bAddressNotFound OrElse Not Utilities.StringsEqual(strStatusCode, "GOOD") Then
                    cstAddrNotFound = Me.GetCustomerAddressIssue(CustomerType)
                    cstAddrNotFoundForTypeCode = Me.GetCustomerAddressIssueForNewOrder(CustomerType)

                    ' New orders use the new-order issue. Existing orders use the address issue,
                    ' marked either not found or bad.
                    If Me.ObjectState = BusinessObjectState.NewObject Then
                        cstAddrNotFoundForTypeCode.IsNewOrder = True
                    Else
                        If bAddressNotFound Then
                            cstAddrNotFound.IsAddressNotFound = True
                        Else
                            cstAddrNotFound.IsBadAddress = True
                        End If
                    End If
                    If bAddressNotFoundForTypeCode Then
                        cstAddrNotFound.AddressNotFoundForTypeCode = True
                    End If
                    ' On a new order whose bill and ship sides point to the same customer,
                    ' sub-customer and address id, no issue is raised and the method returns True.
                    ' This stops the same address from being flagged once for each side.
                    If (Me.ObjectState <> BusinessObjectState.NewObject) OrElse _
                        Not Utilities.StringsEqual(Me.BillMasterCustomerId, Me.ShipMasterCustomerId) OrElse _
                        Not (Me.BillSubCustomerId = Me.ShipSubCustomerId) OrElse _
                        Not (Me.BillAddressId = Me.ShipAddressId) Then

                        ' Orders whose first detail was transferred from another order raise no
                        ' address prompt.
                        If Me.Details.Count > 0 AndAlso Me.Details(0).TransferFromOrder.Length > 0 Then
                            'Do not do anything
                        Else
                            If Me.ObjectState = BusinessObjectState.NewObject Then
                                ' New order: an unanswered issue returns False. A No answer clears
                                ' ShipMasterCustomerId, even when CustomerType is Bill, and
                                ' returns False. Any other answer accepts the address and returns
                                ' True.
                                Me.ValidationIssues.Add(cstAddrNotFoundForTypeCode)
                                If Me.ValidationIssues.Item(cAddrNotFoundForTypeCodeIssueKey).Responded Then
                                    cstAddrNotFoundForTypeCode = CType(Me.ValidationIssues.Item(cAddrNotFoundForTypeCodeIssueKey), InvalidCustomerAddressIssueForNewOrder)
                                    'Set Shipping Information Empty if user is trying to create an order with a bad address 
                                    If Me.ValidationIssues.Item(cAddrNotFoundForTypeCodeIssueKey).Response.StandardResponseValue = API.Core.Validation.StandardResponseEnum.No Then
                                        Me.ShipMasterCustomerId = String.Empty
                                        Me.ValidationIssues.Remove(cAddrNotFoundForTypeCodeIssueKey)
                                        Me._PreventRecursion = False
                                        Return False
                                    End If
                                Else
                                    Return False
                                End If
                                Me.ValidationIssues.Remove(cAddrNotFoundForTypeCodeIssueKey)
                                bFoundStatus = True
                            Else 'For old orders, we do not check for the address.
                                ' Existing order: an unanswered issue gives False. An answered
                                ' not-found issue is removed and gives False. An answered
                                ' bad-address issue is accepted and gives True, unless the No
                                ' answer below ends the call.
                                Me.ValidationIssues.Add(cstAddrNotFound)
                                If Me.ValidationIssues.Item(cAddrNotFoundIssueKey).Responded Then
                                    cstAddrNotFound = CType(Me.ValidationIssues.Item(cAddrNotFoundIssueKey), InvalidCustomerAddressIssue)
                                    If cstAddrNotFound.IsAddressNotFound Then
                                        If Me.ValidationIssues.Item(cAddrNotFoundIssueKey).Responded Then
                                            Me.ValidationIssues.Remove(cAddrNotFoundIssueKey)
                                        End If
                                        bFoundStatus = False
                                    Else
                                        'If user selects to use the entered the Address which is Bad and CreateOrderInPreviewMode is true .so reset the customer details to orginal values
                                        If Me.ValidationIssues.Item(cAddrNotFoundIssueKey).Response.StandardResponseValue = API.Core.Validation.StandardResponseEnum.No Then
                                            ' Previous address values are restored only for
                                            ' preview-mode or transferred orders whose ship
                                            ' customer still matches its original values.
                                            ' Otherwise a No answer removes the issue and returns
                                            ' False.
                                            If (Me.ObjectState = BusinessObjectState.NewObjectInPreviewMode OrElse (Me.Details.Count > 0 AndAlso Me.Details(0).TransferFromOrder.Length > 0)) Then
                                                ' This change for Renewal , while adding the Balance SO.it should reset to only when the ship address and bill address are same  
                                                'restore Shipaddress details back to origal values
                                                If Me.ShipMasterCustomerId = CStr(Me.GetOriginalPropertyValue("ShipMasterCustomerId")) AndAlso Me.ShipSubCustomerId = CInt(Me.GetOriginalPropertyValue("ShipSubCustomerId")) Then
                                                    Me.ShipAddressTypeCode.Code = cstAddrNotFound.PreviousAddressType
                                                    Me.ShipAddressId = cstAddrNotFound.PreviousAddressId
                                                Else
                                                    Me.ValidationIssues.Remove(cAddrNotFoundIssueKey)
                                                    Me._PreventRecursion = False
                                                    Return False
                                                End If
                                            End If
                                        End If
                                        Me.ValidationIssues.Remove(cAddrNotFoundIssueKey)
                                        bFoundStatus = True
                                    End If
                                Else
                                    bFoundStatus = False
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Any issue still unanswered here is removed, so it does not outlive this call. The
            ' early return for an unanswered new-order issue skips this step and leaves that issue
            ' in place.
            If Me.ValidationIssues.Contains(cAddrNotFoundIssueKey) AndAlso Not _
                    Me.ValidationIssues.Item(cAddrNotFoundIssueKey).Responded Then
                Me.ValidationIssues.Remove(cAddrNotFoundIssueKey)
            End If
            If Me.ValidationIssues.Contains(cAddrNotFoundForTypeCodeIssueKey) AndAlso Not _
                    Me.ValidationIssues.Item(cAddrNotFoundForTypeCodeIssueKey).Responded Then
                Me.ValidationIssues.Remove(cAddrNotFoundForTypeCodeIssueKey)
            End If
            Me._PreventRecursion = False
            Return bFoundStatus
        End Function

        Private Function GetCustomerAddressIssueForNewOrder(ByVal CustomerType As Enumerations.OrderInfo.OrderCustomer) As InvalidCustomerAddressIssueForNewOrder
            Dim cCustomerName As String
            Dim cAddrNotFoundForTypeCodeIssueKey As String
            Dim cstAddrNotFoundForTypeCode As InvalidCustomerAddressIssueForNewOrder
            cAddrNotFoundForTypeCodeIssueKey = InvalidCustomerAddressIssueForNewOrder.GetKey(Me, CustomerType)
            If CustomerType = CALNENIX.Enumerations.OrderInfo.OrderCustomer.Bill Then
                cCustomerName = Me.BillToCustomer.LabelName
            Else
                cCustomerName = Me.ShipToCustomer.LabelName
            End If
            ' The issue already stored under this key is reused, so repeated calls update one
            ' issue instead of adding duplicates.
            If Me.ValidationIssues.Contains(cAddrNotFoundForTypeCodeIssueKey) Then
                cstAddrNotFoundForTypeCode = CType(Me.ValidationIssues.Item(cAddrNotFoundForTypeCodeIssueKey), InvalidCustomerAddressIssueForNewOrder)
            Else
                cstAddrNotFoundForTypeCode = New InvalidCustomerAddressIssueForNewOrder(Me, cCustomerName, CustomerType, 0)
            End If
            If CustomerType = CALNENIX.Enumerations.OrderInfo.OrderCustomer.Bill Then
                cstAddrNotFoundForTypeCode.CustomerName = cCustomerName
            Else
                cstAddrNotFoundForTypeCode.CustomerName = cCustomerName
            End If
            Return cstAddrNotFoundForTypeCode
        End Function

        Private Function GetCustomerAddressIssue(ByVal CustomerType As Enumerations.OrderInfo.OrderCustomer) As InvalidCustomerAddressIssue
            Dim cCustomerName As String
            Dim cAddrNotFoundIssueKey As String
            Dim cstAddrNotFound As InvalidCustomerAddressIssue
            cAddrNotFoundIssueKey = InvalidCustomerAddressIssue.GetKey(Me, CustomerType)
            If CustomerType = CALNENIX.Enumerations.OrderInfo.OrderCustomer.Bill Then
                cCustomerName = Me.BillToCustomer.LabelName
            Else
                cCustomerName = Me.ShipToCustomer.LabelName
            End If
            If Me.ValidationIssues.Contains(cAddrNotFoundIssueKey) Then
                cstAddrNotFound = CType(Me.ValidationIssues.Item(cAddrNotFoundIssueKey), InvalidCustomerAddressIssue)
            Else
                cstAddrNotFound = New InvalidCustomerAddressIssue(Me, cCustomerName, CustomerType, 0)
            End If
            ' The changed values hold the current address. The previous values come from
            ' _PreservedOrderMaster when it exists, otherwise from the current address too.
            If CustomerType = CALNENIX.Enumerations.OrderInfo.OrderCustomer.Bill Then
                cstAddrNotFound.CustomerName = cCustomerName
                cstAddrNotFound.ChangedAddressId = Me.BillAddressId
                cstAddrNotFound.ChangedAddressType = Me.BillAddressTypeCode.Code
                If Me._PreservedOrderMaster Is Nothing Then
                    cstAddrNotFound.PreviousAddressId = Me.BillAddressId
                    cstAddrNotFound.PreviousAddressType = Me.BillAddressTypeCode.Code
                Else
                    cstAddrNotFound.PreviousAddressId = CType(Me._PreservedOrderMaster.GetValue("BillAddressId", 0), Long)
                    cstAddrNotFound.PreviousAddressType = CType(Me._PreservedOrderMaster.GetValue("BillAddressTypeCode", 0), String)
                End If
            Else
                cstAddrNotFound.CustomerName = cCustomerName
                cstAddrNotFound.ChangedAddressId = Me.ShipAddressId
                cstAddrNotFound.ChangedAddressType = Me.ShipAddressTypeCode.Code
                If Me._PreservedOrderMaster Is Nothing Then
                    cstAddrNotFound.PreviousAddressId = Me.ShipAddressId
                    cstAddrNotFound.PreviousAddressType = Me.ShipAddressTypeCode.Code
                Else
                    cstAddrNotFound.PreviousAddressId = CType(Me._PreservedOrderMaster.GetValue("ShipAddressId", 0), Long)
                    cstAddrNotFound.PreviousAddressType = CType(Me._PreservedOrderMaster.GetValue("ShipAddressTypeCode", 0), String)
                End If
            End If
            Return cstAddrNotFound
        End Function

        Public Overrides ReadOnly Property IsCreditInfoExists() As Boolean
            Get
                Return Not Me.CreditInfo Is Nothing
            End Get
        End Property

        ''' <summary>
        ''' Picks the credit entry for the current organization and organization unit.
        ''' IsCreditInfoExists is True only when such an entry exists.
        ''' </summary>
        Private ReadOnly Property CreditInfo() As CALNENIX.API.CustomerInfo.ICustomerCreditInfo
            Get
                Dim ldCreditInfoSearch As New System.Collections.Specialized.ListDictionary
                With ldCreditInfoSearch
                    .Add("OrganizationId", Me.BusinessContext.OrgId)
                    .Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
                End With
                Return Me.BillToCustomer.CreditInfoList.FindObject(ldCreditInfoSearch)
            End Get
        End Property

        '****************************************************************************************
        ' The total amount for lines qualifying for credit limit. Considers actual amounts. Actual amounts
        ' must be supplemented on the details based on the coresponding AmountDisplayMode. This value won't change
        ' when AmountDisplayMode is changed. All the active lines with qualifying statuses participate in this amount.
        '****************************************************************************************
        Private ReadOnly Property EffectiveTotalOrderAmountForCreditLimit() As Decimal
            Get
                ' Sum of each line's effective amount. Lines that shrank reduce the total, so the
                ' result can be negative.
                Dim cRetTotalOrderAmount As Decimal = 0
                If Me.Details.Count > 0 Then
                    For Each oDetail As IOrderDetail In Me.Details
                        cRetTotalOrderAmount += Me.GetEffectiveLineAmountForCreditLimit(oDetail)
                    Next
                End If
                Return cRetTotalOrderAmount
            End Get
        End Property

        ''' <summary>
        ''' For active lines calculates the TotalTxnAmount for new line and the difference of
        ''' TotalTxnAmount with original TotalTxnAmount for older lines.
        ''' </summary>
        ''' <param name="oDetail"></param>
        ''' <returns>Total amount potentially affecting Credit Limit (as decimal)</returns>
        ''' <remarks>Returned values does not consider skipped lines. Only Free/Active lines
        ''' are allowed in credit limit</remarks>
        Private Function GetEffectiveLineAmountForCreditLimit(ByVal oDetail As IOrderDetail) As Decimal
            Dim cRetTotalOrderAmount As Decimal = 0
            Dim cExcessAmountDiscount As Decimal = 0
            With oDetail
                'Check for Active Lines
                If Utilities.StringsEqual(.LineStatusCodeString, "A") Then
                    If .IsNewObjectFlag Then
                        'For New lines, whether active or free, No need to check against original properties, These are new lines.
                        If Me.AmountDisplayMode = CurrencyToDisplay.Base Then
                            cRetTotalOrderAmount = .BaseTotalAmount
                        Else
                            cRetTotalOrderAmount = .ActualTotalAmount
                        End If
                    Else
                        'Check for the previous status of this record
                        If Not .IsNewObjectFlag AndAlso Utilities.StringsEqual(CStr(.GetOriginalPropertyValue("LineStatusCode")), "A") Then
                            'TotalTxnAmount will not change when Order currency changes because it is 
                            'Transaction currency. Actual amount should be subtracted from Transaction
                            ' amount to get the difference.
                            ' If line had no excess amount then TotalTxnAmount will be same as ActualTotalAmount
                            'thus not introducing any updated amount.
                            If Me.AmountDisplayMode = CurrencyToDisplay.Base Then
                                ' Lines that were already active count only their change. Example:
                                ' original 100, now 120 gives 20. A drop from 100 to 80 gives -20
                                ' and lowers the total.
                                cRetTotalOrderAmount = .BaseTotalAmount - CDec(.GetOriginalPropertyValue("BaseTotalAmount"))
                            Else
                                cRetTotalOrderAmount = .ActualTotalAmount - CDec(.GetOriginalPropertyValue("ActualTotalAmount"))
                            End If
                        ElseIf Not .IsNewObjectFlag AndAlso Not Utilities.StringsEqual(CStr(.GetOriginalPropertyValue("LineStatusCode")), "A") Then
                            ' A line moving from a non-active status to active adds TotalTxnAmount
                            ' on top of the amount change. Example: original 0, now 50,
                            ' TotalTxnAmount 50 gives 50 - 0 + 50 = 100.
                            cExcessAmountDiscount = .TotalTxnAmount
                            'Order is transitioning from FREE to ACTIVE status. 
                            If Me.AmountDisplayMode = CurrencyToDisplay.Base Then
                                cRetTotalOrderAmount = .BaseTotalAmount - CDec(.GetOriginalPropertyValue("BaseTotalAmount"))
                            Else
                                cRetTotalOrderAmount = .ActualTotalAmount - CDec(.GetOriginalPropertyValue("ActualTotalAmount"))
                            End If
                            cRetTotalOrderAmount += cExcessAmountDiscount
                        End If
                    End If
                End If
            End With
            Return cRetTotalOrderAmount
        End Function

    End Class

End Namespace
