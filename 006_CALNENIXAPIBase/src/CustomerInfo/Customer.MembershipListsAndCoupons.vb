Imports System.Linq
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common


Namespace CustomerInfo

    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

        ''' <summary>
        ''' Each lookup is tried in order and the first non-Nothing result wins. The False lookup
        ''' runs before and after RefillAddressDetailFromDataBase, so the database is read again
        ''' only when the first attempt finds nothing. GetPreferredAddress(True) is reached only
        ''' when both False attempts return Nothing, and its result is returned as is.
        ''' </summary>
        Public Overrides ReadOnly Property FundRaisingDonorPreferredAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Get
                Dim oAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = GetPreferredAddress(False)
                If oAddressDetail Is Nothing Then
                    RefillAddressDetailFromDataBase()
                    oAddressDetail = GetPreferredAddress(False)
                    If oAddressDetail Is Nothing Then
                        oAddressDetail = GetPreferredAddress(True)
                    End If
                End If
                Return oAddressDetail
            End Get
        End Property

        ''' <summary>
        ''' The donor's preferred address among the loaded address details: the bill-to address, or
        ''' with UsePrimary the primary address (priority 0).
        ''' </summary>
        Private Function GetPreferredAddress(ByVal UsePrimary As Boolean) As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            If UsePrimary Then Return AddressDetails.FindObject("PrioritySeq", 0)
            Return AddressDetails.FindObject("BillToFlag", True)
        End Function

#Region "Coupon Information"

        ''' <summary>
        ''' Gets and returns collections of certifications for this customer
        ''' </summary>
        Public Overrides ReadOnly Property AllCertifications() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications
            Get
                ' Filled on first read and cached for the life of this object. Later reads do not
                ' query again, so rows added meanwhile are not seen.
                If _AllCertifications Is Nothing Then
                    _AllCertifications = DirectCast(GetCollectionReadOnly(NamespaceEnum.CertificationInfo, "CertificationCustomerCertifications"), CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
                    ' The master id is quoted as a string. The sub id is numeric and is inserted
                    ' without quotes.
                    _AllCertifications.Filter.Add(New FilterItem("MASTER_CUSTOMER_ID=" & Functions.QuoteString(MasterCustomerId)))
                    _AllCertifications.Filter.Add(New FilterItem("SUB_CUSTOMER_ID=" & SubCustomerId.ToString()))
                    _AllCertifications.Fill(True)
                End If
                Return _AllCertifications
            End Get
        End Property


        Public Overrides ReadOnly Property AvailableCoupons() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList
            Get
                If _AvailableCoupons Is Nothing Then
                    _AvailableCoupons = DirectCast(GetCollectionReadOnly(NamespaceEnum.CustomerInfo, "CustomerCouponWithAmountViewList"), CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList)
                    _AvailableCoupons.Filter.Add("MasterCustomerId", QueryOperatorEnum.EqualTo, MasterCustomerId)
                    _AvailableCoupons.Filter.Add("SubCustomerId", QueryOperatorEnum.EqualTo, CStr(SubCustomerId)) 'keep it
                    ' Only coupons not yet applied to an order, those with no target order number,
                    ' count as available.
                    _AvailableCoupons.Filter.Add("TargetOrderNumber", QueryOperatorEnum.IsNull, "") 'keep it
                    ' The comparison uses the server's date with the time removed, in invariant
                    ' format so the filter text does not depend on culture. A coupon that expires
                    ' today is still available because the operator is GreaterThanOrEqualTo.
                    _AvailableCoupons.Filter.Add("ExpirationDate", QueryOperatorEnum.GreaterThanOrEqualTo, InvariantDateFormat(App.ServerDateTime.Date))
                    _AvailableCoupons.Fill(True)
                End If

                Return _AvailableCoupons
            End Get
        End Property

        Public Overrides ReadOnly Property AllCoupons() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList
            Get

                ' Same query as AvailableCoupons but without the target order and expiry filters,
                ' so used and expired coupons are included.
                If _AllCoupons Is Nothing Then
                    _AllCoupons = DirectCast(GetCollectionReadOnly(NamespaceEnum.CustomerInfo, "CustomerCouponWithAmountViewList"), CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList)
                    _AllCoupons.Filter.Add("MasterCustomerId", QueryOperatorEnum.EqualTo, MasterCustomerId)
                    _AllCoupons.Filter.Add("SubCustomerId", QueryOperatorEnum.EqualTo, CStr(SubCustomerId)) 'keep it

                    _AllCoupons.Fill(True)

                End If

                Return _AllCoupons
            End Get
        End Property

#End Region 'Coupon Information

#Region "MembershipInformation"


        ''' <summary>
        ''' Shared source for MembershipsCurrent, MembershipsRecentlyExpired,
        ''' MembershipsWithRenewalRequests and both summary lookups. The list is filled on the first
        ''' call only. Later calls return the same cached list whatever pIgnoreContext is, so only
        ''' the first caller's argument affects the Fill.
        ''' </summary>
        Private Function GetOrderMembershipInfoViewListWithFilter(Optional pIgnoreContext As Boolean = False) As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList

            ' A VB array bound of 2 gives three slots, 0 to 2.
            Dim oSortProperties(2) As ISortPropertyInfo

            If oOrderMembershipInfoViewList Is Nothing Then

                oOrderMembershipInfoViewList = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)

                With oOrderMembershipInfoViewList
                    'filter order member ship view and order member ship collection
                    With .Filter

                        .Add(New FilterItem("ship_master_customer_id=" & Functions.QuoteString(MasterCustomerId)))
                        .Add(New FilterItem("ship_sub_customer_id=" & SubCustomerId.ToString()))

                    End With

                    'sort order membership views and orders 
                    oSortProperties(0) = New SortPropertyInfo("OrderDate", SortDirection.Descending)
                    ' Order is newest OrderDate first, then highest OrderNumber, then lowest
                    ' OrderLineNumber. The derived lists add items while walking this list, so
                    ' they keep this order.
                    oSortProperties(1) = New SortPropertyInfo("OrderNumber", SortDirection.Descending)
                    oSortProperties(2) = New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending)

                    ' The sort is set before Fill so the rows come back already ordered.
                    .Sort(oSortProperties)

                    'get all collections
                    .Fill(pIgnoreContext)

                End With

            End If
            Return oOrderMembershipInfoViewList
        End Function

        Public Overrides ReadOnly Property MembershipsCurrent() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get

                If _MembershipsCurrent Is Nothing Then
                    ' Results go into a fresh collection while the shared source list is walked.
                    ' Adding to the list being enumerated by For Each would fail, and the shared
                    ' list stays untouched for the other properties.
                    _MembershipsCurrent = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
                    'having two collection because foreach complains if update a list in a foreach
                    Dim oFilter As IFilter
                    oFilter = New Filter
                    'return all then filter in the client
                    Dim oMemberShipViewList = GetOrderMembershipInfoViewListWithFilter(pIgnoreContext:=False)

                    For Each oMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oMemberShipViewList
                        'Current - pre-expiration or extended grace
                        If oMembershipInfoView.LineStatusCode = "A" Then
                            ' A line with LineStatusCode A and FulfillStatusCode in A, X, T or G
                            ' counts as current only if it passes a date check. For T and X,
                            ' CycleEndDate must be today or later; the empty first branch falls
                            ' through to the Add on purpose. For A and G, GraceDate must be today
                            ' or later. Example with a server date of 10 Mar: a T line ending 10
                            ' Mar is kept and one ending 9 Mar is skipped; a G line with grace to
                            ' 9 Mar is skipped.
                            If Utilities.StringInArr(oMembershipInfoView.FulfillStatusCode, New String() {"A", "X", "T", "G"}) Then
                                'I really wish I had not created ( LineStatusCode=A and FulfillStatusCode=X ) and (LineStatusCode=A and FulfillStatusCode=G)
                                'What defines current membership is it in grace or not. When a membership is updated for renewal and its pre-expired
                                'term extended it will be in G (grace) foulfill status. Today grace means in renewal term and renewal term is the default term.
                                'So pre-expiration and grace can not exist together except membership video download.
                                If ((oMembershipInfoView.FulfillStatusCode = "T" OrElse oMembershipInfoView.FulfillStatusCode = "X") AndAlso oMembershipInfoView.CycleEndDate >= App.ServerDateTime.Date) Then
                                    'Handle the non paid orders with X fulfill status.
                                    'covered by this case: current - pre-expiration or extended grace
                                ElseIf (oMembershipInfoView.FulfillStatusCode = "T" OrElse oMembershipInfoView.FulfillStatusCode = "X") Then
                                    Continue For
                                ElseIf oMembershipInfoView.GraceDate < App.ServerDateTime.Date Then
                                    'end-date (non-paid-orders) includes grace
                                    Continue For
                                End If
                                _MembershipsCurrent.Add(oMembershipInfoView)
                            End If
                        End If
                    Next

                End If

                Return _MembershipsCurrent
            End Get
        End Property

        Public Overrides ReadOnly Property MembershipsRecentlyExpired() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get

                If _MembershipsRecentlyExpired Is Nothing Then
                    _MembershipsRecentlyExpired = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
                    'having two collection because foreach complains if update a list in a foreach
                    Dim oFilter As IFilter

                    oFilter = New Filter
                    'return all then filter in the client
                    Dim oMemberShipViewList = GetOrderMembershipInfoViewListWithFilter(pIgnoreContext:=False)

                    ' Every A line with fulfill status E is a candidate. With no
                    ' RenewalDateNextOrder, a line is skipped when its GraceDate is later than
                    ' yesterday. For date-only values that means a grace date of today or later:
                    ' on 10 Mar, grace 9 Mar is listed and grace 10 Mar is not. When
                    ' RenewalDateNextOrder is set, the line is listed whatever its grace date.
                    For Each oMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oMemberShipViewList
                        'Recently Expired
                        If oMembershipInfoView.RenewalDateNextOrder = Nothing Then
                            If oMembershipInfoView.LineStatusCode = "A" AndAlso oMembershipInfoView.FulfillStatusCode = "E" Then
                                ' A Date compared with Nothing is compared with Date.MinValue. An
                                ' unset grace date therefore skips the check and the line is
                                ' listed.
                                If oMembershipInfoView.GraceDate <> Nothing Then
                                    If oMembershipInfoView.GraceDate > App.ServerDateTime.Date.AddDays(-1) Then
                                        Continue For
                                    End If
                                End If
                                _MembershipsRecentlyExpired.Add(oMembershipInfoView)
                            End If
                        Else
                            'Expired with new renewal request// membership FulfillStatusCode is E and next order start date set
                            'expected - app order creation set LineStatusCode=A to LineStatusCode=P
                            'when renewal order is created
                            'expected - server to follow rules for membership info if it is expired LineStatusCode should be A

                            If oMembershipInfoView.LineStatusCode = "A" AndAlso oMembershipInfoView.FulfillStatusCode = "E" Then
                                _MembershipsRecentlyExpired.Add(oMembershipInfoView)
                            End If
                        End If

                    Next

                End If
                Return _MembershipsRecentlyExpired

            End Get
        End Property

        Public Overrides ReadOnly Property MembershipsWithRenewalRequests() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get

                If _MembershipsWithRenewalRequests Is Nothing Then
                    _MembershipsWithRenewalRequests = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
                    'having two collection because foreach complains if update a list in a foreach
                    Dim oFilter As IFilter
                    oFilter = New Filter
                    'return all then filter in the client
                    Dim oMemberShipViewList = GetOrderMembershipInfoViewListWithFilter(pIgnoreContext:=False)

                    For Each oMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oMemberShipViewList
                        ' Renewal requests are lines with LineStatusCode P. A line with an unset
                        ' CycleEndDate is always kept. Otherwise the line is dropped once its
                        ' cycle ended yesterday or earlier: on 10 Mar, an end of 9 Mar is dropped
                        ' and 10 Mar is kept.
                        If oMembershipInfoView.LineStatusCode = "P" Then
                            If oMembershipInfoView.CycleEndDate <> Nothing Then
                                If oMembershipInfoView.CycleEndDate <= App.ServerDateTime.Date.AddDays(-1) Then
                                    Continue For
                                End If
                            End If
                            _MembershipsWithRenewalRequests.Add(oMembershipInfoView)
                        End If
                    Next

                End If
                Return _MembershipsWithRenewalRequests
            End Get
        End Property

        ''' <summary>
        ''' Separate cache used only by the All properties, which fill it with pIgnoreContext True.
        ''' It is sorted by OrderDate alone, so lines with the same order date have no defined
        ''' relative order. As with the other loader, the list is filled once and later arguments
        ''' have no effect.
        ''' </summary>
        Private Function GetAllOrderMembershipInfoViewListWithFilter(Optional pIgnoreContext As Boolean = False) As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList

            If oAllOrderMembershipInfoViewList Is Nothing Then

                oAllOrderMembershipInfoViewList = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)

                With oAllOrderMembershipInfoViewList
                    'filter order member ship view and order member ship collection
                    With .Filter

                        .Add(New FilterItem("ship_master_customer_id=" & Functions.QuoteString(MasterCustomerId)))
                        .Add(New FilterItem("ship_sub_customer_id=" & SubCustomerId.ToString()))

                    End With

                    'sort order membership views and orders 
                    .SortProperties.Add("OrderDate", SortDirection.Descending)

                    'get all collections
                    .Fill(pIgnoreContext)

                End With

            End If
            Return oAllOrderMembershipInfoViewList
        End Function

        Public Overrides ReadOnly Property AllMembershipsCurrent() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get

                If _AllMembershipsCurrent Is Nothing Then
                    _AllMembershipsCurrent = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
                    'having two collection because foreach complains if update a list in a foreach
                    Dim oFilter As IFilter
                    oFilter = New Filter
                    'return all then filter in the client
                    Dim oAllMemberShipViewList = GetAllOrderMembershipInfoViewListWithFilter(pIgnoreContext:=True)

                    ' Same current-membership rules as MembershipsCurrent, applied to the
                    ' separately cached list. Keep the two rule sets in step when either changes.
                    For Each oMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oAllMemberShipViewList
                        'Current - pre-expiration or extended grace
                        If oMembershipInfoView.LineStatusCode = "A" Then
                            If Utilities.StringInArr(oMembershipInfoView.FulfillStatusCode, New String() {"A", "X", "T", "G"}) Then
                                'I really wish I had not created ( LineStatusCode=A and FulfillStatusCode=X ) and (LineStatusCode=A and FulfillStatusCode=G)
                                'What defines current membership is it in grace or not. When a membership is updated for renewal and its pre-expired
                                'term extended it will be in G (grace) foulfill status. Today grace means in renewal term and renewal term is the default term.
                                'So pre-expiration and grace can not exist together except membership video download.
                                If ((oMembershipInfoView.FulfillStatusCode = "T" OrElse oMembershipInfoView.FulfillStatusCode = "X") AndAlso oMembershipInfoView.CycleEndDate >= App.ServerDateTime.Date) Then
                                    'Handle the non paid orders with X fulfill status.
                                    'covered by this case: current - pre-expiration or extended grace
                                ElseIf (oMembershipInfoView.FulfillStatusCode = "T" OrElse oMembershipInfoView.FulfillStatusCode = "X") Then
                                    Continue For
                                ElseIf oMembershipInfoView.GraceDate < App.ServerDateTime.Date Then
                                    'end-date (non-paid-orders) includes grace
                                    Continue For
                                End If
                                _AllMembershipsCurrent.Add(oMembershipInfoView)
                            End If
                        End If
                    Next

                End If

                Return _AllMembershipsCurrent
            End Get
        End Property

        Public Overrides ReadOnly Property AllMembershipsRecentlyExpired() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get

                If _AllMembershipsRecentlyExpired Is Nothing Then
                    _AllMembershipsRecentlyExpired = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
                    'having two collection because foreach complains if update a list in a foreach
                    Dim oFilter As IFilter

                    oFilter = New Filter
                    'return all then filter in the client
                    Dim oAllMemberShipViewList = GetAllOrderMembershipInfoViewListWithFilter(pIgnoreContext:=True)

                    ' Unlike MembershipsRecentlyExpired, RenewalDateNextOrder is not checked here.
                    ' Every A/E line must pass the grace check: unset, or earlier than today for
                    ' date-only values.
                    For Each oMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oAllMemberShipViewList
                        'Recently Expired
                        If oMembershipInfoView.LineStatusCode = "A" AndAlso oMembershipInfoView.FulfillStatusCode = "E" Then
                            If oMembershipInfoView.GraceDate <> Nothing Then
                                If oMembershipInfoView.GraceDate > App.ServerDateTime.Date.AddDays(-1) Then
                                    Continue For
                                End If
                            End If
                            _AllMembershipsRecentlyExpired.Add(oMembershipInfoView)
                        End If
                    Next

                End If

                Return _AllMembershipsRecentlyExpired
            End Get
        End Property

        Public Overrides ReadOnly Property AllMembershipsWithRenewalRequests() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get

                If _AllMembershipsWithRenewalRequests Is Nothing Then
                    _AllMembershipsWithRenewalRequests = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
                    'having two collection because foreach complains if update a list in a foreach
                    Dim oFilter As IFilter
                    oFilter = New Filter
                    'return all then filter in the client
                    Dim oAllMemberShipViewList = GetAllOrderMembershipInfoViewListWithFilter(pIgnoreContext:=True)

                    ' Same P-line rules as MembershipsWithRenewalRequests, applied to the
                    ' separately cached list.
                    For Each oMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oAllMemberShipViewList
                        If oMembershipInfoView.LineStatusCode = "P" Then
                            If oMembershipInfoView.CycleEndDate <> Nothing Then
                                If oMembershipInfoView.CycleEndDate <= App.ServerDateTime.Date.AddDays(-1) Then
                                    Continue For
                                End If
                            End If
                            _AllMembershipsWithRenewalRequests.Add(oMembershipInfoView)
                        End If
                    Next

                End If

                Return _AllMembershipsWithRenewalRequests
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryCurrentMembershipForOrganization() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get
                If _PrimaryCurrentMembershipForOrganization Is Nothing Then
                    ' Cached after the first build. A False argument limits the lookup to the
                    ' context organisation unit.
                    _PrimaryCurrentMembershipForOrganization = GetActivePrimaryMembership(False)
                End If
                Return _PrimaryCurrentMembershipForOrganization
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryCurrentMembershipForUnit() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            Get
                If _PrimaryCurrentMembershipForUnit Is Nothing Then
                    ' With True, primary memberships from every unit of the context organisation
                    ' are accepted.
                    _PrimaryCurrentMembershipForUnit = GetActivePrimaryMembership(True)
                End If
                Return _PrimaryCurrentMembershipForUnit
            End Get
        End Property

        ''' <summary>
        ''' Get the active primary membership record
        ''' </summary>
        ''' <param name="pFilterForOrgUnit"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' this function should only be called after the collection is initialized
        ''' </remarks>
        Private Function GetActivePrimaryMembership(ByVal pFilterForOrgUnit As Boolean) As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            ' Keeps A lines with fulfill status A, X, T or G whose GraceDate is today or later,
            ' that have both primary flags set, and whose OrganizationId equals
            ' BusinessContext.OrgId. With pFilterForOrgUnit False the line must also belong to
            ' BusinessContext.OrgUnitId; with True any unit is accepted. The flag is also handed
            ' to the shared loader, where it only counts if that list has not been filled yet.
            Dim oMemberShipReturnList As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList = Nothing
            Dim oFitleredMemberShipViewList As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList = Nothing
            Dim oUncorporatedMemberShips As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList = Nothing 'CREATE A NEW LIST TO FILL WITH ALL PRIMARY MEMBERSHIPS
            Dim oCorporatedMemberShips As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList = Nothing 'CREATE A NEW LIST TO FILL WITH ALL PRIMARY MEMBERSHIPS

            'having two collection because foreach complains if update a list in a foreach
            '"next primary membership recorrd if you get 2 or more for a customerbricks" looks like it is false. There is only one primary membership record at any time.
            '"current membership - latest renewal record for a member....." this is also not correct I think. There would be only one list, so there can only be one memebrship current
            '"next membership for a member - should be renewal non-primary membership for the member being displayed"this is not correct primary could be renwal for someones else for a company but you need it as well
            '"Now the list may have a 'primary' membership for the 'context' of the profile in focus (organization unit or entire organisation)"the list is not filtered... it is one list with a filter flag
            '"In any case the latest Term-EndDate renewal for that context is the CURRENT membership" this is true CURRENT meberships would have been not expired and not cancelled renewal record
            'what does those mean For each orderlinenumber, there is only one record in the list. Actually, that is the member latest term - thus the current membership. 

            'so we are aiming to find next or current membership but want flexibilty on returning filtered for org (default false return primary membership at org level if not primary membership for org unit) 
            'and return primary membership in org (org not corporate)

            'get uncorporated memberships
            oUncorporatedMemberShips = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
            oCorporatedMemberShips = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)

            oFitleredMemberShipViewList = GetOrderMembershipInfoViewListWithFilter(pFilterForOrgUnit)

            For Each oOrderMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oFitleredMemberShipViewList   'loop the list

                If oOrderMembershipInfoView.LineStatusCode = "A" Then
                    If Utilities.StringInArr(oOrderMembershipInfoView.FulfillStatusCode, New String() {"A", "X", "T", "G"}) Then

                        'primary membership
                        If oOrderMembershipInfoView.GraceDate >= App.ServerDateTime.Date AndAlso
                            oOrderMembershipInfoView.PrimaryAssociationFlag = True AndAlso
                            oOrderMembershipInfoView.PrimaryLevelFlag = True AndAlso
                            oOrderMembershipInfoView.OrganizationId = BusinessContext.OrgId Then

                            If Not pFilterForOrgUnit Then
                                '1. membership for organization unit - created in organization unit
                                If oOrderMembershipInfoView.OrganizationUnitId = BusinessContext.OrgUnitId Then
                                    ' An empty CorporateMasterCustomerID marks a membership that
                                    ' is not held through a corporate member.
                                    If oOrderMembershipInfoView.CorporateMasterCustomerID.Length = 0 Then 'this bit does not work if primary membership is corporate because of a corp member starts first orders
                                        oUncorporatedMemberShips.Add(oOrderMembershipInfoView)
                                    Else
                                        oCorporatedMemberShips.Add(oOrderMembershipInfoView)
                                    End If
                                End If
                            Else
                                '2. get the membership created in salesperson organization - want always to list all members of your organization
                                If oOrderMembershipInfoView.CorporateMasterCustomerID.Length = 0 Then 'this bit does not work if primary membership is corporate because of a corp member starts first orders
                                    oUncorporatedMemberShips.Add(oOrderMembershipInfoView)
                                Else
                                    oCorporatedMemberShips.Add(oOrderMembershipInfoView)
                                End If
                            End If

                        End If    ' end of checking for the primary membership
                    End If
                End If 'Status=A
            Next

            ' Memberships with no corporate master customer are preferred. The corporate list is
            ' returned only when there is no uncorporated match, and it may itself be empty.
            If (oUncorporatedMemberShips IsNot Nothing AndAlso oUncorporatedMemberShips.Count > 0) Then
                oMemberShipReturnList = oUncorporatedMemberShips
            Else
                oMemberShipReturnList = oCorporatedMemberShips
            End If

            ' The sort runs only when there is something to sort. An empty list is returned
            ' unsorted.
            If oMemberShipReturnList IsNot Nothing AndAlso oMemberShipReturnList.Count > 0 Then
                Dim oSortProperties(2) As ISortPropertyInfo
                ' The latest CycleEndDate comes first, so element 0 is the membership with the
                ' furthest term end. Ties go to the highest order number, then the lowest line
                ' number.
                oSortProperties(0) = New SortPropertyInfo("CycleEndDate", SortDirection.Descending)
                oSortProperties(1) = New SortPropertyInfo("OrderNumber", SortDirection.Descending)
                oSortProperties(2) = New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending)

                oMemberShipReturnList.Sort(oSortProperties)
            End If

            Return oMemberShipReturnList
        End Function

        ''' <summary>
        ''' Get the active primary membership record
        ''' </summary>
        ''' <param name="pFilterForOrgUnit"></param>
        ''' <returns></returns>
        ''' <remarks>this function should only be called after the collection is initialized</remarks>
        Private Function GetMemberShipSummaryList(ByVal pFilterForOrgUnit As Boolean) As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            ' Falls back in three stages and stops at the first that yields anything. First the
            ' active primary membership. Then A lines with both primary flags whose GraceDate is
            ' today or earlier. Then any A line. The list returned by GetActivePrimaryMembership
            ' is empty when this stage is reached, so it is reused to collect the fallback
            ' results.
            Dim oMemberShipReturnList As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList = Nothing
            Dim oMemberShipViewList As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList = Nothing

            Dim oSortProperties(2) As ISortPropertyInfo
            'having two collection because foreach complains if update a list in a foreach
            '"next primary membership recorrd if you get 2 or more for a customerbricks" looks like it is false. There is only one primary membership record at any time.
            '"current membership - latest renewal record for a member....." this is also not correct I think. There would be only one list, so there can only be one memebrship current
            '"next membership for a member - should be renewal non-primary membership for the member being displayed"this is not correct primary could be renwal for someones else for a company but you need it as well
            '"Now the list may have a 'primary' membership for the 'context' of the profile in focus (organization unit or entire organisation)"the list is not filtered... it is one list with a filter flag
            '"In any case the latest Term-EndDate renewal for that context is the CURRENT membership" this is true CURRENT meberships would have been not expired and not cancelled renewal record
            'what does those mean For each orderlinenumber, there is only one record in the list. Actually, that is the member latest term - thus the current membership. 

            'so we are aiming to find next or current membership but want flexibilty on returning filtered for org (default false return primary membership at org level if not primary membership for org unit) 
            'and return primary membership in org (org not corporate)


            oMemberShipReturnList = GetActivePrimaryMembership(pFilterForOrgUnit)

            If oMemberShipReturnList IsNot Nothing AndAlso oMemberShipReturnList.Count > 0 Then
                Return oMemberShipReturnList
            End If

            'If the primary membership lookup return nothing then.....

            oMemberShipViewList = GetOrderMembershipInfoViewListWithFilter(pFilterForOrgUnit)

            'get corporate memberships
            pFilterForOrgUnit = Not pFilterForOrgUnit

            ' pFilterForOrgUnit was inverted just above this loop. From here on, True limits the
            ' result to BusinessContext.OrgUnitId and False takes every line.
            For Each oOrderMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oMemberShipViewList
                If Utilities.StringsEqual(oOrderMembershipInfoView.LineStatusCode, "A") AndAlso
                    oOrderMembershipInfoView.GraceDate <= CDate(Functions.InvariantDateFormat(App.ServerDateTime.Date)) AndAlso
                    oOrderMembershipInfoView.PrimaryAssociationFlag AndAlso
                    oOrderMembershipInfoView.PrimaryLevelFlag Then

                    'is the order item in the org unit of the record 
                    'at least this record was a primary membership.

                    If pFilterForOrgUnit Then
                        If oOrderMembershipInfoView.OrganizationUnitId = BusinessContext.OrgUnitId Then
                            oMemberShipReturnList.Add(oOrderMembershipInfoView)
                        End If
                    Else
                        oMemberShipReturnList.Add(oOrderMembershipInfoView)
                    End If

                End If 'end of checking for the primary membership
            Next

            ' Returns as soon as the primary-flag pass finds anything, so the broad last pass only
            ' runs on an empty list.
            If oMemberShipReturnList IsNot Nothing AndAlso oMemberShipReturnList.Count > 0 Then
                oSortProperties(0) = New SortPropertyInfo("CycleEndDate", SortDirection.Descending)
                oSortProperties(1) = New SortPropertyInfo("OrderNumber", SortDirection.Descending)
                oSortProperties(2) = New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending)

                oMemberShipReturnList.Sort(oSortProperties)

                Return oMemberShipReturnList
            End If

            'Now the list will have a primary membership for the 'context' of the profile in focus (organization unit or entire organisation)
            For Each oOrderMembershipInfoView As CALNENIX.API.OrderInfo.IOrderMembershipInfoView In oMemberShipViewList
                ' This last pass keeps every A line in scope, whatever its fulfill status, dates
                ' or primary flags.
                If Utilities.StringsEqual(oOrderMembershipInfoView.LineStatusCode, "A") Then
                    If pFilterForOrgUnit Then
                        'look for only those items from the BusinessContext.OrgUnitId

                        If oOrderMembershipInfoView.OrganizationUnitId = BusinessContext.OrgUnitId Then
                            oMemberShipReturnList.Add(oOrderMembershipInfoView)
                        End If
                    Else
                        oMemberShipReturnList.Add(oOrderMembershipInfoView)
                    End If
                End If
            Next
            'get all the 'current' membership of the member where the term enddate is the latest - sort by term_endate 
            oSortProperties(0) = New SortPropertyInfo("CycleEndDate", SortDirection.Descending)
            oSortProperties(1) = New SortPropertyInfo("OrderNumber", SortDirection.Descending)
            oSortProperties(2) = New SortPropertyInfo("OrderLineNumber", SortDirection.Ascending)

            ' This sort also runs when nothing matched, so the caller gets an empty sorted list.
            oMemberShipReturnList.Sort(oSortProperties)

            Return oMemberShipReturnList

        End Function

        ''' <summary>
        ''' Return all the current membership fpr the member where the term enddate is the latest - sorted by term_endate.
        ''' Return the current active primary membership if it exists.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property MembershipSummaryAtOrganizationUnitLevel() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            'in a member context(catalog terminal or customer in focus) for coupon use filter for foremost OrganizationUnitId=BusinessContext.OrgUnitId
            'order membership list alreay filtered for MembershipOrganizationId and  SalesPersonOrganizationId 
            Get
                If _MembershipSummaryAtOrganizationUnitLevel Is Nothing Then
                    ' The flag is the inverse of ShowMembershipCurrentOrganizationUnit. When that
                    ' parameter is True, False is passed, and both the primary lookup and the
                    ' flipped fallback passes keep only lines whose OrganizationUnitId equals
                    ' BusinessContext.OrgUnitId. When it is False, True is passed, and lines from
                    ' any unit of the organisation are kept.
                    _MembershipSummaryAtOrganizationUnitLevel = GetMemberShipSummaryList(pFilterForOrgUnit:=Not App.ApplicationRuntimeParameters.ShowMembershipCurrentOrganizationUnit)
                End If
                Return _MembershipSummaryAtOrganizationUnitLevel
            End Get
        End Property

        ''' <summary>
        ''' Return all the current membership fot the member where the term enddate is the latest - sorted by term_endate
        ''' Return the current active primary membership if it exists.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property MembershipSummaryAtOrganizationLevel() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
            'in a member context(catalog terminal or customer in focus) for coupon use filter for foremost OrganizationUnitId=BusinessContext.OrgUnitId
            'order membership list alreay filtered for MembershipOrganizationId and  SalesPersonOrganizationId 
            'Renewal treats corporate not differently that regular same membership just relation ship.
            Get
                If _MembershipSummaryAtOrganizationLevel Is Nothing Then
                    'For Renewal do not filter by organzation unit
                    _MembershipSummaryAtOrganizationLevel = GetMemberShipSummaryList(False)
                End If
                Return _MembershipSummaryAtOrganizationLevel
            End Get
        End Property

#End Region 'MembershipInformation

    End Class


End Namespace
