' Extends the customer business object with derived display values, cached lookups and read-only
' views of its contact data. Alert text, affiliate-group captions, the refresh date,
' member-benefit eligibility and involvement data come from the Alert object or from SQL and
' stored-procedure queries keyed by MasterCustomerId and SubCustomerId. The read-only phone,
' email, web, fax, domain and address lists are built lazily by copying matching rows out of
' Communications and AddressDetails. A shared filter string decides which of those lists also
' include inactive records. AffiliateManagementCaption must be read before
' AffiliateManagementValue, because the caption sets the data type that the value query uses.
#Region "Imports"

Imports System.Drawing
Imports System.Linq
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CalnenixEnumerations = CALNENIX.API.Generated.Enumerations
Imports CALNENIX.Implementation

#End Region

Namespace CustomerInfo

    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region " Methods "

#Region "Shared private methods"

        ''' <summary>
        ''' This method convert name from Last,First to First Last
        ''' </summary>
        ''' <param name="LastFirstName">Customer name Last, First</param>
        ''' <returns>First Last</returns>
        ''' <remarks></remarks>
        Private Shared Function GetFirstLastName(ByVal LastFirstName As String) As String
            ' Splits on the first ", " and swaps the parts, e.g. "Smith, John" gives lastName
            ' "Smith" and firstName " John", which is trimmed to return "John Smith"; input with
            ' no ", " comes back unchanged, and Nothing throws on IndexOf.
            Dim lastName As String = String.Empty
            Dim firstName As String = String.Empty
            GetFirstLastName = String.Empty
            If LastFirstName.IndexOf(", ") > -1 Then
                lastName = LastFirstName.Substring(0, LastFirstName.IndexOf(", "))
                firstName = LastFirstName.Substring(LastFirstName.IndexOf(", ") + 1)
                GetFirstLastName = $"{firstName.Trim()} {lastName.Trim()}"
            Else
                GetFirstLastName = LastFirstName
            End If
        End Function

        Private Sub MakeMeDirty()
            ' Assigns CustomerStatusDate twice so its setter runs while the final value stays the
            ' same; nothing is done when IsDirty is already true. CustomerStatusDate must be later
            ' than Date.MinValue, because AddDays(-1) throws on that value.
            Dim tempLastForcedDateTime As Date = Date.MinValue
            If Not IsDirty Then
                tempLastForcedDateTime = Me.CustomerStatusDate
                Me.CustomerStatusDate = Me.CustomerStatusDate.AddDays(-1)
                Me.CustomerStatusDate = tempLastForcedDateTime
            End If
        End Sub

#End Region

#Region "@ Alert/Caution Stuff @"

        Public Overrides ReadOnly Property CustomerAlertMessage() As String
            Get
                ' Returns an empty string unless an Alert exists, is active and has non-blank
                ' text.
                Dim _CustomerAlertMessage As String = String.Empty
                Dim LastUser As String = String.Empty
                Dim LastDate As String = String.Empty
                If (Alert IsNot Nothing) Then
                    If Alert.ActiveFlag Then
                        ' The change stamp is used once ChangedBy is set; a never-edited alert
                        ' falls back to the AddedBy and AddedOn stamp. Dates use the current
                        ' culture's short date format.
                        If String.IsNullOrEmpty(Alert.ChangedBy) Then
                            LastUser = Alert.AddedBy
                            LastDate = Alert.AddedOn.ToShortDateString()
                        Else
                            LastUser = Alert.ChangedBy
                            LastDate = Alert.ChangedOn.ToShortDateString()
                        End If
                        If Alert.AlertMessage.Trim().Length > 0 Then
                            ' Line breaks become spaces so the text fits on one line, e.g. "Call
                            ' first" CRLF "Check address" becomes "Call first Check address. (Last
                            ' updated by <user> on <date>)".
                            _CustomerAlertMessage = $"{Alert.AlertMessage.Replace(vbCrLf, " ")}. (Last updated by {LastUser} on {LastDate})"
                        End If
                    End If
                End If

                Return _CustomerAlertMessage
            End Get
        End Property

#End Region

        Public Overrides ReadOnly Property CustomerHeaderHelper() As ICustomerHeaderHelper
            Get
                ' Created once per customer and reused, with this customer passed to its
                ' constructor.
                If (_CustomerHeaderHelper Is Nothing) Then
                    _CustomerHeaderHelper = New CustomerHeaderHelper(Me)
                End If
                Return _CustomerHeaderHelper
            End Get
        End Property

        Public Overrides ReadOnly Property SSOWebUserID() As String
            Get
                Dim CustomerKey As String = ""
                Dim userInfo As String() = Nothing
                ' The value is cached in _SSOWebUserID. An empty result is looked up again on each
                ' read, so a missing SSO manager or a short reply causes a retry on the next
                ' access.
                If String.IsNullOrEmpty(_SSOWebUserID) AndAlso GetSSOLoginManager() IsNot Nothing Then
                    ' The key joins both ids with a pipe, e.g. MasterCustomerId "000123" and
                    ' SubCustomerId 0 give "000123|0".
                    CustomerKey = $"{MasterCustomerId}|{SubCustomerId}"
                    userInfo = GetSSOLoginManager().GetSSOLoginInformation(CustomerKey)
                    ' Only the second element of the returned array is used, so a reply with fewer
                    ' than two elements leaves the id empty.
                    If userInfo IsNot Nothing AndAlso userInfo.Length > 1 Then
                        _SSOWebUserID = userInfo(1)
                    End If
                End If
                Return _SSOWebUserID
            End Get
        End Property

        ''' <summary>
        ''' True only for an individual record (RecordType exactly "I") that has a segment control
        ''' whose rule code is EMPLOYEE in any letter case and whose WebSegmentControlFlag is set.
        ''' Any other record type returns False without scanning.
        ''' </summary>
        Private Function isCustomerHasController() As Boolean

            If RecordType = "I" AndAlso SegmentControls IsNot Nothing AndAlso SegmentControls.Count > 0 Then
                For Each item As ICustomerSegmentControl In SegmentControls
                    If item.SegmentRuleCodeString.ToUpper() = "EMPLOYEE" AndAlso item.WebSegmentControlFlag Then
                        Return True
                    End If
                Next
            End If

            Return False
        End Function

        ''' <summary>
        ''' Calls the database function udf_GetCusSegmentData for this customer and the current
        ''' _AffiliateManagementDataType, and returns the AffiliateData column of the first row, or
        ''' "" when nothing comes back. The data type must already be set by
        ''' AffiliateManagementCaption.
        ''' </summary>
        Private Function GetAffiliateManagementValue() As String
            Dim ds As DataSet
            Dim rs As RequestSet
            Dim sr As SimpleRequest
            Dim sql As StringBuilder
            Dim strWebUser As String = ""
            GetAffiliateManagementValue = ""


            rs = New RequestSet()
            sql = New StringBuilder()
            With sql
                .Append("SELECT dbo.udf_GetCusSegmentData(")
                ' The master id and data type are quoted as strings, while SubCustomerId is
                ' appended bare as a number.
                .Append(QuoteString(MasterCustomerId))
                .Append(", ")
                .Append(SubCustomerId)
                .Append(",")
                .Append(QuoteString(_AffiliateManagementDataType))
                .Append(") As [AffiliateData]")
            End With
            sr = New SimpleRequest("AffiliateManagementData", sql.ToString(), Nothing)
            rs.Add(sr)

            ds = GetDataSet(rs)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                GetAffiliateManagementValue = ds.Tables(0).Rows(0).Item("AffiliateData").ToString()
            End If
        End Function

        Public Overrides ReadOnly Property AffiliateManagementCaption() As String
            Get
                Dim AffiliateManagementTile As String = ""
                ' Chooses the caption and also sets _AffiliateManagementDataType as a side effect:
                ' CONTROLLER or MEMBER for individuals, depending on isCustomerHasController, and
                ' SEGMENT for "C" records. Any other record type returns "" and leaves the
                ' previous data type in place.
                If CALNENIX.Common.Utilities.StringsEqual(RecordType, "I") Then 'Individual
                    If (isCustomerHasController()) Then
                        AffiliateManagementTile = "Manages This Online Group:"
                        _AffiliateManagementDataType = "CONTROLLER"
                    Else
                        AffiliateManagementTile = "Belongs to This Online Group:"
                        _AffiliateManagementDataType = "MEMBER"
                    End If
                ElseIf CALNENIX.Common.Utilities.StringsEqual(RecordType, "C") Then 'Collective
                    _AffiliateManagementDataType = "SEGMENT"
                    AffiliateManagementTile = "Online Records Managed By:"
                End If
                Return AffiliateManagementTile
            End Get
        End Property


        Public Overrides ReadOnly Property AffiliateManagementValue() As String
            Get
                Dim managementValue As String = String.Empty
                ' An empty data type means the caption has not been read yet, so no query is run
                ' and "" is returned. Otherwise the query runs again on each read, because nothing
                ' is cached.
                If Not String.IsNullOrEmpty(_AffiliateManagementDataType) Then
                    managementValue = GetAffiliateManagementValue()
                    ' Values longer than 25 characters are cut to 24 and given "...", so a
                    ' 30-character value becomes 27 characters, while a value of exactly 25
                    ' characters is kept as it is.
                    If managementValue.Length() > 25 Then
                        managementValue = managementValue.Substring(0, 24) & "..."

                    End If
                End If
                Return managementValue
            End Get
        End Property


        Public Overrides Function GetSSOLoginManager() As SSOLoginManager

            ' Clears the SSO error issue at the start of every call, even when a cached manager is
            ' returned, so only a failure in this call leaves the issue raised.
            SSO_GenericErrorIssue.Assert(False, Me, "Unable to connect to authentication service. Please try again.") 'Reset
            If _SSOLoginManager Is Nothing Then

                Try
                    Dim enableSSO As Boolean = False


                    Dim userName As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO USERNAME")
                    ' The stored password parameter is decrypted before it is handed to the
                    ' manager.
                    Dim password As String = Encryption.Decrypt(InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO PASSWORD"))
                    Dim webServiceUrl As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO WEB SERVICE URL")

                    Dim ssoEnabled As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "Enable SSO")
                    Dim vendorIdentifier As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO VENDOR IDENTIFIER")

                    ' SSO counts as enabled only when the "Enable SSO" parameter is "Y" in any
                    ' letter case.
                    enableSSO = (Not String.IsNullOrEmpty(ssoEnabled) AndAlso ssoEnabled.ToUpper() = "Y")

                    ' Without the enable flag or a service URL, the manager stays Nothing. Callers
                    ' then skip SSO, and the parameters are read again on the next call.
                    If (enableSSO AndAlso Not String.IsNullOrEmpty(webServiceUrl)) Then
                        _SSOLoginManager = New SSOLoginManager(userName, password, webServiceUrl, vendorIdentifier, enableSSO)
                    End If

                Catch ex As Exception
                    ' Any failure while reading parameters or building the manager raises the
                    ' issue instead of throwing, and Nothing is returned.
                    SSO_GenericErrorIssue.Assert(True, Me, "Unable to connect to authentication service. Please try again.") 'Reset
                End Try
            End If

            Return _SSOLoginManager
        End Function

        Public Overrides Function GetInvolvementInfo(ByVal Refresh As Boolean) As DataSet
            ' The dataset from the usp_GetCusInvolvementInfo procedure is cached. Refresh = True
            ' forces a new call, and a failed call keeps whatever was cached before, which may be
            ' Nothing.
            If (_InvolvementInfoDataset Is Nothing OrElse Refresh) Then
                Dim spReq As IStoredProcedureRequest = New StoredProcedureRequest("usp_GetCusInvolvementInfo")
                With spReq.InvocationParameters
                    .Add(New StoredProcedureParameterItem("@org_id", Me.BusinessContext.OrgId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("@org_unit_id", Me.BusinessContext.OrgUnitId.ToString(), ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("@master_customer_id", MasterCustomerId.ToString(), ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("@sub_customer_id", SubCustomerId.ToString(), ParameterDirection.Input))
                End With
                Dim spRequest As IQueryRequest = New QueryRequest(spReq, Nothing)
                Dim result As IQueryResult = App.Execute(spRequest)
                If (result.Success AndAlso result.DataSet IsNot Nothing) Then
                    _InvolvementInfoDataset = result.DataSet
                End If
            End If
            Return _InvolvementInfoDataset
        End Function

        Public Overrides Function GetLastRefreshDateString() As String
            Dim ds As DataSet
            Dim sr As SimpleRequest
            GetLastRefreshDateString = ""


            Dim sql As New StringBuilder
            With sql
                ' Asks udf_GetLastRefreshDate for this customer, with the master id quoted and the
                ' sub id bare.
                .Append("SELECT dbo.udf_GetLastRefreshDate(")
                .Append(QuoteString(MasterCustomerId))
                .Append(", ")
                .Append(SubCustomerId)
                .Append(") As [LastRefreshDate]")
            End With
            sr = New SimpleRequest("RefreshData", sql.ToString(), Nothing)
            ds = ReturnDataTableQuery(sr)
            ' "Never Updated" is the fallback whenever no row or an empty value comes back. A real
            ' date is formatted with "g", the culture's short date plus short time.
            GetLastRefreshDateString = "Never Updated"
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso Not ds.Tables(0).Rows(0).Item("LastRefreshDate").ToString() = "" Then
                GetLastRefreshDateString = CDate(ds.Tables(0).Rows(0).Item("LastRefreshDate")).ToString("g")
            End If
        End Function

        Public Overrides ReadOnly Property CustomerQualifiesForMemberBenefit As Boolean
            Get
                ' Evaluated once per object, since the refreshed flag is never cleared here. The
                ' query result is therefore frozen for the life of the customer instance.
                If Not _IsCustomerQualifiesForMemberBenefitRefreshed Then
                    Dim Ds As DataSet
                    Dim sr As SimpleRequest

                    Dim sql As New System.Text.StringBuilder
                    With sql
                        ' Returns a row when any rate structure assigned to the customer for BILL
                        ' and SHIP roles on today's date (from GetCusRateStructure) grants member
                        ' pricing or lets the customer buy member products, within the current org
                        ' and org unit.
                        .Append("Select 1 FROM RATE_STRUCTURE ")
                        .Append(" WHERE (MEMBER_PRICE_FLAG = 'Y' OR CAN_PURCHASE_MEMBER_PRODUCTS_FLAG = 'Y') ")
                        .Append(" AND ORG_ID = " & QuoteString(BusinessContext.OrgId))
                        .Append(" AND ORG_UNIT_ID = " & QuoteString(BusinessContext.OrgUnitId))
                        .Append(" AND RATE_STRUCTURE IN ( ")

                        .Append(" SELECT RATE_STRUCTURE FROM dbo.GetCusRateStructure( ")
                        .Append(QuoteString(BusinessContext.OrgId))
                        .Append(", ")
                        .Append(QuoteString(BusinessContext.OrgUnitId))
                        .Append(", ")
                        .Append(QuoteString("BILL, SHIP"))
                        .Append(", ")
                        .Append(QuoteString(MasterCustomerId))
                        .Append(", ")
                        .Append(SubCustomerId)
                        .Append(", ")
                        .Append(" CAST(GETDATE() as DATE) ")
                        .Append(", NULL,NULL ")
                        .Append("))")
                    End With
                    sr = New SimpleRequest("RateStructure", sql.ToString(), Nothing)
                    Ds = ReturnDataTableQuery(sr)
                    If (Ds IsNot Nothing AndAlso Ds.Tables.Count > 0 AndAlso Ds.Tables(0).Rows.Count > 0) Then
                        ' Only a positive result writes the field; when no rows come back, the
                        ' field keeps its existing value.
                        _CustomerQualifiesForMemberBenefit = True
                    End If
                    _IsCustomerQualifiesForMemberBenefitRefreshed = True
                End If
                Return _CustomerQualifiesForMemberBenefit
            End Get
        End Property

        Public Overrides ReadOnly Property ReadonlyPhoneList As ICustomerCommunications
            Get
                ' Built on first read, with inactive records included only if "PHONE" is in the
                ' filter string. Changing the filter later has no effect until
                ' ResetReadonlyCommunicationList rebuilds the list.
                If (_ReadonlyPhoneList Is Nothing) Then
                    GetReadonlyCommunicationRecords(_ReadonlyPhoneList, "PHONE", _InactiveRecordsInReadonlyCommunicationLists.Contains("PHONE"))
                End If

                Return _ReadonlyPhoneList
            End Get
        End Property

        Public Overrides ReadOnly Property ReadonlyEmailList As ICustomerCommunications
            Get
                If (_ReadonlyEmailList Is Nothing) Then
                    GetReadonlyCommunicationRecords(_ReadonlyEmailList, "EMAIL", _InactiveRecordsInReadonlyCommunicationLists.Contains("EMAIL"))
                End If

                Return _ReadonlyEmailList
            End Get
        End Property

        Public Overrides ReadOnly Property ReadonlySocialMediaList As ICustomerCommunications
            Get
                If (_ReadonlySocialMediaList Is Nothing) Then
                    ' Web records are selected by the communication type's Option3 value "WEB",
                    ' and the filter key is "WEB" as well.
                    GetReadonlyCommunicationRecords(_ReadonlySocialMediaList, "WEB", _InactiveRecordsInReadonlyCommunicationLists.Contains("WEB"))
                End If

                Return _ReadonlySocialMediaList
            End Get
        End Property

        Public Overrides ReadOnly Property ReadonlyFaxList As ICustomerCommunications
            Get
                If (_ReadonlyFaxList Is Nothing) Then
                    GetReadonlyCommunicationRecords(_ReadonlyFaxList, "FAX", _InactiveRecordsInReadonlyCommunicationLists.Contains("FAX"))
                End If

                Return _ReadonlyFaxList
            End Get
        End Property

        Public Overrides ReadOnly Property ReadonlyAddressDetailList As ICustomerAddressDetails
            Get
                If (_ReadonlyAddressDetailList Is Nothing) Then
                    ' The first build passes True for ResetDeletedRecords, which clears the
                    ' deletion marks on the customer's own address details before they are copied.
                    GetReadonlyAddressDetailRecords(_ReadonlyAddressDetailList, _InactiveRecordsInReadonlyCommunicationLists.Contains("ADDRESS"), True)
                End If

                Return _ReadonlyAddressDetailList
            End Get
        End Property

        Public Overrides ReadOnly Property ReadonlyDomainList As ICustomerCommunications
            Get
                If (_ReadonlyDomainList Is Nothing) Then
                    GetReadonlyCommunicationRecords(_ReadonlyDomainList, "DOMAIN", _InactiveRecordsInReadonlyCommunicationLists.Contains("DOMAIN"))
                End If

                Return _ReadonlyDomainList
            End Get
        End Property

        Public Overrides Sub SetFilterForReadonlyCommunicationList(ByVal CommunicationMethodCode As String, ByVal IncludeInactiveRecords As Boolean)
            ' The filter is one string of concatenated upper-cased codes, tested by substring
            ' search. For example, including PHONE and then EMAIL gives "PHONEEMAIL", and
            ' excluding PHONE then leaves "EMAIL". An empty code clears the string, so every list
            ' goes back to active records only.
            If (String.IsNullOrEmpty(CommunicationMethodCode)) Then
                _InactiveRecordsInReadonlyCommunicationLists = String.Empty
            ElseIf (IncludeInactiveRecords AndAlso Not _InactiveRecordsInReadonlyCommunicationLists.Contains(CommunicationMethodCode.ToUpper())) Then
                _InactiveRecordsInReadonlyCommunicationLists &= CommunicationMethodCode.ToUpper()
            ElseIf (Not IncludeInactiveRecords AndAlso _InactiveRecordsInReadonlyCommunicationLists.Contains(CommunicationMethodCode.ToUpper())) Then
                _InactiveRecordsInReadonlyCommunicationLists = _InactiveRecordsInReadonlyCommunicationLists.Replace(CommunicationMethodCode.ToUpper(), String.Empty)
            End If
        End Sub

        Public Overrides Function IsFilterSetForReadonlyCommunicationList(ByVal CommunicationMethodCode As String) As Boolean
            ' Returns True when the given code still shows active records only, that is, when it
            ' is absent from the filter string. An empty filter or an empty code also returns
            ' True. With the filter "EMAIL", "phone" returns True and "email" returns False.
            If (String.IsNullOrEmpty(_InactiveRecordsInReadonlyCommunicationLists) OrElse String.IsNullOrEmpty(CommunicationMethodCode)) Then
                Return True
            Else
                Return Not _InactiveRecordsInReadonlyCommunicationLists.Contains(CommunicationMethodCode.ToUpper())
            End If
        End Function

        Public Overrides Sub ResetReadonlyCommunicationList(ByVal CommunicationMethodCode As String)
            If (String.IsNullOrEmpty(CommunicationMethodCode)) Then
                Return
            End If

            ' Any code starting with "ADDRESS" rebuilds the address list, and only "ADDRESS_RESET"
            ' also clears deletion marks. Other codes rebuild the list with the same name, and
            ' ALL_COMMUNICATION rebuilds all five communication lists. The lists are rebuilt in
            ' place, so existing references to them remain valid.
            If (CommunicationMethodCode.StartsWith("ADDRESS")) Then
                GetReadonlyAddressDetailRecords(_ReadonlyAddressDetailList, _InactiveRecordsInReadonlyCommunicationLists.Contains("ADDRESS"), CommunicationMethodCode = "ADDRESS_RESET")
            Else
                If (CALNENIX.Common.Utilities.StringInArr(CommunicationMethodCode, {"PHONE", "ALL_COMMUNICATION"})) Then
                    GetReadonlyCommunicationRecords(_ReadonlyPhoneList, "PHONE", _InactiveRecordsInReadonlyCommunicationLists.Contains("PHONE"))
                End If

                If (CALNENIX.Common.Utilities.StringInArr(CommunicationMethodCode, {"EMAIL", "ALL_COMMUNICATION"})) Then
                    GetReadonlyCommunicationRecords(_ReadonlyEmailList, "EMAIL", _InactiveRecordsInReadonlyCommunicationLists.Contains("EMAIL"))
                End If

                If (CALNENIX.Common.Utilities.StringInArr(CommunicationMethodCode, {"WEB", "ALL_COMMUNICATION"})) Then
                    GetReadonlyCommunicationRecords(_ReadonlySocialMediaList, "WEB", _InactiveRecordsInReadonlyCommunicationLists.Contains("WEB"))
                End If

                If (CALNENIX.Common.Utilities.StringInArr(CommunicationMethodCode, {"FAX", "ALL_COMMUNICATION"})) Then
                    GetReadonlyCommunicationRecords(_ReadonlyFaxList, "FAX", _InactiveRecordsInReadonlyCommunicationLists.Contains("FAX"))
                End If

                If (CALNENIX.Common.Utilities.StringInArr(CommunicationMethodCode, {"DOMAIN", "ALL_COMMUNICATION"})) Then
                    GetReadonlyCommunicationRecords(_ReadonlyDomainList, "DOMAIN", _InactiveRecordsInReadonlyCommunicationLists.Contains("DOMAIN"))
                End If
            End If
        End Sub

        Public Overrides ReadOnly Property PreferredCommMethodCodeGroup As String
            Get
                ' An empty code or "MAIL" is returned unchanged. Any other code is mapped to the
                ' Option3 group of the first communication with that CommTypeCode, which is the
                ' same value the read-only lists filter on, or to "" when no such communication
                ' exists.
                If (String.IsNullOrEmpty(PreferredCommMethodCode) OrElse PreferredCommMethodCode = "MAIL") Then
                    Return PreferredCommMethodCode
                End If

                Dim customerCommunication As ICustomerCommunication = CType(Communications.FindObject("CommTypeCode", PreferredCommMethodCode), ICustomerCommunication)
                If (customerCommunication IsNot Nothing AndAlso customerCommunication.CommTypeCodeInfo IsNot Nothing) Then
                    Return customerCommunication.CommTypeCodeInfo.Option3
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' ByRef lets the first call create the collection and store it back into the caller's
        ''' cache field. Later calls refill that same instance. The RecordType parameter hides the
        ''' class's RecordType property within this method and holds the Option3 group to match.
        ''' </summary>
        Private Sub GetReadonlyCommunicationRecords(ByRef selectedommunications As ICustomerCommunications,
                                                    ByVal RecordType As String,
                                                    ByVal ShowAllRecords As Boolean)

            If selectedommunications Is Nothing Then
                selectedommunications = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerCommunications"), ICustomerCommunications)
            End If

            ' List-changed events are turned off while the list is cleared and refilled, and then
            ' a single change event is raised at the end. This way, bound listeners see one update
            ' instead of one per row.
            DirectCast(selectedommunications, BusinessObjectCollection).RaiseListChangedEvents = False 'Suspend the list change events
            selectedommunications.ClearAll()
            For Each customerCommunication As ICustomerCommunication In Me.Communications
                If (customerCommunication.CommTypeCodeInfo IsNot Nothing AndAlso customerCommunication.CommTypeCodeInfo.Option3 = RecordType) Then
                    If (ShowAllRecords OrElse customerCommunication.ActiveFlag) Then
                        ' Each match is copied into a new item of the read-only list, not added as
                        ' the original object. Inactive records are skipped unless ShowAllRecords
                        ' is set.
                        CopyObject(customerCommunication, selectedommunications.AddNew())
                    End If
                End If
            Next
            If selectedommunications.Count > 1 Then
                ' Sorting on PrimaryFlag in descending order puts primary records first.
                selectedommunications.Sort("PrimaryFlag", System.ComponentModel.ListSortDirection.Descending)
            End If

            DirectCast(selectedommunications, BusinessObjectCollection).RaiseListChangedEvents = True 'Re-enable ListChanged events
            DirectCast(selectedommunications, BusinessObjectCollection).RaiseListChanged() 'Raise a List Changed event
        End Sub

        Private Sub GetReadonlyAddressDetailRecords(ByRef selectAddressDetails As ICustomerAddressDetails,
                                                    ByVal ShowAllAddresses As Boolean,
                                                    ByVal ResetDeletedRecords As Boolean)

            If selectAddressDetails Is Nothing Then
                selectAddressDetails = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerAddressDetails"), ICustomerAddressDetails)
            End If

            DirectCast(selectAddressDetails, BusinessObjectCollection).RaiseListChangedEvents = False 'Suspend the list change events
            selectAddressDetails.ClearAll()
            Dim newCustomerAddressDetailObject As ICustomerAddressDetail
            For Each customerAddressDetailObject As ICustomerAddressDetail In Me.AddressDetails
                ' This step changes the customer's own AddressDetails, not just the copy, so an
                ' address marked for deletion becomes visible again.
                If (ResetDeletedRecords AndAlso customerAddressDetailObject.IsAddressMarkedForDeletion()) Then
                    customerAddressDetailObject.SetAddressDeletionMark(False)
                End If

                ' Addresses still marked for deletion are always left out. Otherwise, only
                ' addresses with status "GOOD" are included unless ShowAllAddresses is set.
                If Not customerAddressDetailObject.IsAddressMarkedForDeletion() AndAlso (ShowAllAddresses OrElse customerAddressDetailObject.AddressStatusCodeString = "GOOD") Then
                    newCustomerAddressDetailObject = selectAddressDetails.AddNew()
                    CopyObject(customerAddressDetailObject, newCustomerAddressDetailObject)
                    ' FormattedDetail is made writable on insert for the new item's schema, so the
                    ' label text can be assigned on the next line.
                    DirectCast(newCustomerAddressDetailObject.Schema, IPropertyInfoList)("FormattedDetail").IsReadOnly.OnInsert = False
                    newCustomerAddressDetailObject.FormattedDetail = customerAddressDetailObject.AddressLabelWithoutAddressTypeCode
                    newCustomerAddressDetailObject.APFlag = customerAddressDetailObject.IsAddressLinked
                End If
            Next
            If selectAddressDetails.Count > 1 Then
                ' Addresses are ordered by PrioritySeq, lowest first.
                selectAddressDetails.Sort("PrioritySeq", System.ComponentModel.ListSortDirection.Ascending)
            End If
            DirectCast(selectAddressDetails, BusinessObjectCollection).RaiseListChangedEvents = True 'Re-enable ListChanged events
            DirectCast(selectAddressDetails, BusinessObjectCollection).RaiseListChanged() 'Raise a List Changed event
        End Sub

        ''' <summary>
        ''' Copies source-row values by position for as many columns as the original has value
        ''' properties. This requires both objects to share the same schema column order. Nothing is
        ''' copied if either object is Nothing.
        ''' </summary>
        Private Sub CopyObject(ByVal orginal As IBusinessObject, ByVal copy As IBusinessObject)
            If Not orginal Is Nothing AndAlso Not copy Is Nothing Then
                For i As Integer = 0 To orginal.Schema.ValueProperties.Count - 1
                    copy.SourceRow.Item(i) = orginal.SourceRow.Item(i)
                Next
            End If
        End Sub
        Public Overrides ReadOnly Property CutomerActivitiesForDiffrentRoles As ICustomerActivities
            Get
                ' Returns whatever the last SetCutomerActivitiesForDiffrentRoles call built.
                Return _CutomerActivitiesForDiffrentRoles
            End Get
        End Property
        Public Overrides Sub SetCutomerActivitiesForDiffrentRoles(ByVal BillTo As Boolean, ByVal PrimaryEmployer As Boolean, ByVal OnBehalfOf As Boolean, ByVal Refrenced As Boolean, ByVal RepresentingConstituent As Boolean, ByVal Subsystem As String)
            Dim fill As Boolean

            ' A new read-only collection replaces the previous one on every call. Subsystem must
            ' not be Nothing, because its Length is read.
            _CutomerActivitiesForDiffrentRoles = GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerActivities")
            'For subsystem filter
            If Subsystem.Length > 0 Then
                ' A non-empty subsystem becomes a raw filter expression that keeps that subsystem
                ' and excludes MRM. Without a subsystem, only MRM is excluded.
                _CutomerActivitiesForDiffrentRoles.Filter.Add(New CALNENIX.API.Core.FilterItem($" SUBSYSTEM NOT IN ('MRM') AND SUBSYSTEM={QuoteString(Subsystem)}"))
            Else
                _CutomerActivitiesForDiffrentRoles.Filter.Add("Subsystem", CALNENIX.Enumerations.QueryOperatorEnum.NotEqual, "MRM")
            End If

            If BillTo Then
                _CutomerActivitiesForDiffrentRoles.Filter.Add("BillMasterCustomerId", Me.MasterCustomerId)
                _CutomerActivitiesForDiffrentRoles.Filter.Add("BillSubCustomerId", Me.SubCustomerId)
                fill = True
            End If
            If PrimaryEmployer Then
                _CutomerActivitiesForDiffrentRoles.Filter.Add("EmployerMasterCustomer", Me.MasterCustomerId)
                _CutomerActivitiesForDiffrentRoles.Filter.Add("EmployerSubCustomer", Me.SubCustomerId)
                fill = True

            End If
            If OnBehalfOf Then
                _CutomerActivitiesForDiffrentRoles.Filter.Add("OnBehalfMasterCustomer", Me.MasterCustomerId)
                _CutomerActivitiesForDiffrentRoles.Filter.Add("OnBehalfSubCustomer", Me.SubCustomerId)
                fill = True
            End If
            If Refrenced Then
                _CutomerActivitiesForDiffrentRoles.Filter.Add("ReferenceMasterCustomer", Me.MasterCustomerId)
                _CutomerActivitiesForDiffrentRoles.Filter.Add("ReferenceSubCustomer", Me.SubCustomerId)
                fill = True
            End If
            If RepresentingConstituent Then
                _CutomerActivitiesForDiffrentRoles.Filter.Add("RepresentingMasterCustomer", Me.MasterCustomerId)
                _CutomerActivitiesForDiffrentRoles.Filter.Add("RepresentingSubCustomer", Me.SubCustomerId)
                fill = True
            End If
            ' The collection is filled only when at least one role flag added filters. With every
            ' flag False, the returned collection stays unfilled.
            If fill Then
                _CutomerActivitiesForDiffrentRoles.Fill()
            End If
        End Sub

        Public Overrides ReadOnly Property SubsystemList() As CALNENIX.API.Core.ICodeList
            Get
                If (_SubsystemList Is Nothing) Then

                    ' Built once: each subsystem code except MRM is copied, with its description,
                    ' into a new code list that is then cached.
                    Dim _codeList As CALNENIX.API.Core.ICodeList = (New CALNENIX.API.Core.AppSubsystem(Me.BusinessContext)).List
                    _SubsystemList = New CALNENIX.API.Core.CodeList
                    For Each _code As CALNENIX.API.Core.ICodeEntry In _codeList
                        If Not (CALNENIX.Common.Utilities.StringsEqual(_code.Code, "MRM")) Then
                            _SubsystemList.Add(_code.Code, _code.Description)
                        End If

                    Next

                End If
                Return _SubsystemList
            End Get
        End Property
#End Region
#Region " Properties "

        Public Overrides ReadOnly Property HouseholdID() As String
            Get
                ' FillHouseholdDetails runs on every read before the cached field is returned.
                FillHouseholdDetails()
                Return _HouseholdID
            End Get
        End Property


        Public Overrides ReadOnly Property HouseholdName() As String
            Get
                FillHouseholdDetails()
                Return _HouseholdName
            End Get
        End Property

#End Region

    End Class

End Namespace
