Imports CALNENIX.API.Base.Common.Querying
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces

Namespace CustomerInfo
    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

        ''' <summary>
        ''' This function handles the Customer master object which will intercept some special 
        ''' griff delete commands. It calls the base class GetCommands() to get the griff command and
        ''' adds other necessary delete commands
        ''' </summary>
        ''' <returns>IRequestSet object</returns>
        ''' <remarks>Needed the master object command handler listening to the children objects is because
        ''' if a user deletes an address in a sub-customer for multiple sub customers, each deletion has to
        ''' be sent in one transaction.</remarks>
        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
            Dim oRequestSet As New CALNENIX.DataAccess.RequestSet
            Dim CommandAdded As Boolean = False
            Dim oRequest As CALNENIX.Interfaces.IRequest
            Dim oRequestset1 As CALNENIX.Interfaces.IRequestSet
            ' When the save is skipped, an empty set is returned and no commands from this object
            ' or its children are queued.
            If SkipSave Then Return oRequestSet

            ' The customer's own insert, update or delete is queued ahead of all child commands.
            Select Case ObjectState
                Case CALNENIX.Enumerations.BusinessObjectState.NewObject
                    oRequestSet.Add(GetInsertCommand())
                Case CALNENIX.Enumerations.BusinessObjectState.Modified
                    oRequestSet.Add(GetUpdateCommand())
                    If UpdateSubCustomerStatusCodeFlag Then oRequestSet.Add(GetUpdateCommandForRelatedRecords())

                    'Bug# 64618 - Update the primary family contact address
                    If Not String.IsNullOrEmpty(PrimaryFamilyContactCaption) Then
                        ' Returns Nothing when no family member rows are loaded. After queuing,
                        ' the cached family member table and lists are dropped so a later save
                        ' does not resend the same rows.
                        _UpdatePrimaryFamilyContact = GetUpdateCommandForPrimaryFamilyContact()
                        If Not _UpdatePrimaryFamilyContact Is Nothing Then
                            oRequestSet.Add(_UpdatePrimaryFamilyContact)
                            _UpdatePrimaryFamilyContact = Nothing
                            _AllFamilyMembers = Nothing
                            _AllFamilyMembersList = Nothing
                            _AllFamilyMembersData = Nothing
                        End If
                    End If
                Case CALNENIX.Enumerations.BusinessObjectState.ToBeDeleted
                    oRequestSet.Add(GetDeleteCommand())
            End Select

            Dim ckey As String
            ' Address child commands are queued before every other child, whatever order
            ' Children.Keys returns.
            CommandAdded = Children.ContainsKey("Addresses")
            If CommandAdded Then
                oRequestset1 = Children("Addresses").GetCommands()
                oRequestSet.Add(oRequestset1)
            End If
            For Each ckey In Children.Keys
                If Not ckey = "Addresses" Then
                    oRequestSet.Add(Children.Item(ckey).GetCommands())
                End If
            Next
            ' The address and relationship deletes are queued after all child commands in the same
            ' set, so they succeed or fail with the rest of the save.
            If _AddressIdString <> "" AndAlso _AddressTypeString <> "" Then
                oRequest = GetDeleteCommandsForAddress()
                If Not oRequest Is Nothing Then oRequestSet.Add(oRequest)
            End If

            If ReciprocalIDs <> "" Then
                oRequest = GetDeleteCommandsForReciprocalRelationships()
                If Not oRequest Is Nothing Then oRequestSet.Add(oRequest)
            End If

            ' The primary search group and contact address request sets are one-shot. They are
            ' cleared once queued so a repeated GetCommands call does not add them twice.
            If Not _UpdatePrimarySearchGroup Is Nothing Then
                oRequestSet.Add(_UpdatePrimarySearchGroup)
                _UpdatePrimarySearchGroup = Nothing
            End If

            If Not _UpdatePrimaryContactAddress Is Nothing Then
                oRequestSet.Add(_UpdatePrimaryContactAddress)
                _UpdatePrimaryContactAddress = Nothing
            End If

            ' Prospect conversion requests go into the same set as the customer insert so the
            ' whole package is atomic.
            If AdditionalRequestCommand.Length > 0 Then
                GetRequestsForPropectConversion(oRequestSet)
            End If
            ' The cart currency update is the last request in the set.
            If CheckIfCurrencyChanged() Then oRequestSet.Add(GetUpdateCommandForShoppingCartItems)
            Return oRequestSet

        End Function


        Private Function CheckIfCurrencyChanged() As Boolean
            ' Only a modified row with a non-empty currency that differs from the original value
            ' counts. Clearing the currency never triggers the cart update.
            Return SourceRow.RowState = DataRowState.Modified AndAlso
                            Not String.IsNullOrEmpty(CurrencyCodeString) AndAlso
                            CurrencyCodeString <> GetOriginalPropertyValue("CurrencyCode")
        End Function

        Private Function GetUpdateCommandForShoppingCartItems() As CALNENIX.Interfaces.IRequest
            Dim oUpdateRequest As New UpdateRequest
            With oUpdateRequest
                .TableName = "WEB_SHOPPING_CART_ITEM"
                .AddColumn("PREFERRED_CURRENCY_CODE", QuoteString(CurrencyCodeString))
                .AddColumn("modoper", QuoteString(AddModOperatorAlias))
                .AddColumn("moddate", QuoteString(Functions.InvariantDateFormat([Global].App.ServerDateTime)))
                ' Only master-level cart rows (sub_customer_id = 0) for this master id get the new
                ' currency.
                .AddCondition("master_customer_id=" & QuoteString(MasterCustomerId))
                .AddCondition("sub_customer_id = 0")
            End With
            Return oUpdateRequest
        End Function

        ''' <summary>
        ''' This function is needed in case if in the CRM system a master customer status has been 
        ''' updated. We need this function to update the corresponding sub customers in the sub_customer table
        ''' </summary>
        ''' <returns>Request object</returns>
        ''' <remarks>This function is needed in case if in the CRM system a master customer status has been 
        ''' updated. We need this function to update the corresponding sub customers in the sub_customer table. There 
        ''' is one problem if we follow this logic, when someone makes changes to primary contact and it is a sub, in the CRM
        ''' those changes are happening in the sub table not this master object. In that scenario we can not capture 
        ''' changes happened in the master table for a sub record here. So as part of publish I am writing a stored 
        ''' procedure, which will be called as the master object gets saved </remarks>
        Private Function GetUpdateCommandForRelatedRecords() As CALNENIX.Interfaces.IRequest
            Dim oUpdateRequest As New UpdateRequest
            With oUpdateRequest
                .TableName = "customer"
                .AddColumn("customer_status_code", QuoteString(CustomerStatusCodeString))
                .AddColumn("modoper", QuoteString(AddModOperatorAlias))
                .AddColumn("moddate", QuoteString(Functions.InvariantDateFormat([Global].App.ServerDateTime)))
                ' Copies the master's status to every sub customer row of the same master. This is
                ' queued only when UpdateSubCustomerStatusCodeFlag is set.
                .AddCondition("master_customer_id=" & QuoteString(MasterCustomerId))
                .AddCondition("sub_customer_id > 0")
            End With
            Return oUpdateRequest
        End Function

        ''' <summary>
        ''' Conversion of prospect to customer has led to the creation of another master object request command
        ''' like - if a sub customer record has to be created for a master customer. This is just like an additional
        ''' step of a master customer object create.
        ''' If the master customer and its corresponding sub customer is created successfully then we need
        ''' to call another function which creates other miscellaneous prospect records. Those are created here
        ''' the reason to put it here is for insuring the atomicity of the request package 
        ''' ( if any transaction fails then the entire package is failed)
        ''' </summary>
        ''' <remarks>
        ''' I have created another property called AdditionalRequestCommand which will be populated by the
        ''' ProspectBased override function called GetSubCustomerCommands. This property will hold all the 
        ''' prospect based request command seperated by a ';'. Create the requests based on those
        ''' commands and add it to the master object request collection
        ''' </remarks>
        Private Sub GetRequestsForPropectConversion(ByVal oRequestSet As Interfaces.IRequestSet)
            Dim oSimpleRequest As SimpleRequest = Nothing
            ' Each ';'-separated segment becomes its own request named by position. Example: "A;B"
            ' gives Prospect0 and Prospect1.
            Dim strArray() As String = AdditionalRequestCommand.Split(";")
            Dim idx As Integer

            For idx = 0 To strArray.Length - 1
                oSimpleRequest = New SimpleRequest("Prospect" & idx, strArray(idx).ToString)
                oRequestSet.Add(oSimpleRequest)
            Next
        End Sub

        Private Function GetDeleteCommandsForAddress() As CALNENIX.Interfaces.IRequest
            Dim str As String
            Dim oSimpleRequest As SimpleRequest = Nothing
            Dim strAddressArray() As String
            Dim strAddressTypeArray() As String
            Dim idx As Integer

            str = ""
            ' The two lists are split in parallel and paired by index. Example: "12:15" with
            ' "MAIN:WORK" gives (12, MAIN) and (15, WORK). DeleteCustomerAddress always appends to
            ' both together, which keeps the counts equal.
            strAddressArray = _AddressIdString.Split(":")
            strAddressTypeArray = _AddressTypeString.Split(":")

            For idx = 0 To strAddressArray.Length - 1

                ' For each address, history rows go first, then detail rows, then the CUS_ADDRESS
                ' row. All statements are joined with spaces into one batch under a single
                ' request.
                If str = "" Then
                    str = ("DELETE FROM CUS_ADDRESS_HISTORY WHERE CUS_ADDRESS_ID = " & strAddressArray(idx) & " AND ADDRESS_TYPE_CODE=" & QuoteString(strAddressTypeArray(idx)) _
                                & " AND MASTER_CUSTOMER_ID = " & QuoteString(MasterCustomerId) & " AND SUB_CUSTOMER_ID = " & SubCustomerId.ToString)
                Else
                    str = (str & " DELETE FROM CUS_ADDRESS_HISTORY WHERE CUS_ADDRESS_ID = " & strAddressArray(idx) & " AND ADDRESS_TYPE_CODE=" & QuoteString(strAddressTypeArray(idx)) _
                            & " AND MASTER_CUSTOMER_ID = " & QuoteString(MasterCustomerId) & " AND SUB_CUSTOMER_ID = " & SubCustomerId.ToString)
                End If

                str = (str & " DELETE FROM CUS_ADDRESS_DETAIL WHERE CUS_ADDRESS_ID = " & strAddressArray(idx) & " AND ADDRESS_TYPE_CODE=" & QuoteString(strAddressTypeArray(idx)) _
                        & " AND MASTER_CUSTOMER_ID = " & QuoteString(MasterCustomerId) & " AND SUB_CUSTOMER_ID = " & SubCustomerId.ToString)
                ' Unlike the two deletes above, this one is not filtered by address type.
                str = (str & " DELETE FROM CUS_ADDRESS WHERE CUS_ADDRESS_ID = " & strAddressArray(idx) & " AND MASTER_CUSTOMER_ID = " _
                            & QuoteString(MasterCustomerId) & " AND SUB_CUSTOMER_ID = " & SubCustomerId.ToString)

            Next
            ' Split always returns at least one element, and the caller only gets here with
            ' non-empty strings. Clearing both strings keeps a later GetCommands call from queuing
            ' the same deletes again.
            If strAddressArray.Length > 0 Then
                oSimpleRequest = New SimpleRequest("Delete Address", str)
                _AddressIdString = ""
                _AddressTypeString = ""
            End If

            Return oSimpleRequest
        End Function

        ''' <summary>
        ''' To create a griff command for deleting reciprocal relationship as a part of deleting an address
        ''' </summary>
        ''' <returns>Request object</returns>
        ''' <remarks></remarks>
        Private Function GetDeleteCommandsForReciprocalRelationships() As CALNENIX.Interfaces.IRequest
            Dim str As String
            Dim oSimpleRequest As SimpleRequest = Nothing
            Dim strReciprocalIdArray() As String
            Dim idx As Integer

            str = ""
            ' Builds one IN list. Example: "7:9" gives "DELETE FROM CUS_RELATIONSHIP WHERE
            ' CUS_RELATIONSHIP_ID IN (7, 9) ". ReciprocalIDs is cleared after the request is
            ' built.
            strReciprocalIdArray = ReciprocalIDs.Split(":")
            For idx = 0 To strReciprocalIdArray.Length - 1
                If str = "" Then
                    str = ("DELETE FROM CUS_RELATIONSHIP WHERE CUS_RELATIONSHIP_ID IN (" + strReciprocalIdArray(idx))
                Else
                    str = (str + ", " + strReciprocalIdArray(idx))
                End If
            Next
            If strReciprocalIdArray.Length > 0 Then
                str = (str + ") ")
                oSimpleRequest = New SimpleRequest("Delete Reciprocal Relationships", str)
                ReciprocalIDs = ""
            End If
            Return oSimpleRequest
        End Function

        ''' <summary>
        ''' Creates a griff command for updating the primary family contact address
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetUpdateCommandForPrimaryFamilyContact() As CALNENIX.Interfaces.IRequestSet
            Dim oUpdateRequest As UpdateRequest
            Dim oRequestSet As CALNENIX.DataAccess.RequestSet = Nothing
            If Not _AllFamilyMembers Is Nothing AndAlso
                _AllFamilyMembers.Rows.Count > 0 Then
                oRequestSet = New CALNENIX.DataAccess.RequestSet
                For Each row As DataRow In _AllFamilyMembers.Rows
                    ' Only rows marked Modified produce an update; unchanged family members are
                    ' skipped.
                    If row.RowState = DataRowState.Modified Then
                        oUpdateRequest = New UpdateRequest
                        With oUpdateRequest
                            .TableName = "Customer"
                            ' An empty primary contact master id clears both contact columns to
                            ' SQL NULL. Otherwise both are written, with the sub id left unquoted
                            ' as a number.
                            If String.IsNullOrEmpty(row("Primary_Family_Contact_Mast_Cust_Id").ToString()) Then
                                .AddColumn("Primary_Family_Contact_Mast_Cust_Id", "Null")
                                .AddColumn("Primary_Family_Contact_Sub_Cust_Id", "Null")
                            Else
                                .AddColumn("Primary_Family_Contact_Mast_Cust_Id", QuoteString(row("Primary_Family_Contact_Mast_Cust_Id")))
                                .AddColumn("Primary_Family_Contact_Sub_Cust_Id", row("Primary_Family_Contact_Sub_Cust_Id"))
                            End If
                            .AddColumn("modoper", QuoteString(AddModOperatorAlias))
                            .AddColumn("moddate", QuoteString(Functions.InvariantDateFormat([Global].App.ServerDateTime)))
                            .AddCondition(String.Format("Master_Customer_Id ='{0}' and Sub_Customer_Id = {1}", row("Master_Customer_Id"), row("Sub_Customer_Id")))
                        End With
                        oRequestSet.Add(oUpdateRequest)
                    End If
                Next
            End If
            Return oRequestSet
        End Function


        ''' <summary>
        ''' This will create a delete cus address and cus address detail history record for every address record tied with a customer
        ''' There was a problem with the cus address rule, when multiple language sub customer created where the releationship record 
        ''' is mapped to the addresses created for the LANG, if we keep creating and deleting the address for the LANG, we will have 2 
        ''' addresses for the LANG created but we had mapped the delete address ids to the first address and that one gets deleted when 
        ''' we create the 2nd address for the LANG. Now since the first address is already deleted we would have broken link with the address
        ''' and relationship record. So as a solution each cus address id which will be marked for delete needs to be added to this 
        ''' collection. On the customer commit level each of the address id will have a delete corrosponding history record. As an upgrade
        ''' we need to create delete records for all the existing deleted addresses with a delete datestamp.
        ''' </summary>
        Public Overrides Function DeleteCustomerAddress(ByVal CusAddressId As Long, ByVal AddressType As String) As Boolean
            Dim CustomerAddressDetailToDelete As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Dim key As System.Collections.Specialized.ListDictionary
            Dim AddressToDeleted As Boolean = False

            key = New System.Collections.Specialized.ListDictionary
            With key
                .Add("CustomerAddressId", CusAddressId)
                .Add("AddressTypeCode", AddressType)
            End With

            ' Find the requested object in the collection
            CustomerAddressDetailToDelete = CType(AddressDetails.FindObject(key), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)

            ' Delete the object from the collection
            If Not CustomerAddressDetailToDelete Is Nothing Then
                ' The detail stays in AddressDetails. Its id and type are only recorded here, and
                ' the rows are deleted by SQL during GetCommands.
                If IsDeleteAddressValid(CustomerAddressDetailToDelete) Then
                    If _AddressIdString = "" Then
                        _AddressIdString = CusAddressId.ToString
                    Else
                        _AddressIdString = _AddressIdString & ":" & CusAddressId.ToString
                    End If
                    If _AddressTypeString = "" Then
                        _AddressTypeString = AddressType
                    Else
                        _AddressTypeString = _AddressTypeString & ":" & AddressType
                    End If

                    '' PR# 30463
                    MakeMeDirty()
                    AddressToDeleted = True
                End If
            End If
            ' False when the address and type pair is not found or a validation check rejects it.
            Return AddressToDeleted
        End Function


        ''' <summary>
        ''' Checks run in a fixed order and the first failure returns False. Each failure raises a
        ''' validation issue on this customer.
        ''' </summary>
        Private Function IsDeleteAddressValid(ByVal oAddrDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As Boolean
            Dim bValidDelete As Boolean = False
            Dim sKey As String = ""

            'edit check #1 - If the address is primary address, cannot delete it
            If oAddrDetail.PrioritySeq = 0 Then
                DeletePrimaryAddressIssue.Assert(True, Me)
                sKey = DeletePrimaryAddressIssue.GetKey(Me)
                ' Once the user has responded to the issue it is retracted so it is not raised
                ' again, but the method still returns False and the delete is still refused.
                If Me.ValidationIssues.Contains(sKey) AndAlso Me.ValidationIssues.Item(sKey).Responded Then
                    DeletePrimaryAddressIssue.Assert(False, Me)
                End If
                Return False
            End If

            'eidt check #2 - if the address is referenced in the order_address_history or the order_detail or order_master tables,
            'must not delete it, delete is not allowed so they can see it in the customer history.
            If IsAddressUsedInOrders(oAddrDetail) Then
                sKey = ""
                DeleteAddressIssue.Assert(True, Me, "The address cannot be deleted.  It is referenced by one or more order records.")
                sKey = DeleteAddressIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(sKey) AndAlso Me.ValidationIssues.Item(sKey).Responded Then
                    DeleteAddressIssue.Assert(False, Me, "The address cannot be deleted.  It is referenced by one or more order records.")
                End If
                Return False
            End If

            'edit check #3 if the address is used for committees, it cannot be deleted
            If IsAddressUsedForCommittees(oAddrDetail) Then
                sKey = ""
                DeleteAddressIssue.Assert(True, Me, "The address cannot be deleted. It is referenced by one or more committees.")
                sKey = DeleteAddressIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(sKey) AndAlso Me.ValidationIssues.Item(sKey).Responded Then
                    DeleteAddressIssue.Assert(False, Me, "The address cannot be deleted. It is referenced by one or more committees.")
                End If
                Return False
            End If

            'edit check #4 If the address has multiple linked addresses, allow the delete regardless
            If oAddrDetail.IsAddressLinked Then
                ' Linked addresses skip only the multi-customer check. The order and committee
                ' checks above still apply, so their order matters.
                Return True
            End If

            'edit check #5 if the address is used by other customers, it cannot be deleted
            If IsAddressUsedByMultipleCustomers(oAddrDetail) Then
                sKey = ""
                DeleteAddressIssue.Assert(True, Me, "This address is being referenced by other customers.  Deletion is not allowed.")
                sKey = DeleteAddressIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(sKey) AndAlso Me.ValidationIssues.Item(sKey).Responded Then
                    DeleteAddressIssue.Assert(False, Me, "This address is being referenced by other customers.  Deletion is not allowed.")
                End If
                Return False
            End If

            Return True
        End Function

        'validate that the address is not being used in orders
        Private Function IsAddressUsedInOrders(ByVal oAddrDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As Boolean
            Dim strSQL As New System.Text.StringBuilder
            Dim dsOrder As DataSet
            Dim oRequestSet As CALNENIX.DataAccess.RequestSet
            Dim oSimpleRequest As SimpleRequest
            Dim bResult As Boolean

            ' Validation #1 - check order_address_history for references to the address
            oRequestSet = New CALNENIX.DataAccess.RequestSet()
            bResult = False
            With strSQL
                ' Top 1 is used because only existence matters. This history check is scoped by
                ' address type, while the order table checks below are not.
                .Append("Select Top 1 Order_Line_No  from ORDER_ADDRESS_HISTORY ")
                .Append(" Where cus_address_id = " & oAddrDetail.CustomerAddressId)
                .Append(" And master_customer_id = " & QuoteString(oAddrDetail.MasterCustomerId))
                .Append(" And sub_customer_id = " & oAddrDetail.SubCustomerId)
                .Append(" And ADDRESS_TYPE_CODE=" & QuoteString(oAddrDetail.AddressTypeCodeString))
            End With
            'add the sql string to the request set
            oSimpleRequest = New SimpleRequest("Order Address History Information", strSQL.ToString)
            oRequestSet.Add(oSimpleRequest)
            dsOrder = GetDataSet(oRequestSet)

            ' use the standard [] indexer of data table, as DBA tables are not valid
            If Not dsOrder Is Nothing AndAlso dsOrder.Tables.Count > 0 Then
                If dsOrder.Tables(0).Rows.Count > 0 Then
                    bResult = True
                    Return bResult
                End If
            End If

            'if no order history records, check the order tables
            oSimpleRequest = Nothing
            oRequestSet = Nothing
            dsOrder = Nothing

            With strSQL
                ' Resets the builder so it can be reused for the second query.
                .Length = 0
                .Append("Select Top 1 Order_Line_No from ORDER_DETAIL OD ")
                .Append(" Where OD.ship_address_id = " & oAddrDetail.CustomerAddressId)
                .Append(" And OD.Ship_master_customer_id = " & QuoteString(oAddrDetail.MasterCustomerId))
                .Append(" And OD.Ship_sub_customer_id = " & oAddrDetail.SubCustomerId)
                ' UNION ALL means a row from any branch counts. Ship addresses on order details
                ' and both bill and ship addresses on order masters block the delete.
                .Append(" UNION ALL ")
                .Append("Select Top 1 1 from ORDER_MASTER OM ")
                .Append(" Where OM.bill_address_id = " & oAddrDetail.CustomerAddressId)
                .Append(" And OM.Bill_master_customer_id = " & QuoteString(oAddrDetail.MasterCustomerId))
                .Append(" And OM.Bill_sub_customer_id = " & oAddrDetail.SubCustomerId)
                .Append(" UNION ALL ")
                .Append("Select Top 1 1 from ORDER_MASTER OM ")
                .Append(" Where OM.ship_address_id = " & oAddrDetail.CustomerAddressId)
                .Append(" And OM.Ship_master_customer_id = " & QuoteString(oAddrDetail.MasterCustomerId))
                .Append(" And OM.Ship_sub_customer_id = " & oAddrDetail.SubCustomerId)
            End With

            oRequestSet = New CALNENIX.DataAccess.RequestSet()
            oSimpleRequest = New SimpleRequest("Order Master Information", strSQL.ToString)
            oRequestSet.Add(oSimpleRequest)
            'load the order detail information  into the dataset
            dsOrder = GetDataSet(oRequestSet)
            ' use the standard [] indexer of data table, as DBA tables are not valid
            If Not dsOrder Is Nothing AndAlso dsOrder.Tables.Count > 0 Then
                If dsOrder.Tables(0).Rows.Count > 0 Then
                    bResult = True
                    Return bResult
                End If
            End If


            oSimpleRequest = Nothing
            oRequestSet = Nothing
            dsOrder = Nothing

            strSQL = Nothing
            Return bResult

        End Function

        'validate that the address is not being used in committees
        Private Function IsAddressUsedForCommittees(ByVal oAddrDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As Boolean
            Dim colCommitteeMember As CALNENIX.API.CommitteeInfo.ICommitteeMembers
            colCommitteeMember = GetCollection(CALNENIX.Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMembers")
            With colCommitteeMember
                With .Filter
                    ' Any committee member row matching this customer, address id and type blocks
                    ' the delete.
                    .Add("MemberMasterCustomer", oAddrDetail.MasterCustomerId)
                    .Add("MemberSubCustomer", oAddrDetail.SubCustomerId)
                    .Add("MemberAddressId", oAddrDetail.CustomerAddressId)
                    .Add("MemberAddressTypeCode", oAddrDetail.AddressTypeCodeString)
                End With
                .Fill()
                If .Count > 0 Then
                    Return True
                End If
            End With

            Return False

        End Function

        ''' <summary>
        ''' validate that the address is not being used by multiple customers
        ''' </summary>
        ''' <param name="oAddrDetail"></param>
        ''' <returns></returns>
        ''' <remarks>Bug 79111- Changed the query to checking for other records where the</remarks>
        Private Function IsAddressUsedByMultipleCustomers(ByVal oAddrDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As Boolean
            Dim strSQL As New System.Text.StringBuilder
            Dim dsResult As DataSet
            Dim oRequestSet As CALNENIX.DataAccess.RequestSet
            Dim oSimpleRequest As SimpleRequest

            oRequestSet = New CALNENIX.DataAccess.RequestSet()

            With strSQL
                ' Counts customer rows under any master that has a detail row for this address
                ' belonging to a different master or sub pair; DUPL customers are ignored.
                ' Example: address 12 has details for (M1, 0) and (M1, 1). Checking (M1, 0)
                ' returns M1 from the subquery, so M1's own rows are counted too.
                .Append("select count(*) from customer ")
                .Append(" Where master_customer_id in ")
                .Append(" (select master_customer_id from cus_address_detail ")
                .Append(" Where cus_address_id = " & oAddrDetail.CustomerAddressId)
                .Append(" And (master_customer_id <> " & QuoteString(oAddrDetail.MasterCustomerId))
                .Append(" Or sub_customer_id <> " & oAddrDetail.SubCustomerId & "))")
                .Append(" And customer_status_code <> 'DUPL'")
            End With
            'add the sql string to the request set
            oSimpleRequest = New SimpleRequest("Customer", strSQL.ToString)
            oRequestSet.Add(oSimpleRequest)
            dsResult = GetDataSet(oRequestSet)

            ' use the standard [] indexer of data table, as DBA tables are not valid
            If Not dsResult Is Nothing AndAlso dsResult.Tables.Count > 0 Then
                If dsResult.Tables(0).Rows.Count > 0 Then
                    ' The count is compared as a number; any value above zero means another
                    ' customer uses the address.
                    If dsResult.Tables(0).Rows(0).Item(0) > 0 Then
                        Return True
                    End If
                End If
            End If

            Return False
        End Function


        ''' <summary>
        ''' in this method we will try to add new alias record by the default values of required columns.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Private Sub CreateDefaultAliasRecord()
            Dim oCustomerAlias As CALNENIX.API.CustomerInfo.ICustomerAlias
            oCustomerAlias = Aliases.AddNew()
            ' The new alias starts with sequence 0.
            oCustomerAlias.CustomerAliasSeq = 0
        End Sub


        ''' <summary>
        ''' in this method we will try to add new customer credit info with the default values of required columns.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Private Sub CreateDefaultCreditLimitRecord()
            Dim oCreditInfo As CALNENIX.API.CustomerInfo.ICustomerCreditInfo
            oCreditInfo = CreditInfoList.CreateNew()
            CreditInfoList.Add(oCreditInfo)
        End Sub


        Public Overrides Function CreateDefaultAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail

            Dim oCustomerAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Nothing
            Dim oAddress As CALNENIX.API.CustomerInfo.ICustomerAddress = Nothing
            Dim oAddressDetails As CALNENIX.API.CustomerInfo.ICustomerAddressDetails = Nothing
            Dim oCustomers As CALNENIX.API.CustomerInfo.ICustomers = Nothing
            Dim oPriorReecord As CALNENIX.API.CustomerInfo.ICustomer
            Dim iPrioritySeq As Integer = -1

            ' For a saved customer, the highest PrioritySeq is read from the stored records
            ' through a separate fill, not from AddressDetails. A new customer, or a fill that
            ' does not return exactly one row, keeps -1, so the new detail gets priority 0.
            If Not IsNewObjectFlag Then
                'add customer detail info
                oCustomers = GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers")
                With oCustomers
                    .Filter.Add("MasterCustomerId", MasterCustomerId)
                    .Filter.Add("SubCustomerId", SubCustomerId)
                    .Fill()
                    If .Count = 1 Then
                        oPriorReecord = .Item(0)
                        oAddressDetails = oPriorReecord.AddressDetails
                        ' Sorting descending puts the highest priority first. Example: stored
                        ' priorities 0, 1, 2 give iPrioritySeq 2, so the new detail gets 3.
                        oAddressDetails.Sort("PrioritySeq", System.ComponentModel.ListSortDirection.Descending)
                        If oAddressDetails.Count > 0 Then
                            iPrioritySeq = oAddressDetails(0).PrioritySeq
                        End If
                    End If
                End With

            End If

            'get the address detail collection
            With AddressDetails
                'add the new address detail record
                oCustomerAddressDetail = .AddNew()
            End With

            'only create the customer address record if this is the master customer.
            'otherwise the address record already exists on the master customer object
            'and it appears on this object only as a read-only reflection when the
            'primary address is created on the master customer. So no need to create
            'the customer address record here, just the customer address detail record
            If SubCustomerId = 0 OrElse (SubCustomerId > 0 AndAlso PrimaryAddressIDForNewSubCustomer = 0L) Then
                'create the address record with its requirements
                oAddress = Addresses.AddNew()
            End If

            ' The first detail on the customer becomes both bill-to and ship-to.
            If AddressDetails.Count = 1 Then
                oCustomerAddressDetail.BillToFlag = True
                oCustomerAddressDetail.ShipToFlag = True
            End If

            'set the address detail record properties
            With oCustomerAddressDetail
                If SubCustomerId = 0 OrElse (SubCustomerId > 0 AndAlso PrimaryAddressIDForNewSubCustomer = 0) Then
                    'load the address child object
                    With .Address
                    End With
                    If .Children.Contains("Address") Then
                        .Children("Address").IsFilled = False
                    End If
                    ' oAddress is set here because this branch uses the same condition as the
                    ' AddNew above.
                    .CustomerAddressId = oAddress.CustomerAddressId
                Else
                    ' The issue is raised when the sub customer's primary address id is -1. In
                    ' that case no CustomerAddressId is assigned to the new detail.
                    NoGoodPrimaryAddressFoundIssue.Assert(PrimaryAddressIDForNewSubCustomer = -1, ValidationIssues, Me)
                    If PrimaryAddressIDForNewSubCustomer <> -1 Then
                        'load the address child object
                        With .Address
                        End With
                        If .Children.Contains("Address") Then
                            .Children("Address").IsFilled = False
                        End If
                        .CustomerAddressId = PrimaryAddressIDForNewSubCustomer
                    End If
                End If

                .PrioritySeq = iPrioritySeq + 1
            End With


            ' [IN-144930] Hard references to CustomerAddress child causes increased performance degradation AS-480
            ' Cache CustomerAddress reference in child objects. No need to refill it from the DB since it already exists on this master object.
            ' Existing logic in Core business objects will reuse cached children that are valid.
            If oCustomerAddressDetail.Children.Contains("Address") Then
                oCustomerAddressDetail.Children("Address").IsFilled = False
            End If

            'return the new address detail record
            Return oCustomerAddressDetail
        End Function

    End Class
End Namespace
