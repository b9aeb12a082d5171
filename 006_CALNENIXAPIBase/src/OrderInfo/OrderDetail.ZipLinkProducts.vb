' Adds order-line pricing and postal-area product linking to the generated order detail class. The
' zip-link path starts in GetZipLinkedProducts. It pulls candidate rows from
' GetZipLinkProductForMemberGroup, which runs the query built by
' GetSelectRequest_GetZipLinkProductForMemberGroup and filters the rows by currency and dates. It
' then resolves the ship-to address through GetShipAddress and tests each candidate against it
' with IsLineZiplink. Candidates pass between these methods as semicolon-separated entries, each
' holding product id, country, state, postal-from and postal-to separated by commas. Separately, a
' percentage fee price is derived from related advertising lines, duplicate sales reps are
' detected across sibling lines, and dues schedule pricing is recomputed and saved through the
' order master.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports System.Data.SqlClient
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports System.Text


Namespace OrderInfo
    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

        ''' <summary>
        ''' Prices this line as a percentage of the related advertising lines and returns True only
        ''' when at least one qualifying advertising line was found; otherwise the price is left
        ''' untouched.
        ''' </summary>
        Private Function GetPercentageFeeBasedPrice() As Boolean
            Dim intAdvLineList() As String
            Dim intAdvOffSet As Integer
            Dim decTotalBasePrice As Decimal
            Dim blnValidADVLineExists As Boolean
            Dim oADVDetail As IOrderDetail

            decTotalBasePrice = 0
            blnValidADVLineExists = False

            ' A rate code whose PercentFeeFlag is set is required, so ordinary lines exit here
            ' without changing anything.
            If RateCodeItem Is Nothing Then Return False

            If RateCodeItem.PercentFeeFlag = False Then Return False

            ' Related lines are looked up through the parent line, so a line without a parent
            ' cannot be percentage-priced.
            If Not Me.ParentDetail Is Nothing Then
                ' GetRelatedLineNos returns a comma-separated list of line numbers; each entry
                ' must parse as an integer or Integer.Parse throws.
                intAdvLineList = Me.OrderMaster.GetRelatedLineNos(ParentDetail.OrderLineNumber).Split(",")
            Else
                Return False
            End If
            For intAdvOffSet = 0 To intAdvLineList.Length - 1
                ' Skips this line itself so the fee is never computed from its own price.
                If Not (OrderLineNumber = Integer.Parse(intAdvLineList(intAdvOffSet))) Then
                    oADVDetail = CType(OrderMaster.Details, IBusinessObjectCollection).FindObject("OrderLineNumber", Integer.Parse(intAdvLineList(intAdvOffSet)))
                    If Not oADVDetail Is Nothing Then
                        ' A related line counts only if it belongs to the ADV subsystem, its
                        ' advertising product is flagged for inclusion in percent fees, and its
                        ' status is not "C".
                        If Utilities.StringsEqual(oADVDetail.Subsystem, "ADV") And oADVDetail.Product.AdvertisingProduct.IncludeInPercentFeeFlag = True And Not Utilities.StringsEqual(oADVDetail.LineStatusCodeString, "C") Then
                            ' Accumulates the extended base price; for example, related lines of
                            ' 100 x 2 and 50 x 1 give a total of 250.
                            decTotalBasePrice = decTotalBasePrice + (oADVDetail.BaseUnitPrice * oADVDetail.OrderQuantity)
                            blnValidADVLineExists = True
                        End If
                    End If
                End If
            Next

            If blnValidADVLineExists Then
                ' Dates and currency are copied from the price item before the amount is set, even
                ' when the calculation method matches neither case below.
                Me.PriceBeginDate = Me.PriceItem.PriceBeginDate
                Me.PricingCurrencyCode = Me.PriceItem.CurrencyCodeString
                Select Case Me.PriceItem.PercentCalculationMethodCodeString
                    Case "ADV_BASE_AND_PCT"
                        ' Flat price plus percentage: with Price 20, PricePercent 10 and a base
                        ' total of 250, the unit price becomes 20 + 25 = 45.
                        decTotalBasePrice = Me.PriceItem.Price + ((decTotalBasePrice * Me.PriceItem.PricePercent) / 100)
                        Me.SetCurrencyUnitPrice(decTotalBasePrice, decTotalBasePrice)
                    Case "ADV_PCT"
                        ' Percentage only: the same inputs give 250 * 10 / 100 = 25.
                        decTotalBasePrice = (decTotalBasePrice * Me.PriceItem.PricePercent) / 100
                        Me.SetCurrencyUnitPrice(decTotalBasePrice, decTotalBasePrice)
                End Select
            End If

            Return blnValidADVLineExists
        End Function

        ''' <summary>
        ''' Returns a comma-separated list of linked product ids whose postal rules match the
        ''' ship-to address. It returns Nothing when there are no candidates or no ship customer,
        ''' and an empty string when candidates exist but none match.
        ''' </summary>
        Public Overrides Function GetZipLinkedProducts() As String
            Dim arrLinkedProducts() As String
            Dim arrLinkedProductDetail() As String
            Dim intLinkOffSet As Integer
            Dim strLinkedProducts As String
            Dim oShipAddress As ICustomerAddress
            Dim sbKeys As System.Text.StringBuilder

            strLinkedProducts = GetZipLinkProductForMemberGroup()
            If strLinkedProducts.Length = 0 Then Return Nothing
            If ShipCustomer Is Nothing Then Return Nothing
            oShipAddress = GetShipAddress()
            ' Each entry is expected to carry five comma-separated fields in the order product id,
            ' country, state, postal-from, postal-to.
            arrLinkedProducts = Split(strLinkedProducts, ";")
            sbKeys = New System.Text.StringBuilder

            For intLinkOffSet = 0 To arrLinkedProducts.Length - 1
                ' Empty segments, such as one left by a trailing separator, are skipped rather
                ' than split.
                If arrLinkedProducts(intLinkOffSet).Length > 0 Then
                    arrLinkedProductDetail = Split(arrLinkedProducts(intLinkOffSet), ",")
                    If IsLineZiplink(arrLinkedProductDetail(0), arrLinkedProductDetail(1), arrLinkedProductDetail(2), arrLinkedProductDetail(3), arrLinkedProductDetail(4), oShipAddress) Then
                        sbKeys.Append(arrLinkedProductDetail(0) & ",")
                    End If
                End If
            Next

            ' Removes the trailing comma left by the loop; for example, "101,205," becomes
            ' "101,205". Nothing is removed when no product matched.
            If sbKeys.ToString = "" Then
            Else
                sbKeys.Remove(Len(sbKeys.ToString) - 1, 1)
            End If

            Return sbKeys.ToString
        End Function

        ''' <summary>
        ''' Decides whether one link rule applies to the address. A matching state gives an
        ''' address-level match, a rule with no state gives a country-level match, and a postal
        ''' range, when both bounds are present, narrows the result further.
        ''' </summary>
        Private Function IsLineZiplink(ByVal lngProductId As Int64, ByVal strCountryCode As String,
                                       ByVal strStateCode As String, ByVal strPostalcodeFrom As String,
                                       ByVal strPostalCodeTo As String, ByVal oAddress As ICustomerAddress) As Boolean
            Dim bolIsZipLinked As Boolean = False
            Dim bolIsCountryLinked As Boolean
            Dim bolIsZipLinkAtZipLevel As Boolean = True
            Dim bolIsZipLinkAtAddressLEvel As Boolean

            ' Address level needs the same country and a non-empty, equal state; country level
            ' needs the same country and a rule without a state.
            If Utilities.StringsEqual(strCountryCode, oAddress.CountryCodeString) AndAlso oAddress.State.Length <> 0 AndAlso Utilities.StringsEqual(strStateCode, oAddress.State) Then
                bolIsZipLinkAtAddressLEvel = True
            ElseIf Utilities.StringsEqual(strCountryCode, oAddress.CountryCodeString) AndAlso String.IsNullOrEmpty(strStateCode) Then
                bolIsCountryLinked = True
            End If

            ' When both the rule and the address name a state and they differ, the rule is
            ' rejected outright; if the address has no state, evaluation continues to the postal
            ' check.
            If bolIsZipLinkAtAddressLEvel = False AndAlso strStateCode.Length > 0 AndAlso oAddress.State.Length > 0 Then
                If Not Utilities.StringsEqual(strStateCode, oAddress.State) Then
                    Return False
                End If
            End If
            ' A postal range is applied only when both bounds are supplied.
            If String.IsNullOrEmpty(strPostalcodeFrom) Or String.IsNullOrEmpty(strPostalCodeTo) Then
                bolIsZipLinkAtZipLevel = False
            End If

            ' For USA rules only the first five characters are compared, so ZIP+4 codes fall
            ' inside plain five-digit ranges. For example, 10118-1234 lies within 10001 to 10299
            ' because "10118" sorts between the two bounds.
            If Utilities.StringsEqual(strCountryCode, "USA", True) Then
                If bolIsZipLinkAtZipLevel AndAlso Utilities.StringsEqual(oAddress.CountryCodeString, strCountryCode) _
                    AndAlso Not String.IsNullOrEmpty(oAddress.PostalCode) Then
                    ' StrComp with CompareMethod.Text compares case-insensitively and as text, so
                    ' both range ends are inclusive.
                    If StrComp(oAddress.PostalCode.Substring(0, 5), strPostalcodeFrom.Substring(0, 5), CompareMethod.Text) >= 0 AndAlso StrComp(oAddress.PostalCode.Substring(0, 5), strPostalCodeTo.Substring(0, 5), CompareMethod.Text) <= 0 Then
                        bolIsZipLinked = True
                    Else
                        bolIsZipLinked = False
                    End If
                Else
                    bolIsZipLinked = False
                End If
            Else
                If bolIsZipLinkAtZipLevel AndAlso Utilities.StringsEqual(oAddress.CountryCodeString, strCountryCode) _
                    AndAlso Not String.IsNullOrEmpty(oAddress.PostalCode) Then
                    ' Outside the USA the full postal strings are compared as text, with both
                    ' bounds inclusive.
                    If StrComp(oAddress.PostalCode, strPostalcodeFrom, CompareMethod.Text) >= 0 AndAlso StrComp(oAddress.PostalCode, strPostalCodeTo, CompareMethod.Text) <= 0 Then
                        bolIsZipLinked = True
                    Else
                        bolIsZipLinked = False
                    End If
                Else
                    bolIsZipLinked = False
                End If
            End If
            ' A country-level or address-level match without a postal range always links,
            ' overriding the postal result computed above.
            If bolIsZipLinkAtAddressLEvel = False AndAlso bolIsCountryLinked = True AndAlso bolIsZipLinkAtZipLevel = False Then
                bolIsZipLinked = True
            ElseIf bolIsZipLinkAtAddressLEvel = True AndAlso bolIsZipLinkAtZipLevel = False Then

                bolIsZipLinked = True
            ElseIf oAddress.Details.Count = 1 AndAlso oAddress.Details(0).AddressTypeCodeString.ToUpper = "BLANK" AndAlso Not bolIsCountryLinked Then
                bolIsZipLinked = False
            End If

            Return bolIsZipLinked


        End Function

        ''' <summary>
        ''' Finds the address behind ShipAddressId among the ship customer's address details,
        ''' reloading the collection once if it is not yet present.
        ''' </summary>
        Private Function GetShipAddress() As ICustomerAddress
            Dim oReturnedAddress As ICustomerAddress
            Dim oCustomerAddressDetail As ICustomerAddressDetail
            Dim oBOC As IBusinessObjectCollection
            oBOC = ShipCustomer.AddressDetails

            oCustomerAddressDetail = CType(oBOC.FindObject("CustomerAddressId", ShipAddressId), ICustomerAddressDetail)

            If oCustomerAddressDetail IsNot Nothing Then
                oReturnedAddress = oCustomerAddressDetail.Address
            End If
            If oReturnedAddress Is Nothing Then
                ' Fills the collection and searches again, so an address that has not been loaded
                ' yet can still be resolved.
                oBOC.Fill(False, False, False)
                oCustomerAddressDetail = CType(oBOC.FindObject("CustomerAddressId", ShipAddressId), ICustomerAddressDetail)
                oReturnedAddress = oCustomerAddressDetail.Address
            End If

            Return oReturnedAddress

        End Function

        ''' <summary>
        ''' Builds a query that selects product dates, currency lock and postal link fields for the
        ''' active, valid product of this line. Only products whose member group is marked
        ''' zip-linked in the group details are returned.
        ''' </summary>
        Private Function GetSelectRequest_GetZipLinkProductForMemberGroup() As SelectRequest

            Dim oSelectRequest As ISelectRequest
            Dim oProductSelectTable As ISelectTable
            Dim oMbrProductSelectTable As ISelectTable
            Dim oMbrGroupDetailSelectTable As ISelectTable
            Dim oMbrProductPostalLinkSelectTable As ISelectTable
            Dim oTableJoin As ITableJoin

            oSelectRequest = New SelectRequest("Select1")
            oProductSelectTable = New SelectTable("PRODUCT", "P")
            oMbrProductSelectTable = New SelectTable("MBR_PRODUCT", "MP")
            oMbrGroupDetailSelectTable = New SelectTable("MBR_GROUP_DETAIL", "MGD")
            oMbrProductPostalLinkSelectTable = New SelectTable("MBR_PRODUCT_POSTAL_LINK", "MPL")

            oProductSelectTable.ResultColumns.Add("product_id")
            oProductSelectTable.ResultColumns.Add("available_date")
            oProductSelectTable.ResultColumns.Add("expiration_date")
            oProductSelectTable.ResultColumns.Add("currency_lock_code")
            oMbrProductPostalLinkSelectTable.ResultColumns.Add("country_code")
            oMbrProductPostalLinkSelectTable.ResultColumns.Add("state")
            oMbrProductPostalLinkSelectTable.ResultColumns.Add("postal_code_from")
            oMbrProductPostalLinkSelectTable.ResultColumns.Add("postal_code_to")


            oSelectRequest.Tables.Add(oProductSelectTable)
            oSelectRequest.Tables.Add(oMbrProductSelectTable)
            oSelectRequest.Tables.Add(oMbrGroupDetailSelectTable)
            oSelectRequest.Tables.Add(oMbrProductPostalLinkSelectTable)

            ' Restricts results to the member group of this line's membership product.
            oSelectRequest.Parameters.Add("MP", "member_group", "member_group", Me.Product.MembershipProduct.MemberGroupString, ParameterDirection.Input)

            oTableJoin = New TableJoin("PROD_MBRPROD", "P", "MP")
            oTableJoin.ColumnJoins.Add("product_id", "product_id")
            oSelectRequest.TableJoins.Add(oTableJoin)

            oTableJoin = New TableJoin("MP_MPL", "MP", "MPL")
            oTableJoin.ColumnJoins.Add("product_id", "product_id")
            oSelectRequest.TableJoins.Add(oTableJoin)

            oTableJoin = New TableJoin("P_MPL", "P", "MPL")
            oTableJoin.ColumnJoins.Add("product_id", "product_id")
            oSelectRequest.TableJoins.Add(oTableJoin)

            ' Group details match membership products on member group, organization and
            ' organization unit, and the request is filtered to groups flagged zip-linked.
            oTableJoin = New TableJoin("MGD_MP", "MGD", "MP")
            oTableJoin.ColumnJoins.Add("member_group")
            oTableJoin.ColumnJoins.Add("org_id")
            oTableJoin.ColumnJoins.Add("org_unit_id")
            oSelectRequest.TableJoins.Add(oTableJoin)
            oSelectRequest.Parameters.Add("MGD", "zip_linked_flag", "zip_linked_flag", "Y")

            oTableJoin = New TableJoin("MP_MGD", "MP", "MGD")
            oTableJoin.ColumnJoins.Add("level1")
            oSelectRequest.TableJoins.Add(oTableJoin)

            ' Filters to this line's own product, which must have status "A" and VALID_FLAG "Y".
            oSelectRequest.Parameters.Add("P", "product_id", "product_id", Me.ProductId, ParameterDirection.Input, QueryOperatorType.Equal)
            oSelectRequest.Parameters.Add("P", "product_status_code", "product_status_code", "A", ParameterDirection.Input)
            oSelectRequest.Parameters.Add("P", "VALID_FLAG", "VALID_FLAG", "Y", ParameterDirection.Input)
            Return oSelectRequest
        End Function
        ''' <summary>
        ''' Runs the zip-link query and flattens rows that pass the currency and date checks into
        ''' the string format that GetZipLinkedProducts splits.
        ''' </summary>
        Private Function GetZipLinkProductForMemberGroup() As String

            Dim oParameters As Specialized.HybridDictionary
            Dim oCalnenixDataSet As DataSet
            Dim oqueryResult As IQueryResult

            Dim strZipLinkProducts As String = ""
            Dim strProductCurrency As String = String.Empty
            Dim strZipLinkedCurrency As String = String.Empty

            Dim intProduct As Long
            Dim strProductString As StringBuilder

            oParameters = New Specialized.HybridDictionary

            ' Supplies values keyed by the parameter names declared in the select request.
            oParameters.Add("member_group", Me.Product.MembershipProduct.MemberGroupString)
            oParameters.Add("zip_linked_flag", "Y")
            oParameters.Add("product_id", ProductId)

            oqueryResult = App.Execute(GetSelectRequest_GetZipLinkProductForMemberGroup, oParameters)

            If oqueryResult.Success Then
                oCalnenixDataSet = oqueryResult.DataSet
                If oCalnenixDataSet.Tables(0).Rows.Count > 0 Then

                    strProductString = New StringBuilder

                    For intProduct = 0 To oCalnenixDataSet.Tables(0).Rows.Count - 1
                        ' A null currency_lock_code leaves the product currency unset, which the
                        ' currency check treats as matching any currency.
                        If oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("currency_lock_code") IsNot DBNull.Value Then
                            strProductCurrency = CType(oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("currency_lock_code"), String)
                        End If


                        ' The first row that carries a currency fixes the zip-link currency. That
                        ' is the order currency when it differs from the base currency, and
                        ' otherwise the product's own locked currency.
                        If strZipLinkedCurrency.Length = 0 AndAlso strProductCurrency.Length > 0 Then
                            If (Me.OrderMaster.CurrencyCodeString <> Me.OrderMaster.BaseCurrency) Then
                                strZipLinkedCurrency = Me.OrderMaster.CurrencyCodeString
                            Else
                                strZipLinkedCurrency = strProductCurrency
                            End If
                        End If

                        If IsZipLinkCurrencyValid(strProductCurrency, strZipLinkedCurrency) Then
                            ' A row is kept only once its available date has been reached and
                            ' while it is not past an expiration date; a null expiration means the
                            ' row never expires.
                            If (oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("available_date") <= App.ServerDateTime.Date) Then
                                If (oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("expiration_date") IsNot DBNull.Value) Then
                                    If (oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("expiration_date") < App.ServerDateTime.Date) Then
                                        Continue For
                                    End If
                                End If
                                strProductString.Append(oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("product_id") & ",")
                                strProductString.Append(oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("country_code") & ",")
                                strProductString.Append(oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("state") & ",")
                                strProductString.Append(oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("postal_code_from") & ",")
                                strProductString.Append(oCalnenixDataSet.Tables(0).Rows(CInt(intProduct))("postal_code_to"))
                                ' The separator is omitted only after the final row, so a skipped
                                ' final row can leave a trailing ";", which GetZipLinkedProducts
                                ' ignores.
                                If intProduct <> oCalnenixDataSet.Tables(0).Rows.Count - 1 Then
                                    strProductString.Append(";")
                                End If
                            End If
                        End If

                    Next
                    strZipLinkProducts = strProductString.ToString
                End If
            End If
            Return strZipLinkProducts
        End Function
        ''' <summary>
        ''' Returns True when either currency is empty or the two are equal; for example, "USD" and
        ''' "" pass, "USD" and "USD" pass, and "USD" and "EUR" fail.
        ''' </summary>
        Private Function IsZipLinkCurrencyValid(ByVal strCurrencyCode As String, ByVal strZipLinkedCurrency As String) As Boolean
            Dim bolZipLinkCurrencyValid As Boolean = False
            If strZipLinkedCurrency.Length = 0 OrElse strCurrencyCode.Length = 0 Then
                bolZipLinkCurrencyValid = True
            ElseIf strCurrencyCode = strZipLinkedCurrency Then
                bolZipLinkCurrencyValid = True
            End If
            Return bolZipLinkCurrencyValid
        End Function

        ''' <summary>
        ''' Returns True when another line in the same container already carries a sales rep with
        ''' the same master and sub customer ids, but under a different sales rep record id.
        ''' </summary>
        Private Function InvalidSalesRepExists(ByVal oCurrentSalesRep As IOrderDetailSalesRep) As Boolean
            For Each detail As IOrderDetail In Me.Container
                ' Lines sharing the current rep's line number are skipped, so only reps on other
                ' lines are compared.
                If detail.SalesReps.Count > 0 AndAlso Not detail.OrderLineNumber = oCurrentSalesRep.OrderLineNumber Then
                    For Each salesrep As IOrderDetailSalesRep In detail.SalesReps
                        If Utilities.StringsEqual(salesrep.SalesRepMasterCustomerId, oCurrentSalesRep.SalesRepMasterCustomerId) _
                            AndAlso salesrep.SalesRepSubCustomerId = oCurrentSalesRep.SalesRepSubCustomerId _
                            AndAlso (salesrep.OrderDetailSalesRepId <> oCurrentSalesRep.OrderDetailSalesRepId) Then

                            Return True
                        End If
                    Next
                End If
            Next


            Return False
        End Function
        ''' <summary>
        ''' Recomputes this line's price under dues-schedule mode. When the order master also
        ''' recomputes the dues schedule lines, the whole container is saved and the save result is
        ''' returned.
        ''' </summary>
        Public Overrides Function RecalculateDuesSchedulePrice() As Boolean
            ' The flag is set before ComputePricing so pricing runs in dues-schedule mode; it is
            ' cleared on this method's path only when ComputePricing returns False.
            Me._IsDuesSheduleRecalculation = True

            If Me.ComputePricing Then
                If Me.OrderMaster.RecomputeOrderLines("DuesSchedule", "", Me.OrderLineNumber) Then
                    Return Me.OrderMaster.Container.Save
                End If
                ' Pricing succeeded but RecomputeOrderLines returned False, so nothing is saved
                ' and True is still returned.
                Return True
            End If

            Me._IsDuesSheduleRecalculation = False
            Return False

        End Function

    End Class

End Namespace
