' Customer members for sub-customer lists, contact-tracking activities, profile photos, employer
' relationships, walk registration and web login credentials. Most collection properties create
' their collection on first read through GetCollection, filter it, fill it and cache it in a
' field, so later reads reuse the cached rows. The confirmation methods raise a validation issue
' through Assert and then read the user's response from ValidationIssues by the issue's key. A
' result can therefore change between calls once the user has answered. Walk registration runs in
' a fixed order: AddNewRegistrant adds the registrant row, GetAddedRegistrant finds it again by
' FundEventDetailID, and ResetProperties raises change notifications against that row.
Imports CALNENIX.API.ARInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.Generated
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.ThirdPartyInterfaces
Imports System.CodeDom.Compiler
Imports System.Collections.Specialized
Imports System.Data.SqlClient
Imports System.Text
Imports System.Web
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports RowCountRequest = CALNENIX.SqlObjects.RowCountRequest


Namespace CustomerInfo

    Partial Public Class Customer

        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region "Fields"
#End Region

#Region "Customer Information"

#Region "Sub Customers"
        ''' <summary>
        ''' Counts ORDER_DETAIL rows joined to MBR_PRODUCT on product_id for this org and org unit,
        ''' subsystem MBR and the given line status, where this customer is the subgroup master/sub
        ''' pair and the cycle has begun by today. It returns the first cell of the first row, or 0
        ''' when the query fails or returns no rows.
        ''' </summary>
        Private Function GetSubGroupMemberCount(ByVal strLineStatus As String) As Integer
            Dim rowCountRowRequest As New RowCountRequest("TotalSubGroupProductProformaMemberCount")
            rowCountRowRequest.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            rowCountRowRequest.Tables.Add("MBR_PRODUCT", "MBR_PRODUCT")
            Dim tableJoin As New TableJoin("OD_MP", "ORDER_DETAIL", "MBR_PRODUCT")
            tableJoin.ColumnJoins.Add("product_id", "product_id")
            rowCountRowRequest.TableJoins.Add(tableJoin)
            rowCountRowRequest.QueryParameters.Add("ORDER_DETAIL", "ORG_ID", "ORG_ID", Me.BusinessContext.OrgId)
            rowCountRowRequest.QueryParameters.Add("ORDER_DETAIL", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BusinessContext.OrgUnitId)
            rowCountRowRequest.QueryParameters.Add("ORDER_DETAIL", "SUBSYSTEM", "SUBSYSTEM", "MBR")
            rowCountRowRequest.QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE", strLineStatus)
            rowCountRowRequest.QueryParameters.Add("ORDER_DETAIL", "CYCLE_BEGIN_DATE", "CYCLE_BEGIN_DATE", App.ServerDateTime.Date, ParameterDirection.Input, QueryOperatorType.LessThanOrEqual)
            ' Status "A" also requires the cycle end to be after today, and "P" requires the grace
            ' date to be after today. Any other status gets no second date bound. For example,
            ' with "P" a line whose cycle has ended but whose grace date is tomorrow is still
            ' counted.
            Select Case strLineStatus
                Case "A"
                    rowCountRowRequest.QueryParameters.Add("ORDER_DETAIL", "CYCLE_END_DATE", "CYCLE_END_DATE", App.ServerDateTime.Date, ParameterDirection.Input, QueryOperatorType.GreaterThan)
                Case "P"
                    rowCountRowRequest.QueryParameters.Add("ORDER_DETAIL", "GRACE_DATE", "GRACE_DATE", App.ServerDateTime.Date, ParameterDirection.Input, QueryOperatorType.GreaterThan)
            End Select
            rowCountRowRequest.QueryParameters.Add("MBR_PRODUCT", "SUBGROUP_MAST_CUST", "SUBGROUP_MAST_CUST", Me.MasterCustomerId)
            rowCountRowRequest.QueryParameters.Add("MBR_PRODUCT", "SUBGROUP_SUB_CUST", "SUBGROUP_SUB_CUST", Me.SubCustomerId)
            Dim oRequest As IQueryResult
            oRequest = App.Execute(rowCountRowRequest)
            If oRequest.Success AndAlso
                oRequest.DataSet.Tables(0).Rows.Count > 0 Then
                Return CInt(oRequest.DataSet.Tables(0).Rows(0)(0))
            End If
            Return 0
        End Function
        ''' <summary>
        ''' Retrieved a list of restricted sub customers that pertain to a corporate/family group.
        ''' </summary>
        Public Overrides ReadOnly Property SubCustomerList() As API.CustomerInfo.ICustomers
            Get
                ' The collection loads only for a master record (SubCustomerId 0) and only once.
                ' For a sub-customer the getter returns whatever moSubCustomers already holds,
                ' which is Nothing if it was never assigned.
                If Me.SubCustomerId = 0 AndAlso moSubCustomers Is Nothing Then
                    moSubCustomers = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), API.CustomerInfo.ICustomers)
                    moSubCustomers.Filter.Add("MasterCustomerId", Me.MasterCustomerId)
                    ' Excluding sub id 0 leaves out the master record itself. For master "X" with
                    ' sub ids 0, 1 and 2, the list holds subs 1 and 2.
                    moSubCustomers.Filter.Add("SubCustomerId", QueryOperatorEnum.NotEqual, CStr(0))
                    moSubCustomers.Fill()
                End If
                Return moSubCustomers
            End Get
        End Property
#End Region

#Region "Contact Tracking"
        Public Overrides ReadOnly Property ActivitiesContactTracking() As API.CustomerInfo.ICustomerActivities
            Get
                ' The collection is rebuilt both when it is missing and when it exists but was
                ' never filled.
                If _ActivitiesContactTracking Is Nothing OrElse Not _ActivitiesContactTracking.IsFilled Then
                    _ActivitiesContactTracking = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerActivities"), API.CustomerInfo.ICustomerActivities)

                    With _ActivitiesContactTracking
                        ' The customer can appear as owner or as reference, so the id pair is
                        ' matched against the owner columns or against the reference columns.
                        .Filter.Add(New FilterItem("((MASTER_CUSTOMER_ID =" & Common.QuoteString(Me.MasterCustomerId) _
                                                   & " AND SUB_CUSTOMER_ID =" & Me.SubCustomerId.ToString() _
                                                   & ") OR (REFERENCE_MAST_CUST=" & Common.QuoteString(Me.MasterCustomerId) _
                                                   & " AND REFERENCE_SUB_CUST=" & CInt(Me.SubCustomerId).ToString() & "))"))
                        .Filter.Add("Subsystem", "MRM")
                        ' Keeps only rows that are their own parent, so child activities are not
                        ' listed separately.
                        .Filter.Add(New FilterItem(" cus_activity_id = parent_activity_id"))
                        .Fill()
                        ' Sorting runs after Fill so the loaded rows come newest first.
                        .Sort("ActivityDate", System.ComponentModel.ListSortDirection.Descending)
                    End With
                End If

                Return _ActivitiesContactTracking
            End Get
        End Property

        ''' <summary>
        ''' Holds the activity found by the most recent CreateActivityByUserID call.
        ''' </summary>
        Public Overrides ReadOnly Property ActivityByUserID() As API.CustomerInfo.ICustomerActivity
            Get
                Return _ActivityByUserID
            End Get
        End Property

        ''' <summary>
        ''' Loads the activity with the given id into _ActivityByUserID and returns it. When no row
        ''' matches, the field keeps its previous value, which may be Nothing or an earlier
        ''' activity.
        ''' </summary>
        Public Overrides Function CreateActivityByUserID(ByVal CusActivityID As Long) As API.CustomerInfo.ICustomerActivity

            Dim moActivities As API.CustomerInfo.ICustomerActivities
            moActivities = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerActivities"), API.CustomerInfo.ICustomerActivities)

            With moActivities
                .Filter.Add("CustomerActivityId", CusActivityID.ToString())
                .Fill()
                If .Count > 0 Then
                    _ActivityByUserID = .Item(0)
                End If
            End With

            Return _ActivityByUserID
        End Function
#End Region

#Region "Order/Transaction Analysis"
        Public Overrides ReadOnly Property OrderTransactionAnalysisReceipts() As API.AccountingInfo.IARReceipts
            Get
                ' Created on first read with no filter and no Fill, so callers must add filters
                ' and fill it themselves.
                If _OrderTransactionAnalysisReceipts Is Nothing Then
                    _OrderTransactionAnalysisReceipts = CType(Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts"), API.AccountingInfo.IARReceipts)
                End If

                Return _OrderTransactionAnalysisReceipts
            End Get
        End Property
#End Region

#Region "Duplicate"
        Public Overrides ReadOnly Property CustomerToDuplicate() As API.CustomerInfo.ICustomers
            Get
                ' Like the receipts collection, it is only created here; filtering and filling are
                ' left to the caller.
                If _CustomerToDuplicate Is Nothing Then
                    _CustomerToDuplicate = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), API.CustomerInfo.ICustomers)
                End If
                Return _CustomerToDuplicate
            End Get
        End Property
#End Region

#Region "Photos"
        ''' <summary>
        ''' Returns Nothing when there is no image record or its bitmap_image column is null.
        ''' Otherwise a stored file named "&lt;ImageId&gt;.profile.png" in the customer-photos
        ''' resource area takes precedence over the database bytes.
        ''' </summary>
        Public Function GetMyPicture() As Byte()
            Dim oImageArray As Byte() = Nothing
            Dim resourceFile As String = String.Empty
            Dim absoluteResourceFile As String = Nothing
            If ApplicationImage IsNot Nothing AndAlso
               ApplicationImage.SourceRow.Item("bitmap_image") IsNot DBNull.Value Then

                resourceFile = String.Format("{0}.profile.png", ImageId)
                If FileOperation.ResourceFileExist(UploadResourceType.Customer_Photos, resourceFile, absoluteResourceFile) Then
                    oImageArray = FileOperation.DownLoadFile(UploadResourceType.Customer_Photos, resourceFile)
                Else
                    oImageArray = DirectCast(ApplicationImage.SourceRow.Item("bitmap_image"), Byte())
                End If
            End If
            Return oImageArray
        End Function
#End Region

#End Region

#Region "Customer Relation Ship"

#Region "Employer Relation Ship"


        ''' <summary>
        ''' Reads the WALKER_EMPLOYMENT application parameter. When it is "YES" (any case), the
        ''' method returns True only after the user has answered the employment-relationship prompt
        ''' with "yes". A call made before any response returns False, and the prompt is raised.
        ''' With any other value, or no parameter row, the method returns True without asking.
        ''' </summary>
        Public Overrides Function IsValidPrimaryRelation() As Boolean
            Dim isSuccess As Boolean
            Dim aAppParams As IApplicationParameters
            aAppParams = CType(Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationParameters"), IApplicationParameters)
            With aAppParams.Filter
                .Add("PARAMETER_NAME", "WALKER_EMPLOYMENT")
            End With
            aAppParams.Fill()
            If aAppParams.Count > 0 AndAlso aAppParams.Item(0).ParameterValue.ToUpper() = "YES" Then
                IsValidPrimaryRelationShip.Assert(True, Me, "Do you want to add employment relationship.")
                Dim issueKey As String = IsValidPrimaryRelationShip.GetKey(Me)

                If ValidationIssues.Contains(issueKey) AndAlso ValidationIssues(issueKey).Responded Then
                    If ValidationIssues(issueKey).Responses.SelectedResponse IsNot Nothing AndAlso
                        ValidationIssues(issueKey).Responses.SelectedResponse.Description.ToLower = "yes" Then
                        isSuccess = True
                    End If
                End If
            Else 'if parameter is set to No its true irrespective of yes or no condition
                isSuccess = True
            End If
            ' The closing Assert with False runs on every path, after the response has already
            ' been read.
            IsValidPrimaryRelationShip.Assert(False, Me, "")
            Return isSuccess
        End Function

        ''' <summary>
        ''' Returns the first customer matching
        ''' WalkEmployerMasterCustomerID/WalkEmployerSubCustomerID. Returns Nothing when the master
        ''' id is empty or no customer matches.
        ''' </summary>
        Private Function GetEmployerRecord() As ICustomer
            Dim phParameters As ListDictionary = New ListDictionary()
            Dim found As ICustomer = Nothing
            Dim oCustomers As ICustomers = Nothing

            phParameters = New ListDictionary()
            With phParameters
                .Add("MasterCustomerId", WalkEmployerMasterCustomerID)
                .Add("SubCustomerId", WalkEmployerSubCustomerID)
            End With
            If WalkEmployerMasterCustomerID <> "" Then
                oCustomers = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), ICustomers)
                oCustomers.Filter.Add("MasterCustomerId", WalkEmployerMasterCustomerID)
                oCustomers.Filter.Add("SubCustomerId", WalkEmployerSubCustomerID)
                oCustomers.Fill()
            End If
            If oCustomers IsNot Nothing AndAlso oCustomers.Count > 0 Then
                found = oCustomers(0)
            End If
            Return found
        End Function



        ''' <summary>
        ''' Returns True whenever IsValidPrimaryRelation passes, even if no employer id is set and
        ''' nothing is created. The first address detail is read before anything else, so the
        ''' customer must have at least one.
        ''' </summary>
        Public Overrides Function CreateEmployerRelationship() As Boolean
            Dim phParameters As ListDictionary = New ListDictionary()
            Dim blnSuccess As Boolean = False
            Dim AddressType As String = AddressDetails(0).AddressTypeCodeString
            If IsValidPrimaryRelation() Then
                blnSuccess = True
                If WalkEmployerMasterCustomerID <> "" Then

                    ' These keys describe a primary employment relationship to the walk employer.
                    ' FindObject uses them to check whether that relationship already exists, so
                    ' repeat calls do not create duplicates.
                    phParameters.Add("PrimaryEmployerFlag", True)
                    phParameters.Add("RelatedMasterCustomerId", WalkEmployerMasterCustomerID)
                    phParameters.Add("RelatedSubCustomerId", WalkEmployerSubCustomerID)
                    phParameters.Add("RelationshipType", "Employment")
                    phParameters.Add("ReciprocalCode", "Employer")

                    ' A dirty Relationships collection is reset before the lookup, so the search
                    ' runs against the reset collection.
                    If Relationships.IsDirty Then
                        Relationships.ResetCollection()
                    End If

                    ' Verify if filter item exist.
                    If Relationships.FindObject(phParameters) Is Nothing Then
                        Relationships.CreateCorporateRelationship(MasterCustomerId, SubCustomerId, WalkEmployerMasterCustomerID, WalkEmployerSubCustomerID)
                    End If
                    ' The address type saved at the start is copied onto the primary employer's
                    ' first address when one exists. Otherwise it is written back onto this
                    ' customer's own first address.
                    If PrimaryEmployer IsNot Nothing Then
                        PrimaryEmployer.AddressDetails(0).AddressTypeCode.Code = AddressType
                    Else
                        AddressDetails(0).AddressTypeCode.Code = AddressType
                    End If
                End If

            End If
            Return blnSuccess
        End Function

        ''' <summary>
        ''' Raises the save-registrant prompt and returns True only when the user has answered
        ''' "yes". Removing the issue on that answer means the next call raises the prompt afresh.
        ''' </summary>
        Public Overrides Function IsCustomerNotSaved() As Boolean
            Dim blnDidnotSave As Boolean = False
            IsCustomerSave.Assert(True, Me, "Do you want to Save registrant.")
            Dim issueKey As String = IsCustomerSave.GetKey(Me)
            If ValidationIssues.Contains(issueKey) AndAlso ValidationIssues(issueKey).Responded Then
                If ValidationIssues(issueKey).Responses.SelectedResponse IsNot Nothing AndAlso
                    ValidationIssues(issueKey).Responses.SelectedResponse.Description.ToLower = "yes" Then
                    blnDidnotSave = True
                    ValidationIssues.Remove(issueKey)
                End If
            End If
            Return blnDidnotSave
        End Function

        Public Overrides Property WalkEmployerMasterCustomerID() As String
            Get
                Return MyBase.WalkEmployerMasterCustomerID
            End Get
            Set(ByVal value As String)
                MyBase.WalkEmployerMasterCustomerID = value
            End Set
        End Property

#End Region


#Region "Walker/Team"
        ''' <summary>
        ''' Skips the lookup and returns False whenever any validation issue is already pending.
        ''' Otherwise it checks registration and raises the "already registered" message only when
        ''' the check is True, then calls Assert again with False.
        ''' </summary>
        Public Overrides Function AlreadyRegisteredInWalk(strWalkName As String, strMasterCustomerId As String, lngSubCustomerID As Integer, lngFundEventDetailId As Long) As Boolean
            Dim blnAlreadyRegistered As Boolean
            If ValidationIssues.Count <= 0 Then
                blnAlreadyRegistered = IsRegistered(strMasterCustomerId, lngSubCustomerID, lngFundEventDetailId)
                AlreadyRegistered.Assert(blnAlreadyRegistered, Me, Me.LabelName & " is already registered in " & strWalkName & " .")
                AlreadyRegistered.Assert(False, Me, "")
            End If
            Return blnAlreadyRegistered
        End Function
        ''' <summary>
        ''' Runs an exists query on FND_EVENT_REGISTRANT matching master id, sub id and event detail
        ''' id together. A missing or failed result gives False.
        ''' </summary>
        Public Overrides Function IsRegistered(strMasterCustomerId As String, lngSubCustomerID As Integer, lngFundEventDetailId As Long) As Boolean
            Dim blnAlreadyRegistered As Boolean

            Dim existsChangesRequestSub As New ExistsRequest("FND_EVENT_REGISTRANT")

            With existsChangesRequestSub
                .Tables.Add("FND_EVENT_REGISTRANT")
                .QueryParameters.Add("FND_EVENT_REGISTRANT", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", strMasterCustomerId, ParameterDirection.Input, QueryOperatorType.Equal)
                .QueryParameters.Add("FND_EVENT_REGISTRANT", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", lngSubCustomerID, ParameterDirection.Input, QueryOperatorType.Equal)
                .QueryParameters.Add("FND_EVENT_REGISTRANT", "FND_EVENT_DETAIL_ID", "FND_EVENT_DETAIL_ID", lngFundEventDetailId, ParameterDirection.Input, QueryOperatorType.Equal)
            End With

            Dim oQueryResult As IQueryResult = App.Execute(existsChangesRequestSub)
            If oQueryResult IsNot Nothing AndAlso
               oQueryResult.Success Then
                blnAlreadyRegistered = oQueryResult.DataSet.Tables(0).Rows.Count > 0
            End If
            Return blnAlreadyRegistered

        End Function

        ''' <summary>
        ''' Finds the registrant whose FundRaisingEventDetailId equals this customer's
        ''' FundEventDetailID, or Nothing when there is none.
        ''' </summary>
        Public Overrides ReadOnly Property GetAddedRegistrant() As API.FundRaisingInfo.IFundRaisingEventRegistrant
            Get
                Return MyBase.FundEventRegistrants.FindObject("FundRaisingEventDetailId", FundEventDetailID)
            End Get
        End Property

        ''' <summary>
        ''' Calls usp_CreateFamilyMemberRegistration with the walker registrant string, the parent
        ''' registrant id, the operator alias and server time. Only the result's Success flag is
        ''' checked; the po_err_num/po_err_txt output values are not read here.
        ''' </summary>
        Public Overrides Function CreateRegistrationForFamilyMember(strWalkerRegistrants As String, intFundRaisingEventRegistrantId As Long) As Boolean
            Dim blnSuccess As Boolean = False
            Dim oStoredProcRequest As IStoredProcedureRequest
            Dim oRequest As IQueryRequest
            Dim oQueryResult As IQueryResult

            oStoredProcRequest = New StoredProcedureRequest("usp_CreateFamilyMemberRegistration")
            With oStoredProcRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("pv_WalkerRegistrants", strWalkerRegistrants, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_ParentWalkerRegistrant_ID", intFundRaisingEventRegistrantId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_Addoper", AddModOperatorAlias, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_Adddate", ServerDateTime, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("po_err_num", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("po_err_txt", "", ParameterDirection.Output))
            End With

            oRequest = New QueryRequest(oStoredProcRequest, Nothing)
            oQueryResult = App.Execute(oRequest)

            ' On failure, every validation message is joined with a newline after each one and
            ' recorded as a StoredProcedureExecutionError. The method then returns False.
            If Not oQueryResult.Success Then
                Dim sb As New Text.StringBuilder
                For i As Integer = 0 To oQueryResult.ValidationMessages.Count - 1
                    sb.Append(oQueryResult.ValidationMessages(i))
                    sb.Append(Environment.NewLine)
                Next
                ValidationIssues.Add(New StoredProcedureExecutionError(Me, "usp_CreateFamilyMemberRegistration", sb.ToString))
                Return False
            End If
            blnSuccess = True
            Return blnSuccess
        End Function

#End Region

#Region "Web User"
        ''' <summary>
        ''' The getter creates credentials lazily. When the stored id is null or empty, it builds
        ''' one from the runtime username format (default "CUSTOMER_ID") and the primary email's
        ''' formatted address. It also sets a RANDOM-format encrypted password at the same time.
        ''' </summary>
        Public Overrides Property WebUserID() As String
            Get
                Dim strCusID As String = String.Empty
                Dim oCustomerComm As API.CustomerInfo.ICustomerCommunication
                oCustomerComm = Nothing
                If String.IsNullOrEmpty(MyBase.WebUserID) Then
                    Dim strWebUserNameFormat As String = App.ApplicationRuntimeParameters.WebUserNameFormat
                    If strWebUserNameFormat = "" Then strWebUserNameFormat = "CUSTOMER_ID"
                    Dim strWebUserPasswordFormat As String = "RANDOM"
                    oCustomerComm = Me.PrimaryEmailRecord
                    If oCustomerComm IsNot Nothing Then
                        strCusID = oCustomerComm.FormattedPhoneAddress
                    End If
                    ' These writes go straight to MyBase, so generating an id here does not set
                    ' WebCustomerRegistrationFlag; only the setter below does.
                    MyBase.WebUserID = CreateWebUserID(strWebUserNameFormat, strCusID)
                    MyBase.WebPassword = CreateAndEncryptWebPassword(strWebUserPasswordFormat)
                End If

                Return MyBase.WebUserID
            End Get
            Set(ByVal value As String)
                MyBase.WebUserID = value
                WebCustomerRegistrationFlag = True
            End Set
        End Property

        Public Overrides Property WebPassword() As String
            Get
                Return MyBase.WebPassword

            End Get
            Set(ByVal value As String)
                MyBase.WebPassword = value

            End Set
        End Property

        Public Overrides Property WebConfirmPassword() As String
            Get
                Return MyBase.WebConfirmPassword
            End Get
            Set(ByVal value As String)
                MyBase.WebConfirmPassword = value
            End Set
        End Property
#End Region

#End Region


        ''' <summary>
        ''' Rebuilds the map-category lookup for RegisteringToEventId and raises ListChanged on the
        ''' owning collection, if there is one, so bound lists pick up the new choices.
        ''' </summary>
        Private Sub RefreshMapCategoryList()
            _oMapCategoryCode = Nothing
            _oMapCategoryCode = New EventDetailMapCategoriesLookUp(Me, RegisteringToEventId)
            _oMapCategoryCode.FillList()
            If Container IsNot Nothing Then
                CType(Container, BusinessObjectCollection).RaiseListChanged()
            End If
        End Sub
        ''' <summary>
        ''' The type lookup depends on MapCategory, so it needs rebuilding whenever the category
        ''' changes.
        ''' </summary>
        Private Sub RefreshMapTypeList()
            _oMapTypeCode = Nothing
            _oMapTypeCode = New EventDetailMapTypeLookUp(Me, RegisteringToEventId, MapCategory)
            _oMapTypeCode.FillList()
            If Container IsNot Nothing Then
                CType(Container, BusinessObjectCollection).RaiseListChanged()
            End If
        End Sub
        ''' <summary>
        ''' Adds a walk registrant for FundEventDetailID, or does nothing when that id is 0. The
        ''' address comes from a new default address for a new customer with no addresses, or from
        ''' PrimaryAddress otherwise.
        ''' </summary>
        Private Sub AddNewRegistrant()
            Dim oFundRegistrant As API.FundRaisingInfo.IFundRaisingEventRegistrant
            Dim oCustomerAddressDetail As API.CustomerInfo.ICustomerAddressDetail

            If FundEventDetailID <> 0 Then

                If FundEventDetailID.ToString() IsNot Nothing Then
                    If MyBase.IsNewObjectFlag AndAlso AddressDetails.Count = 0 Then
                        oCustomerAddressDetail = CreateDefaultAddress()
                        With oCustomerAddressDetail
                            .ShipToFlag = True
                            .BillToFlag = True
                            .DirectoryFlag = True
                            ' Replaces the status code with the matching entry from its own code
                            ' list, keyed by the current status string.
                            .AddressStatusCode = .AddressStatusCode.List.Item(.AddressStatusCodeString).ToCodeObject
                            .Address.CountryCode.Code = "USA"
                        End With
                    Else
                        oCustomerAddressDetail = PrimaryAddress
                    End If
                    'Don't add the registrant if it's already there
                    If MyBase.FundEventRegistrants.FindObject("FundRaisingEventDetailId", FundEventDetailID) Is Nothing Then

                        oFundRegistrant = MyBase.FundEventRegistrants.AddNew()

                        ' The detail id must be set before GetAddedRegistrant is read, because
                        ' that property finds the row by this id. Every following
                        ' GetAddedRegistrant access therefore refers to the row just added.
                        oFundRegistrant.FundRaisingEventDetailId = FundEventDetailID
                        ' IndividualWalker is True only when the registrant is registered as
                        ' "INDIV".
                        If GetAddedRegistrant.RegisteredAsCodeString <> "INDIV" Then
                            GetAddedRegistrant.IndividualWalker = False
                        Else
                            GetAddedRegistrant.IndividualWalker = True
                        End If
                        GetAddedRegistrant.Address1 = oCustomerAddressDetail.Address.Address1
                        GetAddedRegistrant.Address2 = oCustomerAddressDetail.Address.Address2
                        GetAddedRegistrant.City = oCustomerAddressDetail.Address.City
                        GetAddedRegistrant.State = oCustomerAddressDetail.Address.State
                        GetAddedRegistrant.PostalCode = oCustomerAddressDetail.Address.PostalCode
                        ' The company name is taken from the first address detail, so the address
                        ' must have at least one detail entry.
                        GetAddedRegistrant.CompanyName = oCustomerAddressDetail.Address.Details(0).CompanyName

                        ' A new registrant starts with no team, no team captain and the captain
                        ' flag cleared.
                        GetAddedRegistrant.SetNull("FundRaisingEventTeamId")
                        GetAddedRegistrant.SetNull("TeamCaptainRegistrantID")
                        GetAddedRegistrant.TeamCaptainFlag = False
                        GetAddedRegistrant.RegistrantName = LabelName
                    End If
                    ' These two calls run even when a registrant for this event detail already
                    ' existed and nothing was added.
                    ResetProperties()
                    CreateWalkOptInRecords()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Raises property-changed events for the registrant and contact records, then ListChanged
        ''' on the registrant's collection. It expects GetAddedRegistrant to return a registrant.
        ''' </summary>
        Public Overrides Sub ResetProperties()
            NotifyPropertyChanged("GetAddedRegistrant")
            NotifyPropertyChanged("PrimaryPhoneRecord")
            NotifyPropertyChanged("MobilePhoneRecord")
            NotifyPropertyChanged("PrimaryEmailRecord")
            CType(GetAddedRegistrant.Container, BusinessObjectCollection).RaiseListChanged()
        End Sub

        ''' <summary>
        ''' MemberIds has the form "M1|S1,M2|S2", and only the first two entries are used. For
        ''' "A100|0,B200|0", the query looks for an active customer with FAMILY_FLAG Y that holds
        ''' "Family"/"Family Member" relationships to both A100/0 and B200/0. A non-numeric sub id
        ''' makes CInt throw, and the catch rethrows it.
        ''' </summary>
        Public Overrides Function FamilyRecordExists(MemberIds As String) As Boolean
            Dim oSelectRequest As New CALNENIX.DataAccess.SelectRequest
            Dim dsFamilyCheck As DataSet = Nothing
            Dim blnExists As Boolean

            Try
                If Not String.IsNullOrEmpty(MemberIds) Then
                    Dim arrMemberIds() As String = Split(MemberIds, ",")
                    ' An upper bound above 0 means at least two comma-separated entries. With one
                    ' entry or an empty string, no columns or conditions are added, but the
                    ' request is still passed to ReturnDataTableQuery below.
                    If arrMemberIds.GetUpperBound(0) > 0 Then
                        Dim arrFamily1() As String = Split(arrMemberIds(0), "|")
                        Dim arrFamily2() As String = Split(arrMemberIds(1), "|")
                        Dim strMasterCustId As String = arrFamily1(0)
                        Dim intSubCustId As Integer = CInt(arrFamily1(1))
                        Dim strMasterCustId2 As String = arrFamily2(0)
                        Dim intSubCustId2 As Integer = CInt(arrFamily2(1))

                        With oSelectRequest
                            .AddColumn("Top 1 1")
                            .AddTable("CUS_RELATIONSHIP CR")
                            .AddTable("CUSTOMER CUS")
                            ' CRA and CRB are the same family record's relationship rows, joined
                            ' on its ids, type and reciprocal code. Each is matched to one of the
                            ' two given members.
                            .AddTable("CUS_RELATIONSHIP CRA")
                            .AddTable("CUS_RELATIONSHIP CRB")
                            .AddCondition("CR.MASTER_CUSTOMER_ID = CUS.MASTER_CUSTOMER_ID")
                            .AddCondition("CR.SUB_CUSTOMER_ID = CUS.SUB_CUSTOMER_ID")
                            .AddCondition("CR.RELATIONSHIP_TYPE = CRA.RELATIONSHIP_TYPE")
                            .AddCondition("CR.RELATIONSHIP_TYPE = CRB.RELATIONSHIP_TYPE")
                            .AddCondition("CR.RECIPROCAL_CODE = CRA.RECIPROCAL_CODE")
                            .AddCondition("CR.RECIPROCAL_CODE = CRB.RECIPROCAL_CODE")
                            .AddCondition("CR.MASTER_CUSTOMER_ID = CRA.MASTER_CUSTOMER_ID")
                            .AddCondition("CR.MASTER_CUSTOMER_ID = CRB.MASTER_CUSTOMER_ID")
                            .AddCondition("CR.SUB_CUSTOMER_ID = CRA.SUB_CUSTOMER_ID")
                            .AddCondition("CR.SUB_CUSTOMER_ID = CRB.SUB_CUSTOMER_ID")
                            .AddCondition("CUS.CUSTOMER_STATUS_CODE = 'ACTIVE'")
                            .AddCondition("CUS.FAMILY_FLAG = 'Y'")
                            .AddCondition("CR.RELATIONSHIP_TYPE = 'Family'")
                            .AddCondition("CR.RECIPROCAL_CODE = 'Family Member'")
                            .AddCondition("CRA.RELATED_MASTER_CUSTOMER_ID = " & QuoteString(strMasterCustId))
                            .AddCondition("CRA.RELATED_SUB_CUSTOMER_ID =" & intSubCustId.ToString)
                            .AddCondition("CRB.RELATED_MASTER_CUSTOMER_ID = " & QuoteString(strMasterCustId2))
                            .AddCondition("CRB.RELATED_SUB_CUSTOMER_ID =" & intSubCustId2.ToString)
                        End With

                    End If
                End If
                dsFamilyCheck = ReturnDataTableQuery(oSelectRequest)
                If dsFamilyCheck IsNot Nothing AndAlso
                   dsFamilyCheck.Tables(0).Rows.Count > 0 Then
                    blnExists = True
                Else
                    blnExists = False
                End If
            Catch ex As Exception
                Throw ex
            Finally
                dsFamilyCheck = Nothing
                oSelectRequest = Nothing
            End Try
            Return blnExists
        End Function
    End Class

End Namespace
