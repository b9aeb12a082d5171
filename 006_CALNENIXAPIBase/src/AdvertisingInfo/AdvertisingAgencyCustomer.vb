' Extends the generated agency-customer record with customer and address validation, agency
' inactivation, and contract override propagation. Setting the customer ids re-checks that the
' customer is active and picks or checks an address, raising or clearing an InvalidAddress issue.
' Setting the status to INACTIVE prompts the user through an issue. If confirmed, it sets
' _InactivateAdvertisingAgency, and GetCommands later appends the update requests built by
' GetOtherCommands, which detach the agency from relationships, advertiser customers,
' advertisements, orders and contracts. CanDelete combines in-memory collections with several
' table lookups to decide whether the agency is still referenced.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.Core
Imports CALNENIX.API.Generated.AdvertisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Common.Functions
Imports Milerel.DataServices.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Namespace AdvertisingInfo

<Serializable()> Public Class AdvertisingAgencyCustomer
    Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingAgencyCustomer
#Region "Serialization support"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Property Overrides"

    Public Overrides Property MasterCustomerId() As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(ByVal value As String)
            ' Writing through Me.SubCustomerId resets the sub id with its override. Because the
            ' new value is 0, that setter skips validation, so ValidateAgencyCustomer below runs
            ' exactly once per master id change.
            MyBase.MasterCustomerId = value

            'Reset SubCustomerId as its a dependent on MasterCustomerId
            Me.SubCustomerId = 0
            ValidateAgencyCustomer()

        End Set
    End Property

    Public Overrides Property SubCustomerId() As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(ByVal value As Integer)
            MyBase.SubCustomerId = value
            ' Validation waits until both parts of the key are present. For example, master "X"
            ' with sub 0 does nothing, while sub 1 validates the customer.
            If Me.MasterCustomerId.Length > 0 AndAlso Me.SubCustomerId > 0 Then
                ValidateAgencyCustomer()
            End If
        End Set
    End Property

    Public Overrides Property CustomerAddressId() As Long
        Get
            Return MyBase.CustomerAddressId
        End Get
        Set(ByVal value As Long)
            MyBase.CustomerAddressId = value
            ' Passing True tells the address check that the id came from the user. An id of 0
            ' still falls back to the customer's primary address.
            ValidateAndSetAddressInfo(True)
        End Set
    End Property

    Public Overrides Property AgencyStatusCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.AgencyStatusCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            Dim blnInactivateStatus As Boolean = False
            Dim blnIsAgencyCustomerExistsAsBilltoCustomer As Boolean = False
            ' The old code string is kept so that InactivatingAdvertisingAgency can restore it if
            ' the user leaves the prompt unanswered.
            Dim strOldValue As String = MyBase.AgencyStatusCodeString
            MyBase.AgencyStatusCode = value
            blnIsAgencyCustomerExistsAsBilltoCustomer = IsAgencyCustomerExistsAsBilltoCustomer()

            ' The issue is raised only when moving to INACTIVE while the agency is still the
            ' bill-to customer on an active, unexpired contract. In that case no inactivation
            ' requests are scheduled.
            blnInactivateStatus = StringsEqual(Me.AgencyStatusCodeString, "INACTIVE") AndAlso blnIsAgencyCustomerExistsAsBilltoCustomer
            InvalidAgencyStatusIssue.Assert(blnInactivateStatus, Me)

            ' The pending flag is reset on every status change, so a later change away from
            ' INACTIVE cancels any earlier scheduled inactivation before GetCommands runs.
            _InactivateAdvertisingAgency = False
            If Not blnIsAgencyCustomerExistsAsBilltoCustomer Then
                If StringsEqual(Me.AgencyStatusCodeString, "INACTIVE") Then

                    '' If Agency Customer not exists as Bill to Customer and Setting the status to INACTIVE. It 
                    '' starts the inactivation process of Primary advertisement agency field from the corresponding
                    '' another object(ADV_CUSTOMER, CUS_RELATIONSHIP, ADV_ADVERTISEMENT, ADV_Contract table) in
                    '' GetCommands function
                    _InactivateAdvertisingAgency = InactivatingAdvertisingAgency(strOldValue)
                End If
            End If

            '' Sets the New AgencyStatusDate as the ServerDate
            Me.ReadOnly("AgencyStatusDate") = False
            ' AgencyStatusDate is normally read-only, so it is unlocked just long enough to stamp
            ' the server time. The stamp happens even when the status was reverted by the prompt.
            Me.AgencyStatusDate = [Global].App.ServerDateTime
            Me.ReadOnly("AgencyStatusDate") = True
        End Set
    End Property

    Public Overrides Property OverrideAgencyDiscountPercent() As Decimal
        Get
            Return MyBase.OverrideAgencyDiscountPercent
        End Get
        Set(ByVal value As Decimal)
            Dim issue As IIssue
            ' The previous value is kept so that it can be restored when the confirmation issue is
            ' raised but not yet answered.
            Dim decOldValue As Decimal = MyBase.OverrideAgencyDiscountPercent

            MyBase.OverrideAgencyDiscountPercent = value
            OverrideAgencyDiscountPercentIssue.Assert(True, Me)

            'Change contract's OverrideAgencyDiscountPercent same as OverrideAgencyDiscountPercent
            issue = Me.ValidationIssues(OverrideAgencyDiscountPercentIssue.GetKey(Me))
            ' If the value is 10 and is set to 15: with no answer it goes back to 10; an answer of
            ' Yes keeps 15 and copies it to every contract; any other answer keeps 15 on this
            ' record only. The issue is removed in all three cases so it is asked afresh next
            ' time.
            If Not issue Is Nothing Then
                If issue.Responded Then
                    If issue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                        For Each contAdvContract As CALNENIX.API.AdvertisingInfo.IAdvertisingContract In Me.Contracts
                            contAdvContract.OverrideAgencyDiscountPercent = Me.OverrideAgencyDiscountPercent
                        Next
                    End If
                Else
                    MyBase.OverrideAgencyDiscountPercent = decOldValue
                End If

                Me.ValidationIssues.Remove(issue)
            End If
        End Set
    End Property

    Public Overrides Property OverrideAgencyCommissionPercent() As Decimal
        Get
            Return MyBase.OverrideAgencyCommissionPercent
        End Get
        Set(ByVal value As Decimal)
            Dim issue As IIssue
            ' The same confirm, revert or propagate pattern as the discount override applies, here
            ' copying the commission percent to each contract on Yes.
            Dim decOldValue As Decimal = MyBase.OverrideAgencyCommissionPercent

            MyBase.OverrideAgencyCommissionPercent = value
            OverrideAgencyCommissionPercentIssue.Assert(True, Me)

            'Change contract's OverrideAgencyCommissionPercent same as OverrideAgencyCommissionPercent
            issue = Me.ValidationIssues(OverrideAgencyCommissionPercentIssue.GetKey(Me))
            If Not issue Is Nothing Then
                If issue.Responded Then
                    If issue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                        For Each contAdvContract As CALNENIX.API.AdvertisingInfo.IAdvertisingContract In Me.Contracts
                            contAdvContract.OverrideAgencyCommissionPercent = Me.OverrideAgencyCommissionPercent
                        Next
                    End If
                Else
                    MyBase.OverrideAgencyCommissionPercent = decOldValue
                End If

                Me.ValidationIssues.Remove(issue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdAgencyAdvertisers() As ICustomers
        Get
            Dim objKeys As Collections.Specialized.ListDictionary = Nothing

            ' The list is built once and cached in _AdAgencyAdvertisers. If CustomerRelationships
            ' is Nothing, Nothing is returned. Relationship changes made after the first read are
            ' not reflected.
            If _AdAgencyAdvertisers Is Nothing AndAlso Not Me.CustomerRelationships Is Nothing Then
                _AdAgencyAdvertisers = Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "Customers")
                For Each relAgency As CALNENIX.API.CustomerInfo.ICustomerRelationship In Me.CustomerRelationships
                    ' Only Advertising relationships with code Agency or Primary Adv Agency and a
                    ' loaded related customer are included.
                    If StringsEqual(relAgency.RelationshipTypeString, "Advertising") _
                        AndAlso StringInArr(relAgency.RelationshipCodeString, "Agency", "Primary Adv Agency") AndAlso Not relAgency.RelatedCustomer Is Nothing Then

                        objKeys = New Collections.Specialized.ListDictionary
                        With objKeys
                            .Add("MasterCustomerId", relAgency.RelatedCustomer.MasterCustomerId)
                            .Add("SubCustomerId", CInt(relAgency.RelatedCustomer.SubCustomerId))
                        End With

                        ' Customers are de-duplicated on master and sub id, so a customer linked
                        ' by both relationship codes appears once.
                        If Me._AdAgencyAdvertisers.FindObject(objKeys) Is Nothing Then
                            _AdAgencyAdvertisers.Add(relAgency.RelatedCustomer)
                        End If
                        objKeys = Nothing

                    End If
                Next
            End If

            Return _AdAgencyAdvertisers
        End Get

    End Property

    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            ' The detail check runs before the base check, so CannotDeleteIssue is asserted
            ' whenever the agency is referenced, even when the base class already forbids
            ' deletion.
            Dim blnIsDetailExists As Boolean = Me.IsDetailsExist()
            Dim blnCanDelete As Boolean = MyBase.CanDelete AndAlso Not blnIsDetailExists

            CannotDeleteIssue.Assert(blnIsDetailExists, Me)
            Return blnCanDelete
        End Get
    End Property

    Public Overrides ReadOnly Property AddressLabel() As String
        Get
            Dim objAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Dim objKeys As Collections.Specialized.ListDictionary
            Dim strAddressLabel As String = String.Empty

            objKeys = New Collections.Specialized.ListDictionary
            objKeys.Add("CustomerAddressId", Me.CustomerAddressId)
            objKeys.Add("AddressTypeCode", Me.AddressTypeCodeString)
            ' The address detail is matched on both the address id and the type code. The label
            ' stays empty when no detail matches.
            objAddressDetail = CType(Me.CustomerInfo.AddressDetails.FindObject(objKeys), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            If Not objAddressDetail Is Nothing Then _
                strAddressLabel = objAddressDetail.AddressLabel

            Return strAddressLabel
        End Get
    End Property
#End Region

#Region "Methods"

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        '' Check the selected agency customer is active
        ValidateAgencyCustomer()
        SetReadOnlyFields(True)
    End Sub

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' After a fill only the field states are set; no address check runs here.
        SetReadOnlyFields(True)
    End Sub

    Public Overrides Function GetCommands() As IRequestSet
        Dim objRequests As IRequestSet
        Dim ojbAdvertAgencyRequests As IRequestSet
        objRequests = MyBase.GetCommands()

        ' The flag is set only by a confirmed inactivation in the AgencyStatusCode setter. It is
        ' reset after use, so a second GetCommands call does not repeat the detach updates.
        If _InactivateAdvertisingAgency Then
            ojbAdvertAgencyRequests = GetOtherCommands()

            'Get commands to create, update, or delete
            If Not ojbAdvertAgencyRequests Is Nothing AndAlso ojbAdvertAgencyRequests.Count > 0 Then
                objRequests.Add(ojbAdvertAgencyRequests)
            End If
            _InactivateAdvertisingAgency = False
        End If
        Return objRequests
    End Function

#End Region

#Region "Private Methods"
    Private Sub SetReadOnlyFields(ByVal boolReadonly As Boolean)
        Me.ReadOnly("AgencyStatusDate") = boolReadonly
        ' AddressTypeCode becomes required only once an address id is set. An id of 0 leaves it
        ' optional.
        Me.Required("AddressTypeCode") = (Me.CustomerAddressId > 0)

    End Sub
    Private Sub ValidateAgencyCustomer()

        Dim blnValidAgencyCustomer As Boolean = False

        ''  Check the customer status
        blnValidAgencyCustomer = Not Me.CustomerInfo Is Nothing AndAlso Me.CustomerInfo.IsCustomerActive
        InvalidAgencyCustomerStatusIssue.Assert(Not blnValidAgencyCustomer, Me)
        If blnValidAgencyCustomer Then
            ValidateAndSetAddressInfo(False)
        End If

    End Sub

    Private Sub ValidateAndSetAddressInfo(ByVal AddressManuallyChanged As Boolean)
        Dim boolCustomerAddressNotAvailable As Boolean
        Dim arrAddress() As CALNENIX.API.Core.IBusinessObject
        Dim strAddressStatusCode As String = String.Empty
        Dim strIssueKey As String = String.Empty
        Dim objCustAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Nothing
        Dim blnAddressExists As Boolean

        '' If AddressManuallyChanged, then AddressId should not be zero (set from the screen)
        '' else if AddressId=0 should get Customer's Primary Address
        If Me.CustomerAddressId <> 0 AndAlso AddressManuallyChanged Then
            '' Customer Address can be changed manually
            arrAddress = Me.CustomerInfo.GetAddressDetailArray(Me.CustomerAddressId)
            If Not arrAddress Is Nothing AndAlso arrAddress.Length <> 0 Then
                ''Find the address details object with that added Address Type Code
                blnAddressExists = True
                objCustAddressDetail = Me.CustomerInfo.GetAddressDetail(arrAddress, Me.AddressTypeCodeString)
                ''Address found for the selected address type code
                If Not objCustAddressDetail Is Nothing Then
                    strAddressStatusCode = objCustAddressDetail.AddressStatusCodeString
                Else
                    ''Address not found for the selected address type code
                    boolCustomerAddressNotAvailable = True
                End If
            Else
                ''No address found
                boolCustomerAddressNotAvailable = True
            End If
        Else
            If Me.CustomerInfo.PrimaryAddress Is Nothing Then
                boolCustomerAddressNotAvailable = True
            Else
                '' When Customer Address Id set to Zero (LostFocus of Customer Selection control)
                '' Setting the primary order address
                MyBase.AddressTypeCode.Code = Me.CustomerInfo.PrimaryAddress.AddressTypeCodeString
                ' The base members are written directly because the CustomerAddressId override
                ' would call this method again with AddressManuallyChanged set to True.
                MyBase.CustomerAddressId = Me.CustomerInfo.PrimaryAddress.CustomerAddressId

                '' Getting Address Validity 
                strAddressStatusCode = Me.CustomerInfo.PrimaryAddress.AddressStatusCodeString
            End If
        End If

        '' Check the Address 
        If boolCustomerAddressNotAvailable OrElse StringsEqual(strAddressStatusCode, "BAD") Then
            If blnAddressExists Then
                Me.ValidationIssues.Add(New CALNENIX.API.Base.CustomerInfo.InvalidAddress(Me, String.Format("Address not found for selected AddressTypeCode:{0}", Me.AddressTypeCodeString)))
            Else
                Me.ValidationIssues.Add(New CALNENIX.API.Base.CustomerInfo.InvalidAddress(Me, "Address not found or the selected address is not deliverable"))
            End If
        Else
            strIssueKey = CALNENIX.API.Base.CustomerInfo.InvalidAddress.GetKey(Me)
            If Me.ValidationIssues.Contains(strIssueKey) Then
                Me.ValidationIssues.Remove(strIssueKey)
            End If
        End If
    End Sub

    Private Function IsAgencyCustomerExistsAsBilltoCustomer() As Boolean
        Dim blnIsAgencyExist As Boolean = False
        Dim rqSelect As New SelectRequest
        Dim dataSet As DataSet = Nothing

        With rqSelect
            ' This counts the agency as bill-to when at least one ADV_CONTRACT row names it as
            ' bill-to customer, has status ACTIVE, and expires today or later or has no expiration
            ' date.
            .AddColumn("contract_id")
            .AddTable("ADV_CONTRACT", "")
            .AddCondition("BILL_MAST_CUST_ID = " & QuoteString(Me.MasterCustomerId))
            .AddCondition("BILL_SUB_CUST_ID = " & Me.SubCustomerId)
            .AddCondition(" CONTRACT_STATUS_CODE = 'ACTIVE'")
            ' The server date is formatted invariantly and quoted, so the comparison text does not
            ' depend on the client's culture.
            .AddCondition(" (EXPIRATION_DATE >= " & QuoteString(Functions.InvariantDateFormat([Global].App.ServerDateTime.Date)) + " OR EXPIRATION_DATE IS NULL)")
        End With

        dataSet = AdvertisingCommon.ReturnDataTableQuery(rqSelect)

        'Determine if there is any row exists in dataset
        If Not dataSet Is Nothing AndAlso dataSet.Tables.Count > 0 AndAlso dataSet.Tables(0).Rows.Count > 0 Then
            blnIsAgencyExist = True
        End If
        Return blnIsAgencyExist
    End Function

    Private Function InactivatingAdvertisingAgency(ByVal strAgencyStatusCode As String) As Boolean
        Dim blnReturnCode As Boolean = False
        Dim objIssue As IIssue

        ' The issue is asserted unconditionally and read back. A Yes answer schedules the detach.
        ' No answer reverts the status to the old code by looking it up in the code list. Any
        ' other answer keeps INACTIVE without scheduling anything. A missing issue returns False.
        InactiveAgencyStatusIssue.Assert(True, Me)
        objIssue = Me.ValidationIssues(InactiveAgencyStatusIssue.GetKey(Me))
        If Not objIssue Is Nothing Then
            If objIssue.Responded Then
                '' If user processed with inactivation of agency status
                If objIssue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                    blnReturnCode = True
                End If
            Else
                '' If user abort the process, Set the AgecnyStatus Code to its old value
                MyBase.AgencyStatusCode = MyBase.AgencyStatusCode.List(strAgencyStatusCode).ToCodeObject
            End If
            Me.ValidationIssues.Remove(objIssue)
        End If
        Return blnReturnCode
    End Function

    Private Function IsDetailsExist() As Boolean
        Dim blnIsDetailExists As Boolean = False

        '' If Contracts exists with currect agency OR Advertisement exists with the current agency 
        If (Me.Contracts.Count > 0 OrElse Me.Advertisements.Count > 0) OrElse _
           (IsPrimaryAgencyforAdvertiserCustomerExists() OrElse _
             IsAgencyCustomerExistsInOrderMaster() OrElse IsAgencyCustomerExistsInInsertionOrder()) Then
            blnIsDetailExists = True
        End If

        Return blnIsDetailExists
    End Function

    Private Function IsPrimaryAgencyforAdvertiserCustomerExists() As Boolean
        Dim blnIsPrimaryAgencyExists As Boolean = False
        Dim hshKey As New System.Collections.Hashtable()

        hshKey.Add("PRIMARY_AGENCY_MAST_CUST_ID", Me.MasterCustomerId())
        hshKey.Add("PRIMARY_AGENCY_SUB_CUST_ID", Me.SubCustomerId())
        ' Each hashtable entry is a column and the value it must equal. Any matching ADV_CUSTOMER
        ' row means some advertiser names this agency as its primary agency.
        blnIsPrimaryAgencyExists = AdvertisingCommon.IsRecordExist("ADV_CUSTOMER", hshKey, Nothing)
        Return blnIsPrimaryAgencyExists
    End Function

    Private Function IsAgencyCustomerExistsInOrderMaster() As Boolean
        Dim blnIsAgencyExists As Boolean = False
        Dim hshKey As New System.Collections.Hashtable()

        hshKey.Add("ADV_AGENCY_MAST_CUST_ID", Me.MasterCustomerId())
        hshKey.Add("ADV_AGENCY_SUB_CUST_ID", Me.SubCustomerId())
        blnIsAgencyExists = AdvertisingCommon.IsRecordExist("ORDER_MASTER", hshKey, Nothing)
        Return blnIsAgencyExists
    End Function

    Private Function IsAgencyCustomerExistsInInsertionOrder() As Boolean
        Dim blnIsAgencyExists As Boolean = False
        Dim hshKey As New System.Collections.Hashtable()

        hshKey.Add("ADV_AGENCY_MAST_CUST_ID", Me.MasterCustomerId())
        hshKey.Add("ADV_AGENCY_SUB_CUST_ID", Me.SubCustomerId())
        ' Only detail rows linked to the ADV subsystem count as insertion orders for this agency.
        hshKey.Add("LINKED_PRODUCT_SUBSYSTEM", "ADV")
        blnIsAgencyExists = AdvertisingCommon.IsRecordExist("ORDER_ADV_DETAIL", hshKey, Nothing)
        Return blnIsAgencyExists
    End Function

    Private Function GetOtherCommands() As IRequestSet
        Dim objRequestSet As CALNENIX.Interfaces.IRequestSet
        Dim ojbAdvertAgencyRequests As IRequestSet = Nothing
        Dim objRequest As CALNENIX.Interfaces.IRequest = Nothing
        objRequestSet = New RequestSet

        ' The order of requests matters if the set runs them in sequence. The Order_Master update
        ' finds its rows through Adv_Contract.AGENCY_MAST_CUST_ID, so it must come before the
        ' ADV_CONTRACT update that sets those columns to NULL.
        objRequest = GetUpdateRelationshipCommand()
        If Not objRequest Is Nothing Then
            objRequestSet.Add(objRequest)
        End If

        objRequest = GetUpdateAdvCustomerCommand()
        If Not objRequest Is Nothing Then
            objRequestSet.Add(objRequest)
        End If

        objRequest = GetUpdateAdvAdvertisementCommand()
        If Not objRequest Is Nothing Then
            objRequestSet.Add(objRequest)
        End If

        objRequest = GetUpdateOrderMasterCommand()
        If Not objRequest Is Nothing Then
            objRequestSet.Add(objRequest)
        End If

        objRequest = GetUpdateAdvContractCommand()
        If Not objRequest Is Nothing Then
            objRequestSet.Add(objRequest)
        End If

        Return objRequestSet
    End Function

    Private Function GetUpdateRelationshipCommand() As CALNENIX.Interfaces.IRequest
        Dim down As New UpdateRequest()

        down.TableName = "CUS_RELATIONSHIP"
        ' Column values are passed as SQL text, which is why the date is wrapped by QuoteString
        ' here while NULL and 0 are passed bare in the other updates.
        down.AddColumn("END_DATE", QuoteString(InvariantDateFormat([Global].App.ServerDateTime.Date)))
        down.AddCondition("RELATIONSHIP_TYPE='Advertising' AND ( RELATIONSHIP_CODE in ('Advertiser', 'Primary Adv Agency', 'Agency') " & _
                                                                "OR RECIPROCAL_CODE in ('Advertiser', 'Primary Adv Agency', 'Agency')) ")
        ' Relationships are ended, not deleted, on either side of the link. Single quotes in the
        ' master id are doubled so the id stays inside its string literal.
        down.AddCondition(String.Format("((MASTER_CUSTOMER_ID='{0}' AND SUB_CUSTOMER_ID={1}) OR (RELATED_MASTER_CUSTOMER_ID='{0}' AND " & _
                                        "RELATED_SUB_CUSTOMER_ID={1}))", Replace(Me.MasterCustomerId, "'", "''"), Me.SubCustomerId))

        Return down
    End Function

    Private Function GetUpdateAdvCustomerCommand() As CALNENIX.Interfaces.IRequest
        Dim down As New UpdateRequest()
        down.TableName = "ADV_CUSTOMER"
        down.AddColumn("PRIMARY_AGENCY_MAST_CUST_ID", "NULL")
        down.AddColumn("PRIMARY_AGENCY_SUB_CUST_ID", "0")
        ' Advertisers that had this agency as primary are left with a NULL master id and a sub id
        ' of 0.
        down.AddCondition(String.Format("(PRIMARY_AGENCY_MAST_CUST_ID='{0}' AND PRIMARY_AGENCY_SUB_CUST_ID={1})", Replace(Me.MasterCustomerId, "'", "''"), Me.SubCustomerId))

        Return down
    End Function

    Private Function GetUpdateAdvAdvertisementCommand() As CALNENIX.Interfaces.IRequest
        Dim down As New UpdateRequest()
        down.TableName = "ADV_ADVERTISEMENT"
        down.AddColumn("AGENCY_MAST_CUST_ID", "NULL")
        down.AddColumn("AGENCY_SUB_CUST_ID", "0")
        down.AddCondition(String.Format("(AGENCY_MAST_CUST_ID='{0}' AND AGENCY_SUB_CUST_ID={1})", Replace(Me.MasterCustomerId, "'", "''"), Me.SubCustomerId))

        Return down
    End Function

    Private Function GetUpdateAdvContractCommand() As CALNENIX.Interfaces.IRequest
        Dim down As New UpdateRequest()
        down.TableName = "ADV_CONTRACT"
        down.AddColumn("AGENCY_MAST_CUST_ID", "NULL")
        down.AddColumn("AGENCY_SUB_CUST_ID", "0")
        down.AddCondition(String.Format("(AGENCY_MAST_CUST_ID='{0}' AND AGENCY_SUB_CUST_ID={1})", Replace(Me.MasterCustomerId, "'", "''"), Me.SubCustomerId))

        Return down
    End Function

    Private Function GetUpdateOrderMasterCommand() As IRequest
        Dim sql As New System.Text.StringBuilder

        Dim request As SimpleRequest = Nothing
        With sql
            .Append("Update Order_Master ")
            ' Orders are detached through their contract. Only orders whose ADV_CONTRACT_ID points
            ' at a contract held by this agency are cleared.
            .Append(" Set Order_Master.ADV_AGENCY_MAST_CUST_ID = Null, Order_Master.ADV_AGENCY_SUB_CUST_ID = 0 ")
            .Append(" From" & vbTab & "Order_Master, Adv_Contract ")
            .Append(" Where Order_Master.ADV_CONTRACT_ID = Adv_Contract.CONTRACT_ID ")
            .Append(" And Adv_Contract.AGENCY_MAST_CUST_ID ='")
            .Append(Replace(Me.MasterCustomerId, "'", "''"))
            .Append("' And Adv_Contract.AGENCY_SUB_CUST_ID = ")
            .Append(Me.SubCustomerId)
        End With
        request = New SimpleRequest("UpdateOrderMaster", sql.ToString, Nothing)
        Return request
    End Function


#End Region

#Region "Members"
    ''' <summary>
    ''' Lazily filled by AdAgencyAdvertisers and never reset afterwards.
    ''' </summary>
    Private _AdAgencyAdvertisers As ICustomers = Nothing
    ''' <summary>
    ''' Set by the AgencyStatusCode setter after a confirmed inactivation and cleared by GetCommands
    ''' once the detach requests have been added.
    ''' </summary>
    Private _InactivateAdvertisingAgency As Boolean = False
#End Region
End Class
End Namespace
