' Extends the customer business object with advertiser and agency roles, cached recent-interaction
' data sets, map, registration and committee lookups, and credit cards of record.
' GetLatestInteractions picks a stored procedure from a fill type and caches its result in one
' field per type, with GetInteractions and SetInteractions as the single read and write path, and
' orders get date tokens in their descriptions filled in. Several properties load lazily into
' private fields and reset them when a related value changes. The credit-card methods edit the
' CreditCards child collection, and order-detail card rows when needed, and then save the whole
' container in one call.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports Milerel.DataServices.Common
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.SqlObjects

Imports System.Web

Namespace CustomerInfo

    ''' <summary>
    ''' The <see cref="Customer"/> is the base class for all customer business objects.
    ''' </summary>
    Partial Public Class Customer
        Inherits API.Generated.CustomerInfo.Customer

        ''' <summary>
        ''' Adds an advertising child only when neither this class's AdvertisingCustomer nor the
        ''' base value exists, sets AdvertiserFlag to match, and returns True only when a child was
        ''' added, so a second call returns False.
        ''' </summary>
        Public Overrides Function CreateAdvertiser() As Boolean

            Dim bCreated As Boolean = False

            ' if the advertiser object does not exist, add it!
            If AdvertisingCustomer Is Nothing Then
                If MyBase.AdvertisingCustomer Is Nothing Then
                    CType(Children("AdvertisingCustomer"), CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers).AddNew()
                    AdvertiserFlag = True
                    bCreated = True
                End If
            End If

            Return bCreated
        End Function

        ''' <summary>
        ''' Removes the base AdvertisingCustomer from the child collection and clears AdvertiserFlag
        ''' so the flag and the child stay in step; returns False when there was nothing to remove.
        ''' </summary>
        Public Overrides Function DeleteAdvertiser() As Boolean
            Dim bDeleted As Boolean = False
            If AdvertisingCustomer IsNot Nothing Then
                'TT-1132: Changes to make sure advertiser flag is set to false.
                CType(Children("AdvertisingCustomer"), CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers).Remove(MyBase.AdvertisingCustomer)
                AdvertiserFlag = False
                bDeleted = True
            End If
            Return bDeleted
        End Function

        ''' <summary>
        ''' Same pattern as CreateAdvertiser for the agency child and AdvertisingAgencyFlag.
        ''' </summary>
        Public Overrides Function CreateAgency() As Boolean

            Dim bCreated As Boolean = False

            ' if the agency object does not exist, add it!
            If AdvertisingAgencyCustomer Is Nothing Then
                If MyBase.AdvertisingAgencyCustomer Is Nothing Then
                    CType(Children("AdvertisingAgencyCustomer"), CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers).AddNew()
                    AdvertisingAgencyFlag = True
                    bCreated = True
                End If
            End If

            Return bCreated
        End Function

        ''' <summary>
        ''' Mirrors DeleteAdvertiser for the agency child, clearing AdvertisingAgencyFlag together
        ''' with the removal.
        ''' </summary>
        Public Overrides Function DeleteAgency() As Boolean
            Dim bDeleted As Boolean = False
            If AdvertisingAgencyCustomer IsNot Nothing Then
                'TT-1132: Changes to make sure advertiser flag is set to false.
                CType(Children("AdvertisingAgencyCustomer"), CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers).Remove(MyBase.AdvertisingAgencyCustomer)
                AdvertisingAgencyFlag = False
                bDeleted = True
            End If
            Return bDeleted
        End Function

        ''' <summary>
        ''' "EmpUnResolvedActivities" is not a procedure of its own: it becomes "EmpActivities" with
        ''' the unresolved flag set and the employee cache cleared, so it queries again on every
        ''' call. A later plain call with any other fill type also drops that cache once, so
        ''' resolved and unresolved rows never mix.
        ''' </summary>
        Public Overrides Function GetLatestInteractions(ByVal Refresh As Boolean, ByVal FillType As String) As DataSet
            If FillType = "EmpUnResolvedActivities" Then
                FillType = "EmpActivities"
                _IsUnResolvedEmpActivities = True
                _latestEmpActivities = Nothing
            Else
                If _IsUnResolvedEmpActivities Then _latestEmpActivities = Nothing
                _IsUnResolvedEmpActivities = False
            End If

            ' Refresh empties every cache and always loads "Activities", whatever FillType was
            ' asked for; null or empty FillType also means "Activities".
            If Refresh Then
                _latestActivities = Nothing
                _latestEmpActivities = Nothing
                _latestOrders = Nothing
                _latestReceipts = Nothing
                _latestUnResolvedActivities = Nothing
                _latestOrdersWithOpenBalance = Nothing
                FillType = "Activities"
            ElseIf String.IsNullOrEmpty(FillType) Then
                FillType = "Activities"
            End If

            If GetInteractions(FillType) Is Nothing Then
                ' The procedure name is built from the fill type, e.g. "Orders" calls
                ' usp_GetCusLatestOrders. A fill type not named in GetInteractions reads and
                ' writes the Activities cache, so it queries only while that cache is empty.
                Dim request As IStoredProcedureRequest = New StoredProcedureRequest("usp_GetCusLatest" & FillType)

                With request.InvocationParameters
                    .Add(New StoredProcedureParameterItem("@org_id", BusinessContext.OrgId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("@org_unit_id", BusinessContext.OrgUnitId.ToString(),
                                                         ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("@master_customer_id", MasterCustomerId.ToString(),
                                                         ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("@sub_customer_id", SubCustomerId.ToString(),
                                                         ParameterDirection.Input))
                    ' @Unresolved is sent only for EmpActivities, "Y" when the unresolved variant
                    ' was requested and "N" otherwise.
                    If FillType = "EmpActivities" AndAlso _IsUnResolvedEmpActivities Then
                        .Add(New StoredProcedureParameterItem("@Unresolved", "Y",
                                                            ParameterDirection.Input))
                    ElseIf FillType = "EmpActivities" AndAlso Not _IsUnResolvedEmpActivities Then
                        .Add(New StoredProcedureParameterItem("@Unresolved", "N",
                                                                                           ParameterDirection.Input))
                    End If
                    ' Only the Activities procedure gets the caller's VIEWPVTCONT access-point
                    ' permission as "Y"/"N" and the current staff user id.
                    If FillType = "Activities" Then
                        Dim accessPointViewPvtCont As String
                        accessPointViewPvtCont = "N"
                        If [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission("VIEWPVTCONT") Then
                            accessPointViewPvtCont = "Y"
                        End If
                        .Add(New StoredProcedureParameterItem("@view_private_contact_access_point", accessPointViewPvtCont,
                                                            ParameterDirection.Input))
                        .Add(New StoredProcedureParameterItem("@staff_user_id", App.Context.UserId,
                                                            ParameterDirection.Input))
                    End If
                End With
                Dim queryRequest As IQueryRequest = New QueryRequest(request)
                Dim result As IQueryResult = App.Execute(queryRequest)

                ' On failure nothing is cached, so the final read returns whatever that cache held
                ' before, normally Nothing, and the next call queries again.
                If result.Success Then
                    SetInteractions(FillType, result.DataSet)
                End If
            End If

            Return GetInteractions(FillType)

        End Function

        ''' <summary>
        ''' Maps a fill type to its cache field; any unlisted value, including "Activities", falls
        ''' to _latestActivities.
        ''' </summary>
        Private Function GetInteractions(ByVal FillType As String) As DataSet
            Select Case FillType
                Case "Orders"
                    Return _latestOrders
                Case "Receipts"
                    Return _latestReceipts
                Case "OrdersWithOpenBalance"
                    Return _latestOrdersWithOpenBalance
                Case "UnResolvedActivities"
                    Return _latestUnResolvedActivities
                Case "EmpActivities"
                    Return _latestEmpActivities
                Case Else
                    Return _latestActivities
            End Select
        End Function

        ''' <summary>
        ''' Single write path for the caches, paired with GetInteractions so both use the same
        ''' type-to-field mapping.
        ''' </summary>
        Private Sub SetInteractions(ByVal FillType As String, ByVal Interactions As DataSet)
            Select Case FillType
                Case "Orders"
                    _latestOrders = Interactions
                    ' When the orders result has a first table with no rows, the same empty data
                    ' set also fills the open-balance cache, since there can be no open-balance
                    ' orders and that query is skipped later.
                    If (Not Interactions Is Nothing AndAlso Interactions.Tables.Count > 0) AndAlso Interactions.Tables(0).Rows.Count = 0 Then
                        _latestOrdersWithOpenBalance = Interactions
                    End If
                    ' Runs after the field is set because UpdateDateInDescription reads the data
                    ' back through GetInteractions.
                    UpdateDateInDescription(FillType)
                Case "Receipts"
                    _latestReceipts = Interactions
                Case "OrdersWithOpenBalance"
                    _latestOrdersWithOpenBalance = Interactions
                    UpdateDateInDescription(FillType)
                Case "UnResolvedActivities"
                    _latestUnResolvedActivities = Interactions
                Case "EmpActivities"
                    _latestEmpActivities = Interactions
                Case Else
                    _latestActivities = Interactions
                    ' An empty activities result likewise fills the unresolved-activities cache
                    ' with the same data set.
                    If (Not Interactions Is Nothing AndAlso Interactions.Tables.Count > 0) AndAlso Interactions.Tables(0).Rows.Count = 0 Then
                        _latestUnResolvedActivities = Interactions
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Replaces the ##BEGIN_DATE## and ##END_DATE## tokens in each DESCRIPTION of the cached
        ''' first table with the row's date column as a culture-formatted short date. Rows from
        ''' DataTable.Select are the table's own rows, so the edits land in the cached data set.
        ''' </summary>
        Private Sub UpdateDateInDescription(ByVal FillType As String)
            If Not GetInteractions(FillType) Is Nothing AndAlso
               GetInteractions(FillType).Tables.Count > 0 Then

                Dim dRows() As DataRow
                Dim i As Integer

                ' The * wildcards match the token anywhere in the text; a row with both tokens is
                ' picked up once by each pass.
                dRows = GetInteractions(FillType).Tables(0).Select("DESCRIPTION like '*##BEGIN_DATE##*'")
                Dim dateTimeString As String
                For i = 0 To dRows.Length - 1
                    ' A null date removes the token, e.g. "Starts ##BEGIN_DATE##" becomes "Starts
                    ' ".
                    If dRows(i)("BEGIN_DATE") Is DBNull.Value Then
                        dateTimeString = String.Empty
                    Else
                        dateTimeString = CType(dRows(i)("BEGIN_DATE"), DateTime).Date.ToShortDateString()
                    End If
                    dRows(i)("DESCRIPTION") = dRows(i)("DESCRIPTION").ToString().Replace("##BEGIN_DATE##", dateTimeString)

                Next

                dRows = GetInteractions(FillType).Tables(0).Select("DESCRIPTION like '*##END_DATE##*'")
                For i = 0 To dRows.Length - 1
                    If dRows(i)("END_DATE") Is DBNull.Value Then
                        dateTimeString = String.Empty
                    Else
                        dateTimeString = CType(dRows(i)("END_DATE"), DateTime).Date.ToShortDateString()
                    End If
                    dRows(i)("DESCRIPTION") = dRows(i)("DESCRIPTION").ToString().Replace("##END_DATE##", dateTimeString)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Rebuilt whenever the field is empty or its collection reports not filled; otherwise the
        ''' same collection is returned without querying.
        ''' </summary>
        Public Overrides ReadOnly Property ActivitiesWithFollowupContactTracking() As CALNENIX.API.CustomerInfo.ICustomerActivities
            Get
                If (_ActivitiesWithFollowupContactTracking Is Nothing OrElse
                        Not DirectCast(_ActivitiesWithFollowupContactTracking, IBusinessObjectCollection).IsFilled) Then

                    _ActivitiesWithFollowupContactTracking = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerActivities"), CALNENIX.API.CustomerInfo.ICustomerActivities)
                    With _ActivitiesWithFollowupContactTracking
                        ' Matches activities where this customer is either the subject or the
                        ' reference customer; the master id is quoted and the numeric sub id is
                        ' inserted as is.
                        .Filter.Add(New FilterItem("(MASTER_CUSTOMER_ID =" & CALNENIX.Common.Functions.QuoteString(MasterCustomerId) &
                                                   " AND SUB_CUSTOMER_ID =" & SubCustomerId.ToString &
                                                   ") OR (REFERENCE_MAST_CUST=" & CALNENIX.Common.Functions.QuoteString(MasterCustomerId) &
                                                   " AND REFERENCE_SUB_CUST=" & SubCustomerId.ToString & ")"))
                        ' Only activities of the "MRM" subsystem are loaded, newest ActivityDate
                        ' first after the sort.
                        .Filter.Add("Subsystem", "MRM")
                        .Fill()
                        ' Re-sort the collection.
                        .Sort("ActivityDate", System.ComponentModel.ListSortDirection.Descending)
                    End With
                End If

                Return _ActivitiesWithFollowupContactTracking

            End Get
        End Property
        Public Overrides Property MapCategory() As String
            Get
                Return MyBase.MapCategory
            End Get
            Set(ByVal value As String)
                MyBase.MapCategory = value
                ' Changing the category rebuilds the map type list so the types offered follow the
                ' new category.
                Me.RefreshMapTypeList()
            End Set
        End Property
        <Bindable(True)>
        Public Overrides ReadOnly Property MapCategoryCodeList() As CALNENIX.API.Core.ICodeList
            Get
                ' The category list is refreshed on every read, while the type list below is built
                ' only when its field is empty and otherwise follows MapCategory changes.
                Me.RefreshMapCategoryList()
                Return _oMapCategoryCode.List
            End Get
        End Property
        <Bindable(True)>
        Public Overrides ReadOnly Property MapTypeCodeList() As CALNENIX.API.Core.ICodeList
            Get
                If _oMapTypeCode Is Nothing Then
                    Me.RefreshMapTypeList()
                End If
                Return _oMapTypeCode.List
            End Get
        End Property
        Public Overrides Property RegisteringToEventId() As Long
            Get
                Return MyBase.RegisteringToEventId
            End Get
            Set(value As Long)
                ' The old value is read before the base setter so a change can be detected.
                Dim oldValue As Long = MyBase.RegisteringToEventId
                MyBase.RegisteringToEventId = value
                ' The cached event detail is dropped and a change notice raised only when the id
                ' really changes; the list-changed event below is raised on every set, even with
                ' the same id.
                If (oldValue <> value) Then
                    _oRegisteringEventDetailInfo = Nothing
                    Me.NotifyPropertyChanged("RegisteringEventDetailInfo")
                End If
                CType(Me.Container, BusinessObjectCollection).RaiseListChanged()
            End Set
        End Property

        ''' <summary>
        ''' Loads the FundRaisingEventDetails rows filtered by RegisteringToEventId and caches the
        ''' first one. If none match, the field stays Nothing and the next read queries again.
        ''' </summary>
        Public Overrides ReadOnly Property RegisteringEventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
            Get
                If (_oRegisteringEventDetailInfo Is Nothing) Then
                    Dim _eventDetails As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails
                    _eventDetails = GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventDetails")
                    If (_eventDetails IsNot Nothing) Then
                        _eventDetails.Filter.Add("FundRaisingEventDetailId", RegisteringToEventId)
                        _eventDetails.Fill()
                        If (_eventDetails.Count > 0) Then
                            _oRegisteringEventDetailInfo = _eventDetails(0)
                        End If
                    End If
                End If
                Return _oRegisteringEventDetailInfo
            End Get
        End Property
        ''' <summary>
        ''' Delegates to CreateRelationship with the fixed codes "Corporate", "Subsidiary" and
        ''' "Parent", so the given customer becomes this customer's parent.
        ''' </summary>
        Public Overrides Sub CreateSubsidaryRelationship(ByVal ParentMasterCustomerId As String, ByVal ParentSubCustomerId As Integer)
            CreateRelationship(ParentMasterCustomerId, ParentSubCustomerId, "Corporate", "Subsidiary", "Parent", Nothing, False)
        End Sub
        ''' <summary>
        ''' The shorter overloads pass empty strings for the omitted map category and type and end
        ''' in the three-argument overload.
        ''' </summary>
        Public Overrides Sub AddToBillToRegistrations(ByVal RegistrantIds As String)
            AddToBillToRegistrations(RegistrantIds, String.Empty, String.Empty)
        End Sub

        Public Overrides Sub AddToBillToRegistrations(ByVal RegistrantIds As String, ByVal MapCategory As String)
            AddToBillToRegistrations(RegistrantIds, MapCategory, String.Empty)
        End Sub

        Public Overrides Sub AddToBillToRegistrations(ByVal RegistrantIds As String, ByVal MapCategory As String, ByVal MapType As String)

        End Sub
        Public Overrides Sub RemoveBillToRegistrant(ByVal Registrant As IFundRaisingEventRegistrant)

        End Sub
        Public Overrides ReadOnly Property TotalRegistrationForRegisteringEvent() As Integer
            Get

            End Get
        End Property
        ''' <summary>
        ''' Created once from the container's org ids and this customer's ids, then reused for the
        ''' life of this object.
        ''' </summary>
        Public Overrides ReadOnly Property OrdersPerAddressID() As IOrdersPerAddressID
            Get
                If _OrdersPerAddressID Is Nothing Then
                    _OrdersPerAddressID = New CALNENIX.API.Base.OrderInfo.OrdersPerAddressID(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, MasterCustomerId, SubCustomerId)
                End If
                Return _OrdersPerAddressID
            End Get
        End Property
        ''' <summary>
        ''' Derived as total registrations minus unassigned ones, so it depends on both of those
        ''' getters.
        ''' </summary>
        Public Overrides ReadOnly Property TotalAssignedRegistrationForRegisteringEvent() As Integer
            Get
                Return TotalRegistrationForRegisteringEvent - TotalUnAssignedRegistrationForRegisteringEvent
            End Get
        End Property

        Public Overrides ReadOnly Property TotalUnAssignedRegistrationForRegisteringEvent() As Integer
            Get
            End Get
        End Property
        ''' <summary>
        ''' Without segmentation enforcement the answer is always True. With it, the query runs only
        ''' when the committee master id differs from the last one checked (compared with
        ''' StringsEqual); the cache key ignores ComSubCustomerId, so the same master id with
        ''' another sub id returns the stored result.
        ''' </summary>
        Public Overrides Function IsSegmentationExistsForCommittee(ByVal ComMasterCustomerId As String, ByVal ComSubCustomerId As Integer) As Boolean
            Dim segmentationSelectRequest As IQueryRequest
            Dim selectResult As IQueryResult
            If Not (IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)) Then
                _IsSegmentationExistsForCommittee = True
            Else
                If Not CALNENIX.Common.Utilities.StringsEqual(_OldComMasterCustomerId, ComMasterCustomerId) Then
                    If IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                        _OldComMasterCustomerId = ComMasterCustomerId
                        _IsSegmentationExistsForCommittee = False
                        segmentationSelectRequest = GetSegmentationSelectRequest(ComMasterCustomerId, ComSubCustomerId)
                        selectResult = App.Execute(segmentationSelectRequest)
                        If selectResult.Success Then
                            ' True only when the first cell of the first row has text; no rows, an
                            ' empty value or a failed query leave False.
                            If selectResult.DataSet.Tables(0).Rows.Count > 0 AndAlso selectResult.DataSet.Tables(0).Rows(0)(0).ToString.Length > 0 Then
                                _IsSegmentationExistsForCommittee = True
                            End If
                        End If
                    End If
                End If
            End If
            Return _IsSegmentationExistsForCommittee
        End Function

        ''' <summary>
        ''' Clears the cached collection and then reads the property, which reloads it at once.
        ''' </summary>
        Public Overrides Sub RefreshCommitteeParticipation()
            _CommitteeParticipation = Nothing
            Dim committeeCollection = Me.CommitteeParticipation()
        End Sub

        ''' <summary>
        ''' For each receipt type from getReceiptTypes for the card number, removes any stored card
        ''' of that type whose reference equals the masked new number and adds a fresh row, so
        ''' re-adding a card replaces it rather than duplicating it. Everything is saved in one
        ''' container save, whose result is returned.
        ''' </summary>
        Public Overrides Function AddCreditCardOfRecord(CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean
            Dim retVal As Boolean
            If CreditCardInfo IsNot Nothing AndAlso
               Not String.IsNullOrEmpty(CreditCardInfo.CardNumber) Then
                Dim receiptTypeCodes As String()
                Dim receiptType As String
                Dim ccIndex As Integer
                receiptTypeCodes = getReceiptTypes(CreditCardInfo.CardNumber)
                If receiptTypeCodes IsNot Nothing AndAlso
                   receiptTypeCodes.Length > 0 Then
                    For Each receiptType In receiptTypeCodes
                        ' Walks backwards so removing an entry does not shift the items still to
                        ' be visited.
                        For ccIndex = Me.CreditCards.Count - 1 To 0 Step -1
                            If Me.CreditCards(ccIndex).ReceiptTypeCodeString = receiptType AndAlso
                               Not String.IsNullOrEmpty(Me.CreditCards(ccIndex).CCReference) AndAlso
                               Me.CreditCards(ccIndex).CCReference = CALNENIX.Common.Functions.GetMaskedCreditCardNo(CreditCardInfo.CardNumber) Then
                                Me.CreditCards.Remove(Me.CreditCards(ccIndex))
                            End If
                        Next
                        With Me.CreditCards.AddNew
                            .ReceiptTypeCodeString = receiptType
                            .CCReferenceDecrypted = CreditCardInfo.CardNumber
                            .CCExpirationDate = CreditCardInfo.ExpirationDate
                            .Cvv2Number = CreditCardInfo.CVV2Number
                            ' Billing address fields are copied only when a country code is given;
                            ' start date, issuer number and name only when set.
                            If Not String.IsNullOrEmpty(CreditCardInfo.CountryCode) Then
                                .CCCountryCode = CreditCardInfo.CountryCode
                                .CCAddress1 = CreditCardInfo.Address
                                .CCCity = CreditCardInfo.City
                                .CCState = CreditCardInfo.State
                                .CCPostalCode = CreditCardInfo.Zip
                            End If
                            If CreditCardInfo.StartDate > DateTime.MinValue Then .CCStartDate = CreditCardInfo.StartDate
                            If CreditCardInfo.IssuerNumber > 0 Then .CCIssuerNumber = CreditCardInfo.IssuerNumber
                            If Not String.IsNullOrEmpty(CreditCardInfo.NameOnCard) Then .CCName = CreditCardInfo.NameOnCard
                        End With
                    Next
                    ' Example: a number that yields two receipt type codes leaves two new card
                    ' rows, one per type, saved together.
                    retVal = Me.Container.Save
                Else
                    ' No receipt type, or a null or empty number, raises
                    ' InvalidCreditCardNumberIssue and returns False without saving.
                    CALNENIX.API.Base.CreditCardInfo.InvalidCreditCardNumberIssue.Assert(True, Me)
                End If
            Else
                CALNENIX.API.Base.CreditCardInfo.InvalidCreditCardNumberIssue.Assert(True, Me)
            End If
            Return retVal
        End Function

        ''' <summary>
        ''' Removes every card row whose reference equals the profile's reference, so all
        ''' receipt-type rows for that card go, then saves; an unknown profile id returns False with
        ''' nothing changed.
        ''' </summary>
        Public Overrides Function DeleteCreditCardOfRecord(CustomerCreditCardProfileId As Long) As Boolean
            Dim retVal As Boolean
            Dim ccardProfile As ICustomerCreditCardProfile = CType(Me.CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", CustomerCreditCardProfileId), ICustomerCreditCardProfile)
            If ccardProfile IsNot Nothing Then
                For ccIndex As Integer = Me.CreditCards.Count - 1 To 0 Step -1
                    If Not String.IsNullOrEmpty(Me.CreditCards(ccIndex).CCReference) AndAlso
                       Me.CreditCards(ccIndex).CCReference = ccardProfile.CCReference Then
                        Me.CreditCards.Remove(Me.CreditCards(ccIndex))
                    End If
                Next
                retVal = Me.Container.Save
            End If
            Return retVal
        End Function

        ''' <summary>
        ''' Builds a comma list, e.g. "" then "12" gives "12", then "15" gives "12,15".
        ''' </summary>
        Private Function appendToString(ByVal originalString As String, ByVal value As String) As String
            If String.IsNullOrEmpty(originalString) Then
                Return value
            Else
                Return String.Format("{0},{1}", originalString, value)
            End If
        End Function

        ''' <summary>
        ''' Writes through the schema with MarkModifiedFlag so one routine serves both customer card
        ''' rows and order-detail card rows. Only non-empty or set fields overwrite, and the card
        ''' number itself is never touched.
        ''' </summary>
        Private Sub setCreditCardInformation(ByVal cc As IBusinessObject, ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard)
            If Not String.IsNullOrEmpty(CreditCardInfo.CountryCode) Then
                cc.SetPropertyValue(cc.Schema("CCCountryCode"), CreditCardInfo.CountryCode, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
                cc.SetPropertyValue(cc.Schema("CCAddress1"), CreditCardInfo.Address, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
                cc.SetPropertyValue(cc.Schema("CCCity"), CreditCardInfo.City, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
                cc.SetPropertyValue(cc.Schema("CCState"), CreditCardInfo.State, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
                cc.SetPropertyValue(cc.Schema("CCPostalCode"), CreditCardInfo.Zip, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
            End If
            If CreditCardInfo.ExpirationDate > DateTime.MinValue Then
                cc.SetPropertyValue(cc.Schema("CCExpirationDate"), CreditCardInfo.ExpirationDate, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
            End If
            If Not String.IsNullOrEmpty(CreditCardInfo.CVV2Number) Then
                cc.SetPropertyValue(cc.Schema("Cvv2Number"), CreditCardInfo.CVV2Number, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
            End If
            If Not String.IsNullOrEmpty(CreditCardInfo.NameOnCard) Then
                cc.SetPropertyValue(cc.Schema("CCName"), CreditCardInfo.NameOnCard, CALNENIX.Enumerations.ValuePropogationFlags.MarkModifiedFlag)
            End If
        End Sub

        ''' <summary>
        ''' Updates every profile sharing the chosen profile's card reference. Each profile id
        ''' updates its first customer card row; profiles with no card row update their first
        ''' order-detail row instead. The container is saved only if at least one row was updated.
        ''' </summary>
        Public Overrides Function UpdateCreditCardOfRecord(CustomerCreditCardProfileId As Long, CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean
            Dim retVal As Boolean
            Dim ccardProfile As ICustomerCreditCardProfile = CType(Me.CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", CustomerCreditCardProfileId), ICustomerCreditCardProfile)
            If ccardProfile IsNot Nothing AndAlso CreditCardInfo IsNot Nothing Then
                Dim profileIds As String = String.Empty
                Dim orderProfileIds As String = String.Empty
                For Each ccp As ICustomerCreditCardProfile In Me.CustomerCreditCardProfiles
                    If ccp.CCReference = ccardProfile.CCReference Then
                        profileIds = appendToString(profileIds, ccp.CustomerCreditCardProfileId.ToString)
                        ' A profile with no card row is collected in orderProfileIds, since only
                        ' order details can carry its card data.
                        Dim cccards As IBusinessObject() = Me.CreditCards.FindAll("CustomerCreditCardProfileId", ccp.CustomerCreditCardProfileId)
                        If cccards Is Nothing OrElse
                           cccards.Length = 0 Then
                            orderProfileIds = appendToString(orderProfileIds, ccp.CustomerCreditCardProfileId.ToString)
                        End If
                    End If
                Next
                If Not String.IsNullOrEmpty(orderProfileIds) Then
                    ' The list is marked filled while its filter is rebuilt, then unfilled so Fill
                    ' runs with the new filter. A single existing filter item is removed;
                    ' otherwise the relationship pairs stop acting as join keys.
                    OrderDetailCCInfoList.IsFilled = True
                    If OrderDetailCCInfoList.Filter.Count = 1 Then
                        OrderDetailCCInfoList.Filter.Remove(OrderDetailCCInfoList.Filter(0))
                    Else
                        For Each rp As IRelationshipPair In OrderDetailCCInfoList.Relationship
                            rp.IsJoinKey = False
                        Next
                    End If
                    ' Example: profiles 12 and 15 share the reference and only 12 has a card row,
                    ' so the filter is "CUS_CREDIT_CARD_PROFILE_ID in (15)", the card row of 12
                    ' and the order-detail row of 15 are updated, and one save follows.
                    OrderDetailCCInfoList.Filter.Add(New FilterItem(String.Format("CUS_CREDIT_CARD_PROFILE_ID in ({0})", orderProfileIds)))
                    OrderDetailCCInfoList.IsFilled = False
                    OrderDetailCCInfoList.Fill()
                End If
                Dim itemFound As Boolean = False
                For Each profileId As String In profileIds.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)
                    Dim profileFound As Boolean = False
                    For Each cc As ICustomerCreditCard In Me.CreditCards
                        ' Ids are compared as strings because profileIds was built as text.
                        If cc.CustomerCreditCardProfileId.ToString = profileId Then
                            setCreditCardInformation(cc, CreditCardInfo)
                            itemFound = True
                            profileFound = True
                            Exit For
                        End If
                    Next
                    If Not profileFound Then
                        For Each odCCInfo As CALNENIX.API.OrderInfo.IOrderDetailCCInfo In OrderDetailCCInfoList
                            If odCCInfo.CustomerCreditCardProfileId.ToString = profileId Then
                                setCreditCardInformation(odCCInfo, CreditCardInfo)
                                itemFound = True
                                Exit For
                            End If
                        Next
                    End If
                Next
                If itemFound Then
                    retVal = Me.Container.Save
                End If
            End If
            Return retVal
        End Function
    End Class
End Namespace
