Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Specialized
Imports System.Web.HttpContext
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Shared.SDO
Imports CALNENIX.Common
Imports CALNENIX.Client.Implementation

Namespace CustomerInfo
Partial Public Class Customer
    Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region "Implementation"
#Region "Class Variables"
#End Region 'Class Variables

#Region "Methods"

    ''' <summary>
    ''' Maps rule to appropriate address in AddressDetails collection
    ''' </summary>
    ''' <param name="oSalesTerrMappingsArr">Sales Territory Mapping based on unique sales territory</param>
    ''' <param name="strAddrTerrSourceCode">Field name to check</param>
    ''' <returns>New sales territory record created successfully.</returns>
    ''' <remarks></remarks>
    Private Function AssignMappingsToAddress(ByVal oSalesTerrMappingsArr As IBusinessObject(), ByVal strAddrTerrSourceCode As String) As Boolean
        Dim oAddrDetail As ICustomerAddressDetail = Nothing
        Dim oCustomerAddress As ICustomerAddress = Nothing
        Dim hshAddressPath As New Hashtable
        Dim lngSalesTerritoryMap As Long = 0
        Dim boolAddedNewSales As Boolean = False
        Dim objSearchTerr As ISalesForceAutomationSalesTerritoryMapping
        Dim strSearchTerr As String = String.Empty

        ' Only PRIMARY, BILL and SHIP select an address. Matching is case-insensitive, and any
        ' other source code leaves no address, so the function returns False.
        Select Case strAddrTerrSourceCode.ToUpper
            Case "PRIMARY"
                ' no need to compare every address, just match primary address
                oAddrDetail = CType(AddressDetails.FindObject("PrioritySeq", 0), ICustomerAddressDetail)
            Case "BILL"
                ' no need to compare every address, just match bill to address
                oAddrDetail = CType(AddressDetails.FindObject("BillToFlag", True), ICustomerAddressDetail)
            Case "SHIP"
                ' no need to compare every address, just match ship to address
                oAddrDetail = CType(AddressDetails.FindObject("ShipToFlag", True), ICustomerAddressDetail)
        End Select

        If oAddrDetail Is Nothing = False Then
            If oAddrDetail.Address Is Nothing = False Then
                oCustomerAddress = oAddrDetail.Address
                ' Expire sales assignments for modified addresses
                If CType(oCustomerAddress, IBusinessObject).ObjectState = BusinessObjectState.Modified Then
                    ' Address-mapped assignments are expired before new ones are matched. When the
                    ' same territory and mapping still match, IsDuplicateSalesTerrEntry finds the
                    ' assignment it expired today and reactivates it instead of adding a new
                    ' record, so moving this call after the loop would leave the old record
                    ' expired and add a duplicate.
                    Me.UpdateExistingSalesTerritoryAssignments("ADDRESS")
                End If
                hshAddressPath = New Hashtable
                Dim sbSearchTerr As New System.Text.StringBuilder

                For Each oMapping As ISalesForceAutomationSalesTerritoryMapping In oSalesTerrMappingsArr
                    ' Reset for every mapping so that a match from the previous mapping is not
                    ' carried over.
                    lngSalesTerritoryMap = 0

                    Select Case oMapping.AddressLevelMappingCodeString.ToUpper
                        Case "CONTINENT"
                            strSearchTerr = CachedApplicationData.ApplicationDataCache.Country(oCustomerAddress.CountryCodeString).ContinentCode
                            If Utilities.StringsEqual(oMapping.ContinentCode, strSearchTerr) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "COUNTRY"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "CENSUS_REGION"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso oCustomerAddress.StateInfo Is Nothing = False Then
                                ' Only the first StateInfo entry is compared. An address with no
                                ' state info never matches census region rules.
                                If oCustomerAddress.StateInfo.Count > 0 AndAlso Utilities.StringsEqual(oMapping.CensusRegionCodeString, oCustomerAddress.StateInfo(0).CensusRegionString) Then
                                    lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                                End If
                            End If
                        Case "CENSUS_DIVISION"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso oCustomerAddress.StateInfo Is Nothing = False Then
                                If oCustomerAddress.StateInfo.Count > 0 AndAlso Utilities.StringsEqual(oMapping.CensusDivisionCodeString, oCustomerAddress.StateInfo(0).CensusDivisionString) Then
                                    lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                                End If
                            End If
                        Case "STATE"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "COUNTY"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State) AndAlso Utilities.StringsEqual(oMapping.County, oCustomerAddress.County) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "CITY"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State) AndAlso Utilities.StringsEqual(oMapping.City, oCustomerAddress.City) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "MAIN_CITY"
                            ' A mapping with a blank state code matches any state within the
                            ' country. A mapping with a state code must also match the address
                            ' state.
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso (oMapping.StateCode.Length = 0 OrElse (oMapping.StateCode.Length > 0 AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State))) AndAlso oCustomerAddress.PostalCodeInfo Is Nothing = False Then
                                If oCustomerAddress.PostalCodeInfo.Count > 0 AndAlso Utilities.StringsEqual(oMapping.MainCity, oCustomerAddress.PostalCodeInfo(0).MainCity) Then
                                    lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                                End If
                            End If
                        Case "ASSEMBLY_DISTRICT"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State) AndAlso Utilities.StringsEqual(oMapping.County, oCustomerAddress.County) AndAlso Utilities.StringsEqual(oMapping.AssemblyDistrict, oCustomerAddress.AssemblyDistrict) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "COMMISSION_DISTRICT"
                            ' Commission districts are matched on the district value alone,
                            ' without country or state.
                            If Utilities.StringsEqual(oMapping.CommissionDistrict, oCustomerAddress.CommissionDistrict) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "CONGRESSIONAL_DISTRICT"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State) AndAlso Utilities.StringsEqual(oMapping.CongressionalDistrict, oCustomerAddress.CongressionalDistrict) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "SCHOOL_DISTRICT"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State) AndAlso Utilities.StringsEqual(oMapping.County, oCustomerAddress.County) AndAlso Utilities.StringsEqual(oMapping.SchoolDistrict, oCustomerAddress.SchoolDistrict) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "WARD_DISTRICT"
                            If Utilities.StringsEqual(oMapping.CountryCode, oCustomerAddress.CountryCodeString) AndAlso Utilities.StringsEqual(oMapping.StateCode, oCustomerAddress.State) AndAlso Utilities.StringsEqual(oMapping.WardDistrict, oCustomerAddress.WardDistrict) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                        Case "POSTAL_CODE_RANGE"
                            ' Only the first five characters of the address postal code are
                            ' compared, and the comparison is done as text. For example,
                            ' 12345-6789 is checked as 12345 and falls inside a range of 12000 to
                            ' 12999. A postal code of Nothing is compared as an empty string.
                            If oMapping.BeginPostalCode <= Left(oCustomerAddress.PostalCode, 5) AndAlso oMapping.EndPostalCode >= Left(oCustomerAddress.PostalCode, 5) Then
                                lngSalesTerritoryMap = oMapping.SalesTerritoryMappingId
                            End If
                    End Select

                    ' A mapping id of 0 means no rule matched, so only positive ids are recorded.
                    If lngSalesTerritoryMap > 0 Then
                        ' Keys are mapping ids and values are territory names. Hashtable.Add
                        ' throws if the same mapping id is added twice, so each mapping in the
                        ' array must have a distinct id.
                        hshAddressPath.Add(lngSalesTerritoryMap, oMapping.SalesTerritory)
                        ' Builds the quoted, comma-separated list used by
                        ' AddNewSalesTerritoryAssignments, for example 'EAST','WEST'. The first
                        ' entry gets no leading comma.
                        If sbSearchTerr.Length = 0 Then
                            sbSearchTerr.Append(String.Concat("'", oMapping.SalesTerritory, "'"))
                        Else
                            sbSearchTerr.Append(String.Concat(",", "'", oMapping.SalesTerritory, "'"))
                        End If
                    End If

                Next

                ' Only the address flag is set, so the assignments created here are expired by a
                ' later address change.
                boolAddedNewSales = AddNewSalesTerritoryAssignments(hshAddressPath, sbSearchTerr, True, False, False)
            End If
        End If

        Return boolAddedNewSales
    End Function
    ''' <summary>
    ''' This methods find all governing sales territory records and verifies for duplicates
    ''' if new sales assignment record created successfully from else part then it will return true other wise false
    ''' </summary>
    ''' <param name="oMappingRecords">Key Value pair for Map Id and Sales territory</param>
    ''' <param name="sqlWhere">Where cluase string</param>
    ''' <param name="boolMapToAddr">Sales Terrioty mapped to Address</param>
    ''' <param name="boolMapToCustClass">Sales Terrioty mapped to Customer Class</param>
    ''' <param name="boolMapToCustDem">Sales Terrioty mapped to Customer Demographics</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddNewSalesTerritoryAssignments(ByVal oMappingRecords As Hashtable, _
                                                   ByVal sqlWhere As System.Text.StringBuilder, _
                                                   ByVal boolMapToAddr As Boolean, _
                                                   ByVal boolMapToCustClass As Boolean, _
                                                   ByVal boolMapToCustDem As Boolean) As Boolean

        ' using sales territory path as search criteria to determine
        ' if assignment by the same sales territory exists
        Dim oSalesTerritories As ISalesForceAutomationSalesTerritories = Nothing
        Dim oSalesTerritory As ISalesForceAutomationSalesTerritory = Nothing
        Dim arSalesTerr As IBusinessObject() = Nothing
        Dim boolAlreadyMapped As Boolean = False
        Dim boolAssignmentCreated As Boolean = False
        Dim boolSTCreated As Boolean = False

        ' With no matched mappings, nothing is queried and nothing is created.
        If oMappingRecords.Count = 0 Then Return False

        oSalesTerritories = CType(Me.GetCollection(NamespaceEnum.SalesForceAutomationInfo, "SalesForceAutomationSalesTerritories"), ISalesForceAutomationSalesTerritories)
        ' When one Sales Territory has been Sent ,retrieve this Single Record
        If (oMappingRecords.Count = 1) Then
            ' retrieve from database
            oSalesTerritories.Fill(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, sqlWhere.ToString.TrimStart("'"c).TrimEnd("'"c))
            If oSalesTerritories.Count = 1 Then
                ' This branch loads the territory without a status filter, so status is checked
                ' here. The multi-territory branch filters ACTIVE in the query and checks it again
                ' per record.
                If Utilities.StringsEqual(oSalesTerritories(0).SalesTerritoryStatusCodeString, "ACTIVE") Then
                    For Each lngMapId As String In oMappingRecords.Keys
                        ' Only mappings whose territory equals the single loaded territory get an
                        ' assignment.
                        If oMappingRecords(Long.Parse(lngMapId)) = oSalesTerritories(0).SalesTerritory Then
                            If IsDuplicateSalesTerrEntry(oSalesTerritories(0).SalesTerritory, Long.Parse(lngMapId)) = False Then
                                ' create new assignment
                                CreateSalesAssignmentRecord(oSalesTerritories(0), Long.Parse(lngMapId), boolMapToAddr, boolMapToCustClass, boolMapToCustDem, False)
                                boolAssignmentCreated = True
                            End If
                        End If
                    Next
                End If
            End If
        Else
            ' retrieve from database
            Dim oCarryBack As New System.Text.StringBuilder
            ' With several matches, sqlWhere is already a quoted list such as 'EAST','WEST', so it
            ' is placed inside the IN clause unchanged.
            oCarryBack.Append(" SALES_TERRITORY IN (" + sqlWhere.ToString + ")")

            With oSalesTerritories
                With .Filter
                    .Add("OrganizationId", Me.BusinessContext.OrgId)
                    .Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
                    .Add("SalesTerritoryStatusCode", "ACTIVE")
                    .Add(New FilterItem(oCarryBack.ToString))
                End With
                .Fill()
            End With
            If oSalesTerritories.Count > 0 Then
                ' Territories with an empty Subsystem are collected here. If any exist among
                ' several matches, the multiple-assignment issue is raised. Every territory that
                ' has a subsystem still gets an assignment, but only the first blank-subsystem
                ' territory does.
                arSalesTerr = oSalesTerritories.FindAll("Subsystem", "")
                If arSalesTerr.Length > 0 Then
                    'For Multiple Governing Sales Territories
                    MultipleSalesTerritoryAssignmentIssue.Assert(True, Me)
                    For Each lngMapId As String In oMappingRecords.Keys
                        ' get sales territory from collection
                        oSalesTerritory = CType(oSalesTerritories.FindObject("SalesTerritory", oMappingRecords(Long.Parse(lngMapId)).ToString), ISalesForceAutomationSalesTerritory)
                        If Not oSalesTerritory Is Nothing AndAlso Utilities.StringsEqual(oSalesTerritory.SalesTerritoryStatusCodeString, "ACTIVE") Then
                            If oSalesTerritory.SubsystemString.Length > 0 Then
                                If IsDuplicateSalesTerrEntry(oSalesTerritory.SalesTerritory, Long.Parse(lngMapId)) = False Then
                                    ' create new assignment
                                    CreateSalesAssignmentRecord(oSalesTerritory, Long.Parse(lngMapId), boolMapToAddr, boolMapToCustClass, boolMapToCustDem, True)
                                    boolAssignmentCreated = True
                                End If
                                'Create sales territory with blank level
                            Else
                                ' boolSTCreated limits blank-subsystem territories to one new
                                ' assignment per call, even when several mappings point to such
                                ' territories.
                                If boolSTCreated = False AndAlso IsDuplicateSalesTerrEntry(oSalesTerritory.SalesTerritory, Long.Parse(lngMapId)) = False Then
                                    ' create new assignment
                                    CreateSalesAssignmentRecord(oSalesTerritory, Long.Parse(lngMapId), boolMapToAddr, boolMapToCustClass, boolMapToCustDem, True)
                                    boolAssignmentCreated = True
                                    boolSTCreated = True
                                End If
                            End If
                        End If
                    Next
                Else
                    For Each lngMapId As String In oMappingRecords.Keys
                        ' get sales territory from collection
                        oSalesTerritory = CType(oSalesTerritories.FindObject("SalesTerritory", oMappingRecords(Long.Parse(lngMapId)).ToString), ISalesForceAutomationSalesTerritory)
                        If Not oSalesTerritory Is Nothing AndAlso Utilities.StringsEqual(oSalesTerritory.SalesTerritoryStatusCodeString, "ACTIVE") Then
                            If IsDuplicateSalesTerrEntry(oSalesTerritory.SalesTerritory, Long.Parse(lngMapId)) = False Then
                                ' create new assignment
                                CreateSalesAssignmentRecord(oSalesTerritory, Long.Parse(lngMapId), boolMapToAddr, boolMapToCustClass, boolMapToCustDem, False)
                                boolAssignmentCreated = True
                            End If
                        End If
                    Next
                End If
            End If
        End If

        Return boolAssignmentCreated
    End Function
    ''' <summary>
    ''' This method creates new customer sales assignment record
    ''' </summary>
    ''' <param name="oSalesTerritory">Sales Territory</param>
    ''' <param name="lngMapId">Sales Territory Mapping</param>
    ''' <param name="boolMapToAddr">Maps to Address</param>
    ''' <param name="boolMapToCustClass">Maps to Customer Class</param>
    ''' <param name="boolMapToCustDem">Maps to Customer DemoGraphics</param>
    ''' <param name="boolForValidation">Determines whether Operation is for Multiple Sales Territory Assignment Resolution</param>
    ''' <remarks></remarks>
    Private Sub CreateSalesAssignmentRecord(ByVal oSalesTerritory As ISalesForceAutomationSalesTerritory, ByVal lngMapId As Long, _
                                              ByVal boolMapToAddr As Boolean, _
                                              ByVal boolMapToCustClass As Boolean, _
                                              ByVal boolMapToCustDem As Boolean, _
                                              ByVal boolForValidation As Boolean)
        Dim oSalesAssignment As ICustomerSalesAssignment = Nothing
        '' create new assignment
        oSalesAssignment = Me.CustomerSalesAssignments.AddNew
        With oSalesAssignment
            .ActiveFlag = True
            .MapToAddressFlag = boolMapToAddr
            .MapToCustomerClassFlag = boolMapToCustClass
            .MapToCustomerDemographicFlag = boolMapToCustDem
            ' The begin date is the server date without a time part, so same-day comparisons
            ' against it work.
            .BeginDate = [Global].App.ServerDateTime.Date
            .SalesAssignmentTypeCode.Code = "SALES_TERRITORY"
            .SalesForceAutomationSalesTerritoryMappingId = lngMapId
            .SalesTerritory = oSalesTerritory.SalesTerritory
            .Subsystem = oSalesTerritory.SubsystemString
            ' Set only by the multiple-territory branch.
            .IsAddedFromValidationIssue = boolForValidation
        End With
    End Sub

    ''' <summary>
    ''' checks for active assignment which is responsible for mapping address to or with different sales territory mapping id
    ''' </summary>
    ''' <param name="strSalesTerr">Sales territory path</param>
    ''' <param name="lngMapId">Sales Territory Mapping Id</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsDuplicateSalesTerrEntry(ByVal strSalesTerr As String, _
                                                ByVal lngMapId As Long) As Boolean
        Dim boolAlreadyMapped As Boolean = False
        Dim oAssignments As IBusinessObject() = Nothing
        Dim hshParams As New ListDictionary

        With hshParams
            .Add("SalesTerritory", strSalesTerr)
            .Add("SalesForceAutomationSalesTerritoryMappingId", lngMapId)
        End With

        ' Both the territory and the mapping id must match. The same territory under a different
        ' mapping is not a duplicate.
        oAssignments = CustomerSalesAssignments.FindAll(hshParams)

        If oAssignments.Length > 0 Then
            For Each oAssign As ICustomerSalesAssignment In oAssignments
                ' check if duplicate assignment
                ' here, we are trying to re-use the assignment record previously created and modified rather than
                ' creating a new one similar, to what happens in the UI (where assignment records might be created/
                ' deleted and modified again)
                ' So if sales assignment was auto expired today, reactivate the old record as assignment for the
                ' current mapping isn't expired
                If oAssign.EndDate = [Global].App.ServerDateTime.Date AndAlso oAssign.IsAutoCreateSalesAssignUpdate = True Then
                    oAssign.EndDate = Date.MinValue
                    oAssign.ActiveFlag = True
                    boolAlreadyMapped = True
                    Exit For
                ElseIf oAssign.EndDate <> Date.MinValue AndAlso oAssign.EndDate < [Global].App.ServerDateTime.Date Then
                    ' skip an assignment whose enddate is less
                    ' than current date (expired)
                    Continue For
                Else
                    boolAlreadyMapped = True
                    Exit For
                End If
            Next
        End If

        Return boolAlreadyMapped
    End Function

    ''' <summary>
    ''' This method expires old sales territory assignments
    ''' </summary>
    ''' <param name="strMapping"></param>
    ''' <remarks></remarks>
    Private Sub UpdateExistingSalesTerritoryAssignments(ByVal strMapping As String)
        Dim boolFoundMatch As Boolean = False
        Dim strCatCode As String = String.Empty
        Dim strSubCatCode As String = String.Empty
        Dim boolFoundMatchingDemo As Boolean = False

        For Each oAssign As ICustomerSalesAssignment In CustomerSalesAssignments
            ' update existing records that are mapped to address
            '' Set end date to current date to disable the assignment record
            If Utilities.StringsEqual("ADDRESS", strMapping) Then
                If oAssign.MapToAddressFlag Then
                    ' Expire only the assignments that have already begun
                    If oAssign.BeginDate <= [Global].App.ServerDateTime.Date Then
                        ' The auto-update flag marks this as a system expiry.
                        ' IsDuplicateSalesTerrEntry relies on that flag to reactivate the record
                        ' the same day.
                        oAssign.IsAutoCreateSalesAssignUpdate = True
                        oAssign.EndDate = [Global].App.ServerDateTime.Date
                        oAssign.ActiveFlag = False
                    End If
                End If

            ElseIf Utilities.StringsEqual("CUSTOMERCLASS", strMapping) Then
                If oAssign.MapToCustomerClassFlag Then
                    'Expire only the assignments that have already begun
                    If oAssign.BeginDate <= [Global].App.ServerDateTime.Date Then
                        oAssign.IsAutoCreateSalesAssignUpdate = True
                        oAssign.EndDate = [Global].App.ServerDateTime.Date
                        oAssign.ActiveFlag = False
                    End If
                End If

            ElseIf Utilities.StringsEqual("DEMOGRAPHICS", strMapping) Then
                ' A demographic-mapped assignment stays open only while the customer still has a
                ' demographic with the same code and subcode. Otherwise it is expired today.
                If oAssign.MapToCustomerDemographicFlag Then
                    boolFoundMatchingDemo = False
                    strCatCode = oAssign.SalesTerritoryMappingInfo.CustomerDemographicCodeString
                    strSubCatCode = oAssign.SalesTerritoryMappingInfo.CustomerDemographicSubcodeString

                    For Each oDemo As ICustomerDemographic In Demographics
                        If Utilities.StringsEqual(strCatCode, oDemo.DemographicCodeString) Then
                            If Utilities.StringsEqual(strSubCatCode, oDemo.DemographicSubcodeString) Then
                                'If End date of the assignment is not past, the assignment follows the end date of the matching Demographic
                                If oAssign.EndDate = Date.MinValue OrElse oAssign.EndDate >= [Global].App.ServerDateTime.Date Then
                                    boolFoundMatchingDemo = True
                                    'IF end date of demographic is min Value then it it active so no need to change end date of sale assignment
                                    If oDemo.UserD2 = Date.MinValue Then
                                        Exit For
                                    Else
                                        ' The assignment takes over the demographic's end date.
                                        ' Only an end date equal to today also deactivates it; a
                                        ' later date just schedules the end.
                                        oAssign.EndDate = oDemo.UserD2
                                        'If end date of the demographic is today then expire the sales assignment
                                        If oAssign.EndDate = [Global].App.ServerDateTime.Date Then
                                            oAssign.IsAutoCreateSalesAssignUpdate = True
                                            oAssign.ActiveFlag = False
                                        End If
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' No matching, still-current demographic was found, so the assignment is
                    ' expired today.
                    If boolFoundMatchingDemo = False Then
                        '' Set end date to current date to disable the assignment record
                        oAssign.IsAutoCreateSalesAssignUpdate = True
                        oAssign.EndDate = [Global].App.ServerDateTime.Date
                        oAssign.ActiveFlag = False
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub ValidateCustomerCreditCards()
        Dim cardKey As String = String.Empty

        ' The duplicate check runs only when the card collection has unsaved changes.
        If CreditCards.IsDirty Then
            ' The loop walks backwards so that removing a card does not shift the indexes still to
            ' be visited. As a result, the last card in the collection is kept and earlier cards
            ' with the same reference and receipt type are removed.
            For arrayIndex As Integer = CreditCards.Count - 1 To 0 Step -1
                ' Cards with no reference or no receipt type are never compared or removed.
                If String.IsNullOrEmpty(CreditCards(arrayIndex).CCReference) = False AndAlso String.IsNullOrEmpty(CreditCards(arrayIndex).ReceiptTypeCodeString) = False Then
                    If cardKey.Contains(String.Format(":{0}:{1}:", CreditCards(arrayIndex).CCReference, CreditCards(arrayIndex).ReceiptTypeCodeString)) Then
                        CreditCards.Remove(CreditCards(arrayIndex))
                    Else
                        ' Seen pairs build up as :ref:type: segments. After two cards the key
                        ' reads like :A:VISA:B:MC:, and each new card is looked up by its own
                        ' :ref:type: segment.
                        cardKey = String.Format("{0}:{1}:{2}:", cardKey, CreditCards(arrayIndex).CCReference, CreditCards(arrayIndex).ReceiptTypeCodeString)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Method to get Added HistoryLines
    ''' </summary>
    ''' <param name="addrDetail">Address Detail</param>
    ''' <returns>Comma separated indexes of Added History Objects</returns>
    ''' <remarks></remarks>
    Private Function GetAddedHistoryLines(ByVal addrDetail As ICustomerAddressDetail) As String
        ' For example, if histories 0 and 2 are Added, the result is "0,2". If none are Added, the
        ' result is an empty string.
        Dim strAddedCount As String = ""
        For i As Integer = 0 To addrDetail.Histories.Count - 1
            If addrDetail.Histories(i).ObjectState = BusinessObjectState.Added Then
                If strAddedCount = "" Then
                    strAddedCount = i.ToString
                Else
                    strAddedCount = strAddedCount & "," & i.ToString
                End If
            End If
        Next

        Return strAddedCount
    End Function

    Private Sub ClearCustomerDuplicateValidationIssue()
        Dim strCustDupIssue As String = ""
        Dim strMailToValIssue As String = ""
        Dim stBillToValIssue As String = ""

        For Each oIssue As IIssue In Me.ValidationIssues
            If oIssue.Key.Contains("CALNENIX.API.Base.CustomerInfo.CustomerIDIsAlreadyAssignedToAnotherCustomerIssue") Then
                strCustDupIssue = oIssue.Key
            ElseIf oIssue.Key.Contains("CALNENIX.API.Base.CustomerInfo.MarkAddressAsBillToORShipToIssueShip") Then
                If oIssue.Responded = False Then
                    strMailToValIssue = oIssue.Key
                End If
            ElseIf oIssue.Key.Contains("CALNENIX.API.Base.CustomerInfo.MarkAddressAsBillToORShipToIssueBill") Then
                If oIssue.Responded = False Then
                    stBillToValIssue = oIssue.Key
                End If
            End If
        Next

        ' Bill-to and ship-to issues are removed only together with the duplicate-customer issue,
        ' and only if they were still unanswered. Removal happens after the loop so the collection
        ' is not changed while it is being enumerated. If several issues match one key text, only
        ' the last key found is removed.
        If strCustDupIssue <> "" Then
            Me.ValidationIssues.Remove(strCustDupIssue)
            If strMailToValIssue <> "" Then
                Me.ValidationIssues.Remove(strMailToValIssue)
            End If
            If stBillToValIssue <> "" Then
                Me.ValidationIssues.Remove(stBillToValIssue)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Method to check for Address Type code of Work
    ''' </summary>
    ''' <param name="strJobTitle">Job Title</param>
    ''' <returns>True/False based on Work Address Type configured or not</returns>
    ''' <remarks></remarks>
    Private Function IsUpdateableWorkAddressExists(ByVal strJobTitle As String) As Boolean
        Dim boolUpdateableAddr As Boolean = False

        FindAddressTypeCodesForWorkAddress()

        If AddressDetails Is Nothing = False AndAlso AddressDetails.Count > 0 Then
            For Each oAddressDetail As ICustomerAddressDetail In AddressDetails
                ' If no address type is flagged as work, no address qualifies and the result is
                ' False.
                If _arValidWorkAddressType IsNot Nothing Then
                    ' With no primary job title, an address qualifies only when its job title
                    ' equals strJobTitle exactly. Otherwise a blank job title also qualifies.
                    If Me.PrimaryJobTitle.Length = 0 Then
                        boolUpdateableAddr = ((Utilities.StringInArr(oAddressDetail.AddressTypeCodeString, _arValidWorkAddressType)) AndAlso (Utilities.StringsEqual(oAddressDetail.JobTitle, strJobTitle)))
                    Else
                        ' update existing address type as work 
                        ' if display job title code of primary job title code 
                        ' -OR-
                        ' primary job title code is empty string
                        boolUpdateableAddr = (Utilities.StringInArr(oAddressDetail.AddressTypeCodeString, _arValidWorkAddressType) AndAlso Utilities.StringInArr(oAddressDetail.JobTitle, New String() {strJobTitle, String.Empty}))
                    End If
                    If (boolUpdateableAddr) Then
                        'If Work Address Type code exists break the for loop
                        Exit For
                    End If
                End If
            Next
        End If

        Return boolUpdateableAddr
    End Function
    ''' <summary>
    ''' Finds the WORK Address types
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FindAddressTypeCodesForWorkAddress()
        Dim oApplicationCodes As IApplicationCodes = Nothing
        Dim oApplicationCode As IApplicationCode
        Dim arFound As IBusinessObject() = Nothing
        Dim strWorkAddCodes As String = ""

        ' Codes are looked up once and then reused. If none are flagged, the array stays Nothing
        ' and the lookup runs again on the next call.
        If (_arValidWorkAddressType Is Nothing) OrElse (_arValidWorkAddressType.Length = 0) Then
            'Find the address types flagged as WORK ADDRESS
            oApplicationCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "ADDRESS_TYPE")
            ' Option1 set to Y marks an address type as a work address.
            arFound = oApplicationCodes.FindAll("Option1", "Y")
            'Populate all the codes of address types flagged as WORK ADDRESS into strWorkAddCodes
            If arFound IsNot Nothing AndAlso arFound.Length > 0 Then

                For Each oApplicationCode In arFound
                    If strWorkAddCodes.Length > 0 Then
                        strWorkAddCodes = String.Format("{0},{1}", strWorkAddCodes, oApplicationCode.Code)
                    Else
                        strWorkAddCodes = oApplicationCode.Code
                    End If
                Next
            End If


            If strWorkAddCodes.Length > 0 Then
                'Convert comma separated string strWorkAddCodes to array separated by comma  and store into global variable _arValidWorkAddressType
                Me._arValidWorkAddressType = strWorkAddCodes.Split(CChar(","))

            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates the Work Address JobTitle to Primary 
    ''' </summary>
    ''' <param name="strJobTitle">Display Job Title</param>
    ''' <remarks></remarks>
    Private Sub UpdateAddressDetails(ByVal strJobTitle As String)
        Dim boolValidWorkAddTypeExists As Boolean = False

        'Find the address types flagged as WORK ADDRESS, And store the codes as array and globalize the array
        Me.FindAddressTypeCodesForWorkAddress()

        If AddressDetails Is Nothing = False AndAlso AddressDetails.Count > 0 Then
            For Each oAddressDetail As ICustomerAddressDetail In AddressDetails
                If _arValidWorkAddressType IsNot Nothing Then
                    'Verify the current Address Type code is present in array of WORK ADDRESS type code  by comparing the Address detail objects Address Type code 
                    If Utilities.StringInArr(oAddressDetail.AddressTypeCodeString, _arValidWorkAddressType) Then
                        'if the Address Type code is work and the Job Title is "" or "Display Job Title Code" Update Address object Job Title with Primary Job Title
                        If Utilities.StringInArr(oAddressDetail.JobTitle, New String() {strJobTitle, String.Empty}) Then
                            oAddressDetail.JobTitle = Me.PrimaryJobTitle
                        End If
                    End If
                End If
            Next
        End If
    End Sub
#End Region 'Methods

#End Region 'Implementation


End Class
End Namespace
