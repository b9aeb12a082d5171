' Computes the sales tax and VAT for one order line, or for that line's shipping charge. Each
' resulting tax is kept as an OrderTax entry in this collection, and the totals are written back
' onto the order detail. The order-based constructors start the work: CalculateTaxes derives the
' taxable amount from the line's prices, then CalculateSalesAndVatTaxes resolves the taxing
' location through SetTaxInfo and runs CaculateSalesTax and, where allowed, CaculateVatTax. The
' location fields, taxable totals, VAT settings and error flag are instance state shared by these
' steps, so SetTaxInfo must run before either tax routine. Sales tax rates matched for an address
' and tax category are cached in the order master's OrderTaxAddressIds table, so later lines of
' the same order reuse them instead of querying the rate table again.
Option Explicit On
Option Strict Off

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.API.GlobalOptionInfo

Namespace OrderInfo
    <Serializable, Bindable(True), ListBindable(True)> Public Class OrderTaxes
        Inherits CollectionBase
        Implements System.IDisposable

        ''' <summary>
        ''' Built from the organization and unit ids in the constructor; its ids scope the
        ''' collections loaded through [Global].GetCollection.
        ''' </summary>
        Private _BusinessContext As CALNENIX.API.Core.BusinessContext

#Region "Local Variables Declaration"

        ''' <summary>
        ''' The order whose unit tax settings, POS and shopping cart flags and tax cache drive every
        ''' calculation; set by the two order-based constructors and left Nothing by the id-only
        ''' one.
        ''' </summary>
        Private _OrderMaster As IOrderMaster
        Private _TaxableMasterCustomerID As String
        Private _TaxableSubCustomerID As Integer
        ''' <summary>
        ''' Taxing location filled by SetTaxInfo. Sales tax rows are matched against state, county,
        ''' city and postal code, and VAT rows against the country.
        ''' </summary>
        Private _TaxableCountry As String
        Private _TaxableState As String
        Private _TaxableCounty As String
        Private _TaxableCity As String
        ''' <summary>
        ''' Id of the address the location came from. It is the first segment of every tax cache key
        ''' and stays 0 for POS and shopping cart orders. A value of 0 on an FAC line outside POS
        ''' makes CalculateSalesAndVatTaxes stop before any tax is computed.
        ''' </summary>
        Private _TaxableAddressId As Long
        Private _TaxablePostalCode As String

        ''' <summary>
        ''' Taxable amounts in base currency and in the line's own currency. CalculateTaxes derives
        ''' them from the line, and the explicit-amount constructor takes them from its caller. Both
        ''' sales tax and VAT multiply these by their percentages.
        ''' </summary>
        Private _TotalBaseTaxableAmount As Decimal
        Private _TotalActualTaxableAmount As Decimal

        ''' <summary>
        ''' VAT category that the goods VAT lookup must match; taken from the product account in
        ''' CalculateTaxes or from the caller in the explicit-amount constructor.
        ''' </summary>
        Private _VatTaxCategory As String
        ''' <summary>
        ''' Makes the shipping charge, rather than the goods, the amount being taxed, and routes
        ''' results to the detail's ship-tax fields instead of its sales-tax fields.
        ''' </summary>
        Private _IsShippingTax As Boolean
        ''' <summary>
        ''' The detail line being taxed, found by its OrderLineNumber; tax amounts, VAT percentage
        ''' and category codes are written back onto it.
        ''' </summary>
        Private _OrderDetail As IOrderDetail
        ''' <summary>
        ''' Set by SetTaxInfo when no bill or ship address can be resolved;
        ''' CalculateSalesAndVatTaxes returns False as soon as it sees it, so no tax is calculated.
        ''' </summary>
        Private _ErrorExists As Boolean

        ''' <summary>
        ''' VAT rate category of the ship-via method, set as a side effect of IsShipViaVatTaxable
        ''' and read by the shipping branch of the VAT rate search.
        ''' </summary>
        Private _ShipVatTaxCategory As String
        ''' <summary>
        ''' Turns True once a sales tax amount is recorded, or once a shipping line is found to
        ''' already carry sales tax; while it is True, VAT is not calculated for the line.
        ''' </summary>
        Private _SalesTaxCalculated As Boolean
        ''' <summary>
        ''' Product-account settings. The force flag lets VAT run even when the unit's tax control
        ''' does not call for it. When the flag is set and a VAT country is known, SetTaxInfo uses
        ''' that country instead of a customer address.
        ''' </summary>
        Private _ForceVatFlag As Boolean
        Private _VatTaxCountry As String
#End Region


#Region "Dispose"
        ' Performs application-defined tasks associated with
        ' freeing, releasing, or resetting unmanaged resources.
        Friend Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Only empties the list of OrderTax entries; the order master and detail references
            ' stay in place.
            Me.List.Clear()
        End Sub

#End Region

#Region "Collecion implementation"
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As OrderTax
            Get
                ' An index out of range raises a CalnenixException rather than the usual
                ' out-of-range exception.
                If ((nIndex >= 0) AndAlso (nIndex < Me.List.Count)) Then
                    Return CType(Me.List.Item(nIndex), OrderTax)
                Else
                    Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.CalnenixErrorSystemLevel)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Any failure from the underlying list is replaced by a CalnenixException, so the original
        ''' exception type and message do not reach the caller.
        ''' </summary>
        Public Sub Add(ByVal oObject As OrderTax)
            Try
                Me.List.Add(oObject)
            Catch Ex As Exception
                Throw New CalnenixException("Error adding the LineDiscount object.", CALNENIXExceptionSeverityLevel.CalnenixErrorSystemLevel)
            End Try
        End Sub

#End Region

#Region "Property Declaration"

        Public ReadOnly Property ErrorExists As Boolean
            Get
                Return _ErrorExists
            End Get
        End Property


        Public ReadOnly Property BusinessContext As CALNENIX.API.Core.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Sets up only the business context: no line is attached, nothing is calculated and the
        ''' collection stays empty.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            Me._BusinessContext = New CALNENIX.API.Core.BusinessContext(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Taxes one order line from its own prices: the detail is found by line number and
        ''' CalculateTaxes fills the collection. An unknown line number leaves the collection empty
        ''' with no error. IsShippingTax defaults to False here, so the goods amount is taxed unless
        ''' shipping is requested.
        ''' </summary>
        Public Sub New(ByVal oOrderMaster As IOrderMaster, ByVal OrderLineNo As Integer, Optional ByVal IsShippingTax As Boolean = False)
            ' VB requires the chained constructor call to come first, so the business context is
            ' taken from the order master's container before any field is set.
            Me.New(oOrderMaster.Container.BusinessContext.OrgId, oOrderMaster.Container.BusinessContext.OrgUnitId)
            Me._OrderMaster = oOrderMaster
            Me._IsShippingTax = IsShippingTax
            Me._OrderDetail = CType(Me._OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNo), IOrderDetail)
            If _OrderDetail IsNot Nothing Then CalculateTaxes()
        End Sub

        ''' <summary>
        ''' Taxes a line against amounts supplied by the caller instead of the line's prices, and
        ''' defaults to shipping tax. Negative amounts are raised to zero and the caller's VAT
        ''' category is used. Only the VAT country and force flag are read from the product account
        ''' before calculating.
        ''' </summary>
        Sub New(ByVal oOrderMaster As IOrderMaster, ByVal OrderLineNo As Integer, ByVal TotalBaseTaxableAmount As Decimal, ByVal TotalActualTaxableAmount As Decimal, Optional ByVal VatCategoryCode As String = "", Optional ByVal IsShippingTax As Boolean = True)
            Me.New(oOrderMaster.Container.BusinessContext.OrgId, oOrderMaster.Container.BusinessContext.OrgUnitId)
            Me._OrderMaster = oOrderMaster
            Me._IsShippingTax = IsShippingTax
            Me._OrderDetail = CType(Me._OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNo), IOrderDetail)
            Me._TotalBaseTaxableAmount = TotalBaseTaxableAmount
            Me._TotalActualTaxableAmount = TotalActualTaxableAmount

            If (Me._TotalBaseTaxableAmount < 0) Then _TotalBaseTaxableAmount = 0
            If (Me._TotalActualTaxableAmount < 0) Then _TotalActualTaxableAmount = 0
            Me._VatTaxCategory = VatCategoryCode

            If IsTaxChangeAllowed(_OrderDetail) Then
                With Me._OrderDetail
                    Dim oProductAccount As IProductAccount
                    ' The product account in effect on the order date supplies the VAT country and
                    ' force flag later read by SetTaxInfo and CalculateSalesAndVatTaxes; with no
                    ' account they keep their defaults.
                    oProductAccount = _OrderDetail.Product.Accounts.GetProductAccountForDate(_OrderDetail.OrderDate)
                    If oProductAccount IsNot Nothing Then
                        _VatTaxCountry = oProductAccount.VatCountryString
                        _ForceVatFlag = oProductAccount.ForceVatFlag
                    End If
                End With
            End If

            ' Goes straight to location and rate resolution, skipping the line-based totals and
            ' the capping done in CalculateTaxes.
            CalculateSalesAndVatTaxes()

        End Sub


        'DEFAULT ALLOWS CHANGE OF TAXES.
        Private Function IsTaxChangeAllowed(ByVal oDetail As IOrderDetail) As Boolean
            ' The argument is not read, so every guard in this class that calls this function
            ' passes.
            Return True
        End Function

        ''' <summary>
        ''' Derives the line's taxable totals, caps them by the taxable unit price, reads the VAT
        ''' settings from the product account and then runs the tax calculation. A line with no
        ''' positive base taxable total gets its sales and VAT amounts set to zero instead.
        ''' </summary>
        Private Sub CalculateTaxes()

            Dim nProductVatBaseTaxableAmount, nProductVatActualTaxableAmount As Decimal
            Dim oProductAcct As IProductAccount

            Try

                If (((IsTaxChangeAllowed(_OrderDetail)))) Then

                    With Me._OrderDetail
                        'SET TOTAL TAXABLE AMOUNT
                        Me._TotalBaseTaxableAmount = ((((((.BaseUnitPrice - .BaseUnitDiscount) - .AgencyUnitDiscount) * .OrderQuantity) + .BaseAdjustment) - .BaseTradeForServiceAmount) - .BaseCouponAmount)
                        ' Both totals follow the same formula: ((price - unit discount - agency
                        ' discount) * quantity + adjustment) - trade-for-service - coupon. For
                        ' example, price 100, discount 10, agency discount 0, quantity 2,
                        ' adjustment 5, trade 0 and coupon 15 give (90 * 2 + 5) - 15 = 170.
                        Me._TotalActualTaxableAmount = ((((((.ActualUnitPrice - .ActualUnitDiscount) - .ActualAgencyUnitDiscount) * .OrderQuantity) + .ActualAdjustment) - .ActualTradeForServiceAmount) - .ActualCouponAmount)


                        ' For shipping tax the ship amounts replace the goods totals, but only
                        ' when the base ship amount is positive; otherwise the goods totals stay
                        ' in place.
                        If _IsShippingTax AndAlso (.BaseShipAmount > 0D) Then
                            Me._TotalBaseTaxableAmount = .BaseShipAmount
                            Me._TotalActualTaxableAmount = .ActualShipAmount
                        End If

                        ' A zero or negative base total, such as a coupon larger than the line,
                        ' skips all tax calculation and falls through to the zeroing branch.
                        If Me._TotalBaseTaxableAmount > 0 Then
                            ' When the taxable unit price differs from the selling price, the
                            ' totals are capped at taxable price times quantity. Continuing the
                            ' example, a taxable price of 80 with quantity 2 gives a cap of 160,
                            ' so 170 becomes 160.
                            If .BaseUnitPrice <> .BaseUnitPriceTaxable Then
                                ' A taxable price of zero, or a direct price update outside the
                                ' FND subsystem, resets the taxable price to the selling price,
                                ' which makes the cap equal the undiscounted price times quantity.
                                If .BaseUnitPriceTaxable = 0 OrElse (.IsDirectPriceUpdate AndAlso .Subsystem <> "FND") Then
                                    .BaseUnitPriceTaxable = .BaseUnitPrice
                                End If
                                If .ActualUnitPriceTaxable = 0 OrElse (.IsDirectPriceUpdate AndAlso .Subsystem <> "FND") Then
                                    .ActualUnitPriceTaxable = .ActualUnitPrice
                                End If

                                nProductVatBaseTaxableAmount = .BaseUnitPriceTaxable * .OrderQuantity
                                nProductVatActualTaxableAmount = .ActualUnitPriceTaxable * .OrderQuantity

                                If (Me._TotalBaseTaxableAmount > nProductVatBaseTaxableAmount) Then Me._TotalBaseTaxableAmount = nProductVatBaseTaxableAmount
                                If (Me._TotalActualTaxableAmount > nProductVatActualTaxableAmount) Then Me._TotalActualTaxableAmount = nProductVatActualTaxableAmount
                            End If

                            ' The goods VAT lookup matches on this category, so it is refreshed
                            ' from the product account for the order date; with no account the
                            ' earlier values stay.
                            oProductAcct = Me._OrderDetail.Product.Accounts.GetProductAccountForDate(Me._OrderDetail.OrderDate)
                            If (Not (oProductAcct) Is Nothing) Then
                                Me._VatTaxCategory = oProductAcct.VATCategoryCodeString
                                Me._VatTaxCountry = oProductAcct.VatCountryString
                                Me._ForceVatFlag = oProductAcct.ForceVatFlag
                            End If
                            CalculateSalesAndVatTaxes()
                        Else
                            ' Only the VAT and sales amounts are cleared here; ship tax amounts
                            ' and the list are left as they are.
                            .BaseVatTaxAmount = 0D
                            .ActualVatTaxAmount = 0D
                            .BaseSalesTaxAmount = 0D
                            .ActualSalesTaxAmount = 0D
                        End If
                    End With

                End If

            Catch appEx As ApplicationException
                ' Only an ApplicationException is wrapped with the class and method name; other
                ' exceptions pass through unwrapped.
                Throw New CalnenixException("Unexpected Error encountered in ........." & vbLf & "Class Name     :  API.Base.OrderInfo.OrderTaxes : " & _
                                                          vbLf & "Function Name:  CalculateTaxes" & _
                                                          vbLf & "Error Message :" & appEx.Message, CALNENIXExceptionSeverityLevel.CalnenixErrorSystemLevel)
            End Try
        End Sub

        ''' <summary>
        ''' Returns True when the date lies within the inclusive begin-to-end range. It also returns
        ''' True when the date is on or after the begin date and the end date is Date.MinValue,
        ''' which is treated as an open end. A date before the begin date is rejected.
        ''' </summary>
        Private Function CheckOrderDateIsInValidRange(ByVal pdtStartDate As Date, ByVal pdtEndDate As Date, ByVal pdtDateToCheck As Date) As Boolean
            If (pdtStartDate <= pdtDateToCheck AndAlso pdtEndDate >= pdtDateToCheck) Then
                Return True
            ElseIf (pdtStartDate <= pdtDateToCheck AndAlso pdtEndDate = Date.MinValue) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Runs the location lookup and then sales tax and/or VAT for the line. It returns False
        ''' when an address error stops it and True otherwise; CalculateTaxes ignores the result,
        ''' and ErrorExists exposes the failure. The unit's tax control code, compared in upper
        ''' case, decides what runs: Y gives VAT only, B gives sales tax and then VAT, and any other
        ''' code gives sales tax only, plus VAT when the product forces it. VAT is still skipped
        ''' whenever sales tax was recorded.
        ''' </summary>
        Private Function CalculateSalesAndVatTaxes() As Boolean
            Dim bVatTaxControlFlag As Boolean
            Dim strTaxControlFlag As String
            'bVatTaxControlFlag True means calculate both VAT and VAT on VAT
            ''False means only calculate Vat on Sales

            strTaxControlFlag = Me._OrderMaster.OrganizationUnitInfo.TaxControlString.ToUpper

            If strTaxControlFlag = "Y" OrElse strTaxControlFlag = "B" Then
                bVatTaxControlFlag = True
            Else
                bVatTaxControlFlag = False
            End If


            'GET TAX INFORMATION
            SetTaxInfo()

            ' An unresolved address ends the calculation here, before any amount on the detail has
            ' been touched.
            If (_ErrorExists) Then Return False

            'GET STATE/COUNTY/CITY LOCAL TAX INFORMATION / VAT TAX INFORMATION IF THERE IS NO INFORMATION REJECT ROW
            If StringsEqual(Me._OrderDetail.Subsystem, "FAC") AndAlso Me._TaxableAddressId = 0 AndAlso Not _OrderMaster.PosFlag Then
                ' An FAC line with no address id outside POS returns success without calculating
                ' anything, and also skips the zeroing of sales tax at the end.
                Return True
            Else
                If Not StringsEqual(Me._OrderMaster.OrganizationUnitInfo.TaxControlString.ToUpper, "Y") Then
                    CaculateSalesTax()
                    If _ErrorExists Then Return False

                End If
                'bVatTaxControlFlag True means calculate both VAT and VAT on VAT
                ''False means only calculate Vat on Sales

                If bVatTaxControlFlag OrElse _ForceVatFlag Then
                    ' Sales tax and VAT are exclusive per line: VAT runs only if the sales tax
                    ' step recorded nothing.
                    If Not _SalesTaxCalculated Then
                        CaculateVatTax()
                        If _ErrorExists Then Return False
                    End If
                End If

            End If
            ' Only the base sales and base ship amounts are cleared when no sales tax was
            ' recorded; the actual-currency amounts are not touched here.
            If Not _SalesTaxCalculated Then
                _OrderDetail.BaseSalesTaxAmount = 0
                _OrderDetail.BaseShipTaxAmount = 0
            End If
            Return True
        End Function


        ''' <summary>
        ''' Resolves the taxing location into the _Taxable fields. The POS location comes first.
        ''' Otherwise the forced VAT country is used when the product forces VAT and names one;
        ''' failing that, the facility address for FAC lines, the shopping cart location, or a bill
        ''' or ship customer address. A missing customer address sets _ErrorExists instead of
        ''' throwing.
        ''' </summary>
        Private Sub SetTaxInfo()

            Dim oCustomerAddress As ICustomerAddress = Nothing
            Dim blnForceUseOrderFromAddr As Boolean = True

            Try
                ' Cleared on every call so that a path setting only some fields, such as the
                ' forced-VAT path that sets only the country, keeps no stale values; the address
                ' id is not cleared.
                Me._TaxableCountry = ""
                Me._TaxableCity = ""
                Me._TaxableCounty = ""
                Me._TaxableState = ""
                Me._TaxablePostalCode = ""
                Select Case Me._OrderMaster.PosFlag
                    Case True
                        Me._TaxableCountry = Me._OrderMaster.PosCountryCode
                        _TaxableState = Me._OrderMaster.PosState
                        _TaxableCity = Me._OrderMaster.PosCity
                        If StringsEqual(Me._TaxableCountry, "USA") Then
                            ' US postal codes are cut to their first five characters for the
                            ' postal range match; for example, 12345-6789 becomes 12345. Other
                            ' countries keep the full code.
                            Me._TaxablePostalCode = Microsoft.VisualBasic.Left(Me._OrderMaster.PosPostalCode, 5)
                            ' County is only taken for US POS locations; other countries leave it
                            ' empty.
                            _TaxableCounty = Me._OrderMaster.PosCounty
                        Else
                            Me._TaxablePostalCode = Me._OrderMaster.PosPostalCode
                        End If
                    Case False
                        ' With forced VAT and a known VAT country, the else branch sets only the
                        ' country, and the other location fields stay empty.
                        If (Not _ForceVatFlag OrElse String.IsNullOrEmpty(_VatTaxCountry)) Then
                            If StringsEqual(_OrderDetail.Subsystem, "FAC") Then
                                oCustomerAddress = _OrderDetail.FacilityAddressInfo
                                ' A FAC line without a facility address returns with all location
                                ' fields empty and no error flag set.
                                If oCustomerAddress Is Nothing Then Return
                                Me._TaxableCountry = oCustomerAddress.CountryCodeString
                                Me._TaxableCity = oCustomerAddress.City
                                Me._TaxableCounty = oCustomerAddress.County
                                Me._TaxableState = oCustomerAddress.State
                                Me._TaxableAddressId = oCustomerAddress.CustomerAddressId
                                Me._TaxablePostalCode = If(StringsEqual(Me._TaxableCountry, "USA"), Microsoft.VisualBasic.Left(oCustomerAddress.PostalCode, 5), oCustomerAddress.PostalCode)
                            Else
                                ''Check if shopping cart order
                                'ADDING SHOPPING CART SHIPPING ADDRESS'S VALUES TO CALCULATE THE TAXES FOR SHOPPING CART ORDERS AS WELL.

                                If (_OrderMaster IsNot Nothing AndAlso _OrderMaster.IsShoppingCartOrder) Then
                                    'SHOPPING CART TAX CALCULATION 
                                    _TaxableCity = _OrderMaster.GetShoppingCartShippingLocation.Item1
                                    ' The shopping cart location is read from a tuple as city,
                                    ' state, postal code and country. County is left empty, the
                                    ' postal code is used without the five-character cut, and
                                    ' address id 0 goes into the cache keys.
                                    _TaxableCounty = String.Empty
                                    _TaxableState = _OrderMaster.GetShoppingCartShippingLocation.Item2
                                    _TaxablePostalCode = _OrderMaster.GetShoppingCartShippingLocation.Item3
                                    _TaxableCountry = _OrderMaster.GetShoppingCartShippingLocation.Item4
                                    _TaxableAddressId = 0
                                    ' Clears any earlier error flag, so a shopping cart order
                                    ' always continues to the tax routines.
                                    _ErrorExists = False
                                Else
                                    ' The unit's tax level decides whose address is taxed: the
                                    ' order's bill-to address for BILL, the line's ship-to address
                                    ' for SHIP. Any other level leaves the address Nothing, which
                                    ' sets the error flag below.
                                    Select Case Me._OrderMaster.OrganizationUnitInfo.TaxLevelCodeString
                                        Case "BILL"
                                            If (Me._OrderMaster.BillMasterCustomerId.Length > 0) Then
                                                If CType(Me._OrderMaster.BillToCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderMaster.BillAddressId), ICustomerAddressDetail) IsNot Nothing Then
                                                    oCustomerAddress = CType(Me._OrderMaster.BillToCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderMaster.BillAddressId), ICustomerAddressDetail).Address
                                                End If
                                                ' A miss in the loaded address details triggers one
                                                ' Fill and a second lookup, so an address that was
                                                ' not yet loaded can still be found.
                                                If oCustomerAddress Is Nothing Then
                                                    Me._OrderMaster.BillToCustomer.AddressDetails.Fill(False, True, False)
                                                    If CType(Me._OrderMaster.BillToCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderMaster.BillAddressId), ICustomerAddressDetail) IsNot Nothing Then
                                                        oCustomerAddress = CType(Me._OrderMaster.BillToCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderMaster.BillAddressId), ICustomerAddressDetail).Address
                                                    End If
                                                End If
                                            Else
                                                ' An order with no bill-to customer cannot be taxed
                                                ' by bill address; this is flagged as an error
                                                ' rather than thrown.
                                                Me._ErrorExists = True
                                            End If
                                        Case "SHIP"
                                            If (Me._OrderDetail.ShipMasterCustomerId.Length > 0) Then
                                                If CType(Me._OrderDetail.ShipCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderDetail.ShipAddressId), ICustomerAddressDetail) IsNot Nothing Then
                                                    oCustomerAddress = CType(Me._OrderDetail.ShipCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderDetail.ShipAddressId), ICustomerAddressDetail).Address
                                                End If
                                                If oCustomerAddress Is Nothing Then
                                                    Me._OrderDetail.ShipCustomer.AddressDetails.Fill(False, True, False)
                                                    If CType(Me._OrderDetail.ShipCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderDetail.ShipAddressId), ICustomerAddressDetail) IsNot Nothing Then
                                                        oCustomerAddress = CType(Me._OrderDetail.ShipCustomer.AddressDetails.FindObject("CustomerAddressId", Me._OrderDetail.ShipAddressId), ICustomerAddressDetail).Address
                                                    End If
                                                End If
                                            Else
                                                ' A line with no ship customer cannot be taxed by
                                                ' ship address; this is flagged the same way.
                                                Me._ErrorExists = True
                                            End If
                                    End Select
                                    If Not oCustomerAddress Is Nothing Then
                                        Me._TaxableCountry = oCustomerAddress.CountryCodeString
                                        Me._TaxableCity = oCustomerAddress.City
                                        Me._TaxableCounty = oCustomerAddress.County
                                        Me._TaxableState = oCustomerAddress.State
                                        Me._TaxableAddressId = oCustomerAddress.CustomerAddressId
                                        If StringsEqual(Me._TaxableCountry, "USA") Then
                                            Me._TaxablePostalCode = Microsoft.VisualBasic.Left(oCustomerAddress.PostalCode, 5)
                                        Else
                                            Me._TaxablePostalCode = oCustomerAddress.PostalCode
                                        End If
                                    Else
                                        Me._ErrorExists = True
                                    End If
                                End If
                            End If
                        Else
                            Me._TaxableCountry = _VatTaxCountry
                        End If
                End Select

            Catch oEx As SystemException
                ' Only a SystemException is wrapped here; an ApplicationException from the lookups
                ' passes through unwrapped.
                Throw New CalnenixException("Unexpected Error encountered in ........." & vbLf & "Class Name     :  API.Base.OrderInfo.OrderTaxes : " & _
                                            vbLf & "Function Name:  SetTaxInfo" & _
                                            vbLf & "Error Message :" & oEx.Message, CALNENIXExceptionSeverityLevel.CalnenixErrorSystemLevel)
            End Try

        End Sub

        ''' <summary>
        ''' Calculates VAT for the line or its shipping and adds at most one VAT entry. It finds the
        ''' taxable amount and decides from EU membership and the customer's VAT id whether VAT
        ''' applies. It then takes the first unit VAT rate row that matches country, category,
        ''' company and date. A line blocked from sales tax gets its VAT fields zeroed instead.
        ''' </summary>
        Private Sub CaculateVatTax()

            Dim nProductVatBaseTaxableAmount, nProductVatActualTaxableAmount As Decimal
            Dim oEachOrderVATTaxes As IOrderVATTax = Nothing
            Dim bVatTaxableFlag As Boolean
            Dim nProdOrderBaseVatTaxAmt, nProdOrderActualVatTaxAmt As Decimal
            Dim strDefaultCountryCode As String
            Dim bDefaultCountryIsEUCountry As Boolean
            Dim bCustCountryIsEUCountry As Boolean
            Dim bCanZeroRateUnregisteredCust As Boolean

            nProductVatBaseTaxableAmount = 0D
            nProductVatActualTaxableAmount = 0D
            Dim strCustomerVatId As String

            Try
                If _OrderDetail.BlockSalesTaxFlag Then
                    _OrderDetail.VATPct = 0
                    _OrderDetail.BaseVatTaxAmount = 0
                    _OrderDetail.ActualVatTaxAmount = 0
                    _OrderDetail.ShippingVatPercentage = 0
                    Return

                End If
                Dim strCalculationMode As String = ""
                Dim oProduct As IProductAccount
                oProduct = Me._OrderDetail.Product.Accounts.GetProductAccountForDate(Me._OrderDetail.OrderDate)

                'Get the default country code from the CALNENIX Option
                strDefaultCountryCode = Me._OrderMaster.OrganizationInfo.DefaultCountryCodeString

                ' Shipping VAT needs a positive ship amount and a VAT-taxable ship-via. Otherwise
                ' the method returns before resetting anything, so existing VAT amounts on the
                ' line stay.
                If _IsShippingTax Then
                    If _OrderDetail.BaseShipAmount > 0 AndAlso IsShipViaVatTaxable() Then
                        nProductVatBaseTaxableAmount = _OrderDetail.BaseShipAmount
                        nProductVatActualTaxableAmount = _OrderDetail.ActualShipAmount
                    Else
                        Return
                    End If
                Else
                    nProductVatBaseTaxableAmount = Me._TotalBaseTaxableAmount
                    nProductVatActualTaxableAmount = Me._TotalActualTaxableAmount
                End If

                ' Shipping VAT is added with += below on top of the goods VAT already on the line,
                ' so those amounts are kept when taxing shipping.
                If Me._IsShippingTax = False Then
                    'ONLY RESET IT IF NOT SHIPPING
                    Me._OrderDetail.BaseVatTaxAmount = 0D
                    Me._OrderDetail.ActualVatTaxAmount = 0D
                End If
                ' Without a product account for the order date no VAT rate can match the line.
                If oProduct Is Nothing Then Exit Sub

                ' The VAT id comes from the same party whose address is taxed: the bill-to
                ' customer at BILL level, otherwise the line's ship customer. Whether it is empty
                ' matters in GetVatCalculationMode.
                If StringsEqual(Me._OrderMaster.OrganizationUnitInfo.TaxLevelCodeString, "BILL") Then
                    strCustomerVatId = Me._OrderMaster.BillToCustomer.VATId
                Else
                    strCustomerVatId = Me._OrderDetail.ShipCustomer.VATId
                End If

                'Extract the EU Flag on Default Country Code and CustomerCountry code from database table
                Call FetchEUFlagForTaxCalculation(strDefaultCountryCode, Me._TaxableCountry, bCustCountryIsEUCountry, bDefaultCountryIsEUCountry)
                ' FetchEUFlagForTaxCalculation fills its third argument with the default country's
                ' flag, so bCustCountryIsEUCountry holds the default country's flag.
                ' GetVatCalculationMode then receives it in its default-flag position, so each
                ' flag reaches the matching parameter.
                If Me._ErrorExists = True Then Exit Sub

                'Determine the Conditions to decide whether to calculate VAT OR Not
                strCalculationMode = GetVatCalculationMode(strDefaultCountryCode, bCustCountryIsEUCountry, Me._TaxableCountry, bDefaultCountryIsEUCountry, strCustomerVatId)

                Dim strVatRaxrversalCodes As String = strCalculationMode

                Select Case strVatRaxrversalCodes
                    Case "CALCULATE_VAT"
                        bVatTaxableFlag = False
                        ' The first matching rate row wins and the loop exits, leaving
                        ' oEachOrderVATTaxes on that row for the calculation below. Shipping
                        ' matches on the ship-via's VAT category and goods on the line's VAT
                        ' category. Both must also match the product's AR company number and have
                        ' the order date within the row's dates.
                        For Each oEachOrderVATTaxes In Me._OrderMaster.OrganizationUnitInfo.OrderVATTaxes
                            If (_IsShippingTax) Then  'CURRENTLY WE DON'T ALLOW USER TO ENTER PE_MODE FOR SHIPPING
                                If (StringsEqual(oEachOrderVATTaxes.CountryCodeString, Me._TaxableCountry)) AndAlso _
                                   (StringsEqual(oEachOrderVATTaxes.VATCategoryCodeString, _ShipVatTaxCategory)) AndAlso _
                                   (StringsEqual(oEachOrderVATTaxes.CompanyNumberString, oProduct.ARAccountCompanyNumber)) AndAlso _
                                   CheckOrderDateIsInValidRange(oEachOrderVATTaxes.EffectiveBeginDate, oEachOrderVATTaxes.EffectiveEndDate, Me._OrderDetail.OrderDate) Then
                                    bVatTaxableFlag = True
                                    Exit For
                                End If
                            Else
                                If (StringsEqual(oEachOrderVATTaxes.CountryCodeString, Me._TaxableCountry)) AndAlso _
                                    (StringsEqual(oEachOrderVATTaxes.VATCategoryCodeString, Me._VatTaxCategory)) AndAlso _
                                    (StringsEqual(oEachOrderVATTaxes.CompanyNumberString, oProduct.ARAccountCompanyNumber)) AndAlso _
                                    (CheckOrderDateIsInValidRange(oEachOrderVATTaxes.EffectiveBeginDate, oEachOrderVATTaxes.EffectiveEndDate, Me._OrderDetail.OrderDate)) Then
                                    bVatTaxableFlag = True
                                    Exit For
                                End If
                            End If
                        Next
                    ' ZERO_VAT and NO_VAT both leave the flag False, so no VAT entry is added. For
                    ' goods, the line's VAT amounts stay at the zero set above, while its VATPct
                    ' is not changed.
                    Case "ZERO_VAT"
                        bVatTaxableFlag = False
                    Case "NO_VAT"
                        bVatTaxableFlag = False
                End Select


                Dim nProdBaseVatTaxAmt, nProdActualVatTaxAmt, nProductVatTaxRate As Decimal
                Dim strLiabilityAccount As String

                nProdBaseVatTaxAmt = 0D
                nProdActualVatTaxAmt = 0D
                nProductVatTaxRate = 0D
                strLiabilityAccount = ""


                If bVatTaxableFlag Then
                    ' VAT is pct / 100 times the taxable amount, rounded separately in base
                    ' currency and line currency; for example, 20 percent of 150.00 is 30.00.
                    nProdBaseVatTaxAmt = oEachOrderVATTaxes.VATPct / 100 * nProductVatBaseTaxableAmount
                    nProdBaseVatTaxAmt = Currency.Round(nProdBaseVatTaxAmt, Me._OrderMaster.BaseCurrency)
                    nProdActualVatTaxAmt = oEachOrderVATTaxes.VATPct / 100 * nProductVatActualTaxableAmount
                    nProdActualVatTaxAmt = Currency.Round(nProdActualVatTaxAmt, Me._OrderDetail.CurrencyCode)
                    nProductVatTaxRate = oEachOrderVATTaxes.VATPct
                    strLiabilityAccount = oEachOrderVATTaxes.LiabilityAccount
                    ' The rate is narrowed to Single for the OrderTax entry, while the Decimal
                    ' rate is what goes onto the detail.
                    Me.List.Add(New OrderTax(nProdBaseVatTaxAmt, nProdActualVatTaxAmt, CSng(nProductVatTaxRate), strLiabilityAccount, "VAT"))

                    'ASSIGN THE VAT TAX CATEGORY TO DETAIL
                    Me._OrderDetail.VATCategoryCode.Code = oProduct.VATCategoryCodeString
                    ' VATPct is unlocked only for this write and then locked again, whatever its
                    ' earlier read-only state was.
                    Me._OrderDetail.ReadOnly("VATPct") = False
                    Me._OrderDetail.VATPct = nProductVatTaxRate
                    Me._OrderDetail.ReadOnly("VATPct") = True
                    ' Added rather than assigned, so shipping VAT accumulates onto the goods VAT
                    ' already on the line; the goods path zeroed these amounts first.
                    Me._OrderDetail.BaseVatTaxAmount += nProdBaseVatTaxAmt
                    Me._OrderDetail.ActualVatTaxAmount += nProdActualVatTaxAmt
                End If

                ' The list can hold an entry here only if a VAT row was just added, because VAT
                ' runs only when no sales tax entry was recorded. The shipping fields then take
                ' that row's category and rate.
                If Me.List.Count > 0 AndAlso Me._IsShippingTax = True Then
                    'FOR SHIPPING
                    Me._OrderDetail.ShippingVatCategoryCode.Code = oEachOrderVATTaxes.VATCategoryCodeString
                    Me._OrderDetail.ShippingVatPercentage = oEachOrderVATTaxes.VATPct
                End If

            Catch ex As ApplicationException
                Throw New CalnenixException("Unexpected Error encountered in ........." & vbLf & "Class Name     :  API.Base.OrderInfo.OrderTaxes : " & _
                                                  vbLf & "Function Name:  CaculateVatTax" & _
                                                  vbLf & "Error Message :" & ex.Message, CALNENIXExceptionSeverityLevel.CalnenixErrorSystemLevel)
            End Try
        End Sub

        ''' <summary>
        ''' Reports whether the line's ship-via method is VAT taxable for the taxed address's
        ''' country, using the cached shipping master for org, unit, ship-via and country. A True
        ''' result also stores the ship-via's VAT rate category in _ShipVatTaxCategory. No ship-via
        ''' code, or no address country, gives False.
        ''' </summary>
        Private Function IsShipViaVatTaxable() As Boolean
            Dim bVatTaxableFlag As Boolean = False
            Dim oOrderShippingMaster As IOrderShippingMaster = Nothing
            Dim strCountryCode As String = String.Empty
            Dim strCallStack As String = Nothing

            If Me._OrderDetail.ShipViaCodeString.Length > 0 Then
                'Added for Bill Code
                If StringsEqual(Me._OrderMaster.OrganizationUnitInfo.TaxLevelCodeString, "BILL") Then
                    If (Me._OrderMaster.BillAddressInfo IsNot Nothing) Then
                        strCountryCode = Me._OrderMaster.BillAddressInfo.CountryCodeString
                        strCallStack = "BILL"
                    End If
                ElseIf (Me._OrderMaster.ShipAddressInfo IsNot Nothing) Then
                    ' At SHIP level, the presence check is on the order's ship address, but the
                    ' country is read from the line's own ship address.
                    strCountryCode = Me._OrderDetail.ShipAddress.CountryCodeString
                    strCallStack = "SHIP"
                End If

                If strCountryCode.Length > 0 Then
                    oOrderShippingMaster = CachedApplicationData.ApplicationDataCache.OrderShippingMaster(_OrderMaster.OrganizationId, _OrderMaster.OrganizationUnitId, _OrderDetail.ShipViaCodeString, strCountryCode)
                    If (Not oOrderShippingMaster Is Nothing) AndAlso (oOrderShippingMaster.VATTaxableFlag = True) Then
                        bVatTaxableFlag = True
                        Me._ShipVatTaxCategory = oOrderShippingMaster.VATRateCodeString
                    End If
                End If
            End If
            Return bVatTaxableFlag
        End Function

        ''' <summary>
        ''' Calculates sales tax for the line or its shipping. It either replays rates cached on the
        ''' order for this address and tax category, or queries the rate table and caches what
        ''' matched. Each applied rate adds an OrderTax entry through CalculateTaxForCustomer, which
        ''' sums into _nBaseTaxAmt and _nActualTaxAmt; the sums are then rounded onto the detail.
        ''' </summary>
        Private Sub CaculateSalesTax()

            Dim oApplicationCodes As IApplicationCodes = Nothing
            Dim oApplicationCode As IApplicationCode = Nothing
            Dim oEachSalesOrderTax As IOrderSalesTax = Nothing
            Dim oOrderSalesTaxes As IOrderSalesTaxes = Nothing
            Dim nFilterProductsCount As Integer
            Dim oProduct As IProductAccount
            Dim strKey, strCalcMethod, strState As String
            Dim KeyInfo() As String, OrderAddressTaxInfo() As String

            oProduct = _OrderDetail.Product.Accounts.GetProductAccountForDate(Me._OrderDetail.OrderDate)
            oApplicationCodes = Nothing : oApplicationCode = Nothing
            nFilterProductsCount = Me.List.Count
            Try
                ' A product with no account for the order date has no tax category, so its line
                ' gets no sales tax.
                If (_OrderDetail.BlockSalesTaxFlag) OrElse oProduct Is Nothing Then
                    Exit Sub
                End If
                ' The product's tax category must be an active code in the cached ORD TAX_CATEGORY
                ' list; an unknown or inactive category exits before the detail's amounts are
                ' reset.
                oApplicationCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("ORD", "TAX_CATEGORY")

                oApplicationCode = (From oCode As IApplicationCode In oApplicationCodes Where StringsEqual(oCode.Code, oProduct.TaxCategoryCodeString) And oCode.ActiveFlag Select oCode).FirstOrDefault
                If oApplicationCode Is Nothing Then Exit Sub
                ' Only the amounts being recalculated are cleared: ship tax for shipping, sales
                ' tax for goods.
                If (_IsShippingTax) Then
                    _OrderDetail.BaseShipTaxAmount = 0
                    _OrderDetail.ActualShipTaxAmount = 0
                Else
                    _OrderDetail.BaseSalesTaxAmount = 0
                    _OrderDetail.ActualSalesTaxAmount = 0
                End If
                ' The running totals are fields, so they are reset before each pass;
                ' CalculateTaxForCustomer adds to them.
                _nActualTaxAmt = 0D
                _nBaseTaxAmt = 0D
                'Performance Issue - Added a check so that the taxes are not calculated again to increase speed
                '-------------------------------------------------------

                If IsKeyAdded(oProduct.TaxCategoryCodeString) Then
                    ' Every cached key for this address and category is replayed, whichever
                    ' shipping flag its last segment holds. A marker entry with an empty value
                    ' replays nothing and does not set _SalesTaxCalculated, so VAT can still be
                    ' calculated for this line.
                    For Each strKey In _OrderMaster.OrderTaxAddressIds.Keys
                        ' Keys have the form addressId-salesTaxId-taxCategory-isShipping, for
                        ' example 1042-7-STD-False. Values have the form
                        ' pct;liability;shippingTaxable, for example 8.25;2200;True. Index 0 of
                        ' the key is the address and index 2 the category.
                        KeyInfo = Nothing
                        KeyInfo = strKey.Split("-")

                        If KeyInfo.Length > 0 Then
                            If KeyInfo(0) = _TaxableAddressId.ToString AndAlso _
                                    KeyInfo(2) = oProduct.TaxCategoryCodeString Then
                                OrderAddressTaxInfo = Nothing
                                OrderAddressTaxInfo = _OrderMaster.OrderTaxAddressIds(strKey).ToString.Split(";")
                                If OrderAddressTaxInfo IsNot Nothing AndAlso _
                                            OrderAddressTaxInfo.Length > 1 Then
                                    ' A replay applies the cached percentage to this line's own
                                    ' taxable amount, so lines with different totals still get
                                    ' their own tax.
                                    _SalesTaxCalculated = True
                                    'call function which will calculate tax
                                    CalculateTaxForCustomer(Decimal.Parse(OrderAddressTaxInfo(0)), _
                                                            OrderAddressTaxInfo(1), _
                                                            Boolean.Parse(OrderAddressTaxInfo(2)), _
                                                            oProduct.TaxCategoryCodeString)
                                End If
                            End If
                        End If
                    Next
                Else
                    '-----------------------------------------------------

                    strCalcMethod = ""
                    strState = ""
                    ' First calculation for this address and category: loads the rate rows for the
                    ' taxed country, the product's AR company and its tax category.
                    oOrderSalesTaxes = CType([Global].GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderSalesTaxes"), IOrderSalesTaxes)

                    With oOrderSalesTaxes
                        .Filter.Add("CountryCode", _TaxableCountry)
                        .Filter.Add("CompanyNumber", oProduct.ARAccountCompanyNumber)
                        .Filter.Add("TaxCategoryCode", oProduct.TaxCategoryCodeString)
                        .Fill()
                    End With

                    For Each oEachSalesOrderTax In oOrderSalesTaxes
                        strCalcMethod = oEachSalesOrderTax.CalcMethodCodeString
                        strState = oEachSalesOrderTax.StateCodeString.ToUpper
                        ' POS-only rate rows apply only to POS orders; a POS order accepts every
                        ' row.
                        If _OrderMaster.PosFlag OrElse (Not _OrderMaster.PosFlag AndAlso Not oEachSalesOrderTax.PosFlag) Then
                            If CheckOrderDateIsInValidRange(oEachSalesOrderTax.EffectiveBeginDate, oEachSalesOrderTax.EffectiveEndDate, _OrderDetail.OrderDate) Then
                                ' Each row is matched by its method. POSTAL needs the postal code
                                ' between PostalLow and PostalHigh, compared as strings. STATE
                                ' needs the state, and CITY and COUNTY need the state plus the
                                ' city or county, compared in upper case. A row with another
                                ' method, or with no match, is skipped.
                                If StringsEqual(strCalcMethod, "POSTAL") AndAlso oEachSalesOrderTax.PostalLow <= _TaxablePostalCode AndAlso oEachSalesOrderTax.PostalHigh >= _TaxablePostalCode Then

                                ElseIf StringsEqual(strCalcMethod, "STATE") AndAlso StringsEqual(strState, _TaxableState.ToUpper) Then

                                ElseIf StringsEqual(strCalcMethod, "CITY") AndAlso StringsEqual(strState, _TaxableState.ToUpper) AndAlso StringsEqual(oEachSalesOrderTax.City.ToUpper, _TaxableCity.ToUpper) Then

                                ElseIf StringsEqual(strCalcMethod, "COUNTY") AndAlso StringsEqual(strState, _TaxableState.ToUpper) AndAlso StringsEqual(oEachSalesOrderTax.County.ToUpper, _TaxableCounty.ToUpper) Then

                                Else
                                    Continue For
                                End If

                                ' Every matching row is applied, so rates stack; for example, a
                                ' 6.25 percent state row and a 2 percent city row on 100.00 give
                                ' 6.25 + 2.00 = 8.25 in total.
                                CalculateTaxForCustomer(oEachSalesOrderTax.TaxPct, _
                                                        oEachSalesOrderTax.LiabilityAccount, _
                                                        oEachSalesOrderTax.ShippingTaxableFlag, _
                                                        oProduct.TaxCategoryCodeString)
                                If _OrderMaster.OrderTaxAddressIds Is Nothing Then
                                    _OrderMaster.OrderTaxAddressIds = New Hashtable
                                End If
                                ' Each row is cached under a key that includes its own sales tax
                                ' id, so several rows for one address and category get separate
                                ' entries. Nothing is cached until the list holds at least one
                                ' entry.
                                If Not _OrderMaster.OrderTaxAddressIds.ContainsKey(_TaxableAddressId.ToString & "-" & oEachSalesOrderTax.OrderSalesTaxId.ToString & "-" & oProduct.TaxCategoryCodeString & "-" & _IsShippingTax.ToString) AndAlso _
                                        Me.List.Count > 0 Then
                                    _OrderMaster.OrderTaxAddressIds.Add(_TaxableAddressId.ToString & "-" & oEachSalesOrderTax.OrderSalesTaxId.ToString & "-" & oProduct.TaxCategoryCodeString & "-" & _IsShippingTax.ToString, _
                                                                             oEachSalesOrderTax.TaxPct & ";" & oEachSalesOrderTax.LiabilityAccount & ";" & oEachSalesOrderTax.ShippingTaxableFlag)
                                End If
                            End If
                        End If
                    Next
                End If

                ' The summed amounts are rounded again in base and line currency and written to
                ' the ship or sales tax fields of the detail.
                If _IsShippingTax Then
                    _OrderDetail.ActualShipTaxAmount = CALNENIX.Common.Currency.Round(_nActualTaxAmt, _OrderDetail.CurrencyCode)
                    _OrderDetail.BaseShipTaxAmount = CALNENIX.Common.Currency.Round(_nBaseTaxAmt, _OrderMaster.BaseCurrency)
                Else
                    _OrderDetail.ActualSalesTaxAmount = CALNENIX.Common.Currency.Round(_nActualTaxAmt, _OrderDetail.CurrencyCode)
                    _OrderDetail.BaseSalesTaxAmount = CALNENIX.Common.Currency.Round(_nBaseTaxAmt, _OrderMaster.BaseCurrency)
                End If

                ' When no rate applied and the line has a tax category, a marker key with sales
                ' tax id 0 and an empty value is stored. IsKeyAdded then takes the replay path for
                ' later lines with the same address, category and shipping flag, so the rate table
                ' is not queried again.
                If Me.List.Count = 0 AndAlso _OrderDetail.TaxCategoryCodeString.Length > 0 Then
                    'Added code for Performance Improvement
                    If _OrderMaster.OrderTaxAddressIds Is Nothing Then
                        _OrderMaster.OrderTaxAddressIds = New Hashtable
                    End If
                    If Not _OrderMaster.OrderTaxAddressIds.ContainsKey(_TaxableAddressId.ToString & "-0-" & _OrderDetail.TaxCategoryCodeString & "-" & _IsShippingTax.ToString) Then
                        _OrderMaster.OrderTaxAddressIds.Add(_TaxableAddressId.ToString & "-0-" & _OrderDetail.TaxCategoryCodeString & "-" & _IsShippingTax.ToString, "")
                    End If
                End If

            Catch ex As ApplicationException
                Throw New CalnenixException("Unexpected Error encountered in ........." & vbLf & "Class Name     :  API.Base.OrderInfo.OrderTaxes : " & _
                                                          vbLf & "Function Name:  CaculateSalesTax" & _
                                                          vbLf & "Error Message :" & ex.Message, CALNENIXExceptionSeverityLevel.CalnenixErrorSystemLevel)
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Running base and line-currency sales tax totals for one CaculateSalesTax pass, shared
        ''' with CalculateTaxForCustomer.
        ''' </summary>
        Dim _nBaseTaxAmt As Decimal = 0D, _nActualTaxAmt As Decimal = 0D
        ''' <summary>
        ''' this method calculates tax for a customer.
        ''' </summary>
        ''' <param name="TaxPct">Tax percentage to be applied on the order.</param>
        ''' <param name="LiabilityAccount">liability account for the tax.</param>
        ''' <param name="ShippingTaxableFlag">specifies if shipping is taxable or not.</param>
        ''' <param name="strTaxCategoryCode">tax category code applicable for the order.</param>
        ''' <remarks></remarks>
        Private Sub CalculateTaxForCustomer(ByVal TaxPct As Decimal, _
                                            ByVal LiabilityAccount As String, _
                                            ByVal ShippingTaxableFlag As Boolean, _
                                           ByVal strTaxCategoryCode As String)
            Dim nProductSalesTaxBaseTaxableAmount, nProductSalesTaxActualTaxableAmount As Decimal
            Dim nProductSalesTaxBaseAmount, nProductSalesTaxActualAmount, nProductSalesTaxRate As Decimal
            Dim strSalesTaxLiabilityAccount As String
            Dim bOldIsReadOnlyFlag As Boolean
            nProductSalesTaxBaseTaxableAmount = 0D
            nProductSalesTaxActualTaxableAmount = 0D
            ' For shipping with a positive ship amount, the base is the ship amount only if the
            ' rate row taxes shipping. If it does not, the base stays zero, and when the line
            ' already has sales tax _SalesTaxCalculated is still set, so VAT is not added to the
            ' shipping. In every other case, including shipping with no ship amount, the stored
            ' taxable totals are used.
            If _IsShippingTax AndAlso _OrderDetail.BaseShipAmount > 0D Then
                If ShippingTaxableFlag Then
                    nProductSalesTaxBaseTaxableAmount = _OrderDetail.BaseShipAmount
                    nProductSalesTaxActualTaxableAmount = _OrderDetail.ActualShipAmount
                ElseIf _OrderDetail.BaseSalesTaxAmount > 0D Then
                    _SalesTaxCalculated = True
                End If
            Else
                nProductSalesTaxBaseTaxableAmount = _TotalBaseTaxableAmount
                nProductSalesTaxActualTaxableAmount = _TotalActualTaxableAmount
            End If
            ' A zero base or an empty tax category records nothing. For example, 8.25 percent of
            ' 200.00 is 16.50 after rounding in each currency.
            If nProductSalesTaxBaseTaxableAmount > 0 AndAlso strTaxCategoryCode.Length > 0 Then
                nProductSalesTaxBaseAmount = TaxPct / 100 * nProductSalesTaxBaseTaxableAmount
                nProductSalesTaxBaseAmount = Currency.Round(nProductSalesTaxBaseAmount, _OrderMaster.BaseCurrency)
                nProductSalesTaxActualAmount = TaxPct / 100 * nProductSalesTaxActualTaxableAmount
                nProductSalesTaxActualAmount = Currency.Round(nProductSalesTaxActualAmount, _OrderDetail.CurrencyCode)
                nProductSalesTaxRate = TaxPct
                strSalesTaxLiabilityAccount = LiabilityAccount
                List.Add(New OrderTax(nProductSalesTaxBaseAmount, nProductSalesTaxActualAmount, nProductSalesTaxRate, strSalesTaxLiabilityAccount, "SALES"))
                ' The detail's TaxCategoryCode read-only state is saved and restored around the
                ' write, so a locked field stays locked afterwards.
                bOldIsReadOnlyFlag = _OrderDetail.ReadOnly("TaxCategoryCode")
                _OrderDetail.ReadOnly("TaxCategoryCode") = False
                _OrderDetail.TaxCategoryCode.Code = strTaxCategoryCode
                _OrderDetail.ReadOnly("TaxCategoryCode") = bOldIsReadOnlyFlag
                ' A line that carries sales tax has its VAT category cleared.
                _OrderDetail.VATCategoryCode.Code = ""
                _nBaseTaxAmt += nProductSalesTaxBaseAmount
                _nActualTaxAmt += nProductSalesTaxActualAmount
                _SalesTaxCalculated = True
            End If
        End Sub
        ''' <summary>
        ''' this function checks if keys are added to the order for tax calculation.
        ''' </summary>
        ''' <returns>
        ''' Returns true if tax calculation is done. Otherwise returns False.
        ''' </returns>
        ''' <remarks></remarks>
        Private Function IsKeyAdded(ByVal strTaxCategoryCode As String) As Boolean
            ' A cached key matches when it has the same address id and tax category. It then
            ' counts if its value holds a real rate (more than one segment), whatever its shipping
            ' flag, or if its shipping flag equals the current one; this is how an empty marker
            ' counts only for its own flag.
            Dim strKey As String
            Dim bIsKeyAdded As Boolean = False
            If _OrderMaster.OrderTaxAddressIds IsNot Nothing Then
                Dim KeyInfo() As String, OrderAddressTaxInfo() As String
                For Each strKey In _OrderMaster.OrderTaxAddressIds.Keys
                    KeyInfo = Nothing
                    KeyInfo = strKey.Split("-")

                    If KeyInfo.Length > 0 Then
                        If KeyInfo(0) = _TaxableAddressId.ToString AndAlso _
                                    KeyInfo(2) = strTaxCategoryCode Then
                            OrderAddressTaxInfo = Nothing
                            OrderAddressTaxInfo = _OrderMaster.OrderTaxAddressIds(strKey).ToString.Split(";")
                            If OrderAddressTaxInfo IsNot Nothing Then
                                If OrderAddressTaxInfo.Length > 1 OrElse (KeyInfo(3) = _IsShippingTax.ToString) Then
                                    bIsKeyAdded = True
                                    Exit For
                                End If
                            End If

                        End If
                    End If
                Next
            End If
            Return bIsKeyAdded
        End Function

        ''' <summary>Mode on which VAT Tax can be calculated in special cases like EU countries</summary>
        ''' <param name="pDefaultCountryCode">Default Country Code set in CALNENIX Option file</param>
        ''' <param name="pDefaultCountryEUFlag">EU(Euro Union) flag linked to the default country in the application codes table for TAX LOC Category</param>
        ''' <param name="pCustomerCountryCode">Customer Country Code set on the member address record</param>
        ''' <param name="pCustomerCountryEUFlag">EU(Euro Union) flag linked to the customer country in the  application codes table for TAX LOC Category</param>
        ''' <param name="pCustomerVatId">The customer records VatId entered int he customer record Ids table</param> 
        ''' <returns>String constant value for the calculation mode</returns>
        ''' <remarks></remarks>
        Private Function GetVatCalculationMode(ByVal pDefaultCountryCode As String, _
                                               ByVal pDefaultCountryEUFlag As Boolean, _
                                               ByVal pCustomerCountryCode As String, _
                                               ByVal pCustomerCountryEUFlag As Boolean, _
                                               ByVal pCustomerVatId As String) As String

            ' Every branch below replaces this initial value, so the result is either
            ' CALCULATE_VAT or ZERO_VAT.
            Dim strVatCalculationMode As String = "NO_VAT"

            'The General Default Case to Calculate VAT is the Country Codes match
            'Check the Flag on the Default Country Code in CALNENIX Option

            If pDefaultCountryEUFlag Then
                'CALNENIX Option has the default country code set to a member of European Union(Checked on the Application Codes Table)

                'Scenario 1 : Sell to Other Members of European Union having a valid VatId
                If StringsEqual(pCustomerCountryCode, pDefaultCountryCode) OrElse _
                (pCustomerCountryEUFlag AndAlso pCustomerVatId.Length = 0) Then
                    ' With an EU default country, VAT is charged when the customer is in that same
                    ' country, or is an EU customer with no VAT id. A customer in another country
                    ' who has a VAT id, or who is outside the EU, gets ZERO_VAT. A non-EU default
                    ' country always gives CALCULATE_VAT.
                    strVatCalculationMode = "CALCULATE_VAT"
                Else
                    ' If the Country Codes are different and if the Customer has no VatId entered in the IDS tab of Customer Code then the VAT CAtegory specified on the STAX tab in the ITEM Code is not used
                    strVatCalculationMode = "ZERO_VAT"
                End If
            Else
                'CALNENIX Option Default Country Code is outside the European Union 
                strVatCalculationMode = "CALCULATE_VAT"
            End If
            Return strVatCalculationMode
        End Function

        ''' <summary>This Function checks to see if the Business Logic applicable for calculating VAT Tax for European Union Countries</summary>
        ''' <param name="pDefaultCountryCode">Default Country Code set in CALNENIX Option file</param>
        ''' <param name="pDefaultCountryEUFlag">EU(Euro Union) flag linked to the default country in the application codes table for TAX LOC Category</param>
        ''' <param name="pCustomerCountryCode">Customer Country Code set on the member address record</param>
        ''' <param name="pCustomerCountryEUFlag">EU(Euro Union) flag linked to the customer country in the  application codes table for TAX LOC Category</param>
        ''' <remarks></remarks>
        Private Sub FetchEUFlagForTaxCalculation(ByVal pDefaultCountryCode As String, _
                                                 ByVal pCustomerCountryCode As String, _
                                                 ByRef pDefaultCountryEUFlag As Boolean, _
                                                 ByRef pCustomerCountryEUFlag As Boolean)

            ' Loads both countries with one IN query and copies each row's EU flag into the ByRef
            ' argument whose code matches. A code with no row leaves its flag at the caller's
            ' value, which is False for the locals passed by CaculateVatTax. When both codes are
            ' the same, one row sets both flags.
            Dim nCounter As Integer
            Dim oApplicationCountries As IApplicationCountries
            Try

                oApplicationCountries = CType([Global].GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCountries"), IApplicationCountries)
                oApplicationCountries.Filter.Add("CountryCode", QueryOperatorEnum.In, QuoteString(pDefaultCountryCode) + "," + QuoteString(pCustomerCountryCode))
                oApplicationCountries.Fill()
                For nCounter = 0 To oApplicationCountries.Count - 1
                    If (StringsEqual(oApplicationCountries.Item(nCounter).CountryCode, pDefaultCountryCode)) Then
                        pDefaultCountryEUFlag = oApplicationCountries.Item(nCounter).EuCountryFlag
                    End If
                    If (StringsEqual(oApplicationCountries.Item(nCounter).CountryCode, pCustomerCountryCode)) Then
                        pCustomerCountryEUFlag = oApplicationCountries.Item(nCounter).EuCountryFlag
                    End If
                Next
                oApplicationCountries = Nothing

            Catch appEx As ApplicationException
                Throw New CalnenixException("Unexpected Error encountered in ........." & vbLf & "Class Name     :  API.Base.OrderInfo.OrderTaxes : " & _
                                                          vbLf & "Function Name:  FetchEUFlagForTaxCalculation" & _
                                                          vbLf & "Error Message :" & appEx.Message, CALNENIXExceptionSeverityLevel.CalnenixErrorSystemLevel)
            End Try

        End Sub

    End Class
End Namespace
