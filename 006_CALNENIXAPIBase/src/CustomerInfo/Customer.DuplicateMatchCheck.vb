Imports System.Collections.Specialized
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports System.Text

Namespace CustomerInfo
    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region " Public Properties, Methods & Events "

        ''' <summary>
        ''' This is the method that is executed when customer is searched by entering Proper Address for New Customer.
        ''' </summary>
        Public Overrides Function GetPotentialOneClickDuplicateCustomer() As String

            ' "|" is the delimiter the Split calls below expect.
            Dim oCustomerArrayList As ArrayList = RetrieveDuplicateMatchingCustomers("|")

            ' No match means nothing to choose, so the later duplicate check is switched off and
            ' the email issue is answered automatically.
            If oCustomerArrayList Is Nothing OrElse oCustomerArrayList.Count <= 0 Then
                OverrideDuplicateCheck = True
                OverRideOneclickCustomerValidationIssues()
                Return String.Empty
            End If

            Dim oDup As ICustomerPotentialOneclickDuplicate
            Dim iSubCustomerId As Integer
            Dim oListDictionary As ListDictionary
            Dim DupCustArray() As String
            ' With a single match, its "master|sub" is returned to the caller. This path returns
            ' before OverrideDuplicateCheck is set.
            If oCustomerArrayList.Count = 1 Then
                DupCustArray = oCustomerArrayList(0).ToString().Split("|"c)
                If DupCustArray IsNot Nothing AndAlso DupCustArray.Length > 1 Then
                    Return String.Format("{0}{1}{2}", DupCustArray(0), "|", DupCustArray(1))
                End If
            Else
                'clear the existing customer potential duplicates collection 
                CustomerPotentialOneClickDuplicates.ClearAll()
                ' With several matches, each distinct master and sub pair is added once to
                ' CustomerPotentialOneClickDuplicates.
                For ii As Integer = 0 To oCustomerArrayList.Count - 1 'populate the collection

                    DupCustArray = oCustomerArrayList(ii).ToString().Split("|"c)

                    'see if subCustomerId is of type integer
                    If Not Integer.TryParse(DupCustArray(1), iSubCustomerId) Then
                        ' A sub customer id that is not an integer is stored as 0.
                        iSubCustomerId = 0
                    End If

                    'Instantiate the listdictionary then set its values to the MasterCustomerId and SubCustomerId of the Duplicate Customer 
                    oListDictionary = New ListDictionary
                    With oListDictionary
                        .Add("DuplicateMasterCustomerId", DupCustArray(0))
                        .Add("DuplicateSubCustomerId", iSubCustomerId)
                    End With

                    If CustomerPotentialOneClickDuplicates.FindObject(oListDictionary) Is Nothing Then
                        oDup = CustomerPotentialOneClickDuplicates.AddNew
                        oDup.DuplicateMasterCustomerId = DupCustArray(0)
                        oDup.DuplicateSubCustomerId = iSubCustomerId
                    End If
                Next
            End If

            OverrideDuplicateCheck = True
            OverRideOneclickCustomerValidationIssues()

            Return String.Empty
        End Function

        ''' <summary>
        ''' Validate must run first so ValidationIssues holds the current issues. Only issues that
        ''' need a response and whose key contains the email issue name are answered "Yes".
        ''' </summary>
        Private Sub OverRideOneclickCustomerValidationIssues()

            ' Validate the Customer which will go through and validate all of the validation rules for the subrules & its corresponding child rules
            Validate()

            'Loop through the ValidationIssues Collection to find the EmailExistAsPrimaryForAnotherCustomerIssue Validation Issue
            For ii As Integer = 0 To ValidationIssues.Count - 1
                If ValidationIssues(ii).ResponseRequired Then
                    If ValidationIssues(ii).Key.Contains("EmailExistAsPrimaryForAnotherCustomerIssue") Then
                        'Override the Validation Issue & choose YES as the value for the Validation Response 
                        ValidationIssues(ii).Responses.SelectedResponse = ValidationIssues(ii).Responses("Yes")
                    End If
                End If
            Next

        End Sub

        Public Overrides Sub IsDuplicateMatchCheckComplete()
            Dim IsDuplicate As Boolean
            Dim oCustomerArrayList As ArrayList

            ' The check is skipped when online duplicate checking is off or was overridden, for
            ' example by GetPotentialOneClickDuplicateCustomer.
            If Not [Global].App.ApplicationRuntimeParameters.OnlineDuplicateCustomerCheck OrElse OverrideDuplicateCheck Then
                'that bit of functionality is set as not to be executed, do not display duplicate customer match validation issues
                IsDuplicateMatchCheckCompleteFlag = True
            Else
                'that bit of functionality is set as to be executed, display duplicate customer match validation issues
                oCustomerArrayList = RetrieveDuplicateMatchingCustomers("-")

                'keep track of duplicated customers already shown to a user, so we will not show them again once the user already determined 
                'that the new customers being created is not a duplicate customer
                If oCustomerArrayList IsNot Nothing Then
                    ' IsDuplicateListSame must run before the next line stores the new list,
                    ' because the comparison is against the list kept from the previous check.
                    IsDuplicate = IsDuplicateListSame(oCustomerArrayList)
                    Me._oCustomerArrayList = oCustomerArrayList
                End If

                ' The issue is raised only for a new, non-empty list, and only when a query SQL
                ' has been recorded.
                If Not IsDuplicate AndAlso Not oCustomerArrayList Is Nothing AndAlso oCustomerArrayList.Count > 0 AndAlso Not String.IsNullOrEmpty(_SelectForCustomerDuplicateCheck) Then
                    AddDuplicateCustomerValidationIssue(oCustomerArrayList, _SelectForCustomerDuplicateCheck)
                End If
                'set that customer duplicate match check has already been done
                IsDuplicateMatchCheckCompleteFlag = True
            End If
        End Sub

        ''' <summary>
        ''' SkipSave stays True only after the user has picked an existing customer. Choosing
        ''' "CANCEL" re-enables the save and marks the check as cancelled.
        ''' </summary>
        Private Sub AddDuplicateCustomerValidationIssue(ByVal oCustomerArrayList As ArrayList, ByVal SelectForCustomerDuplicateCheck As String)
            ' This Sub will add 2 sets of validation issues
            ' The 1st is asking the user to specify whether to use an existing customer or not, (if the user decides to use an existing customer then the 2nd validation issue will tell the user which customer to use.
            ' The 2nd is asking the user to specify which duplicated customer to use

            Dim sCustomerIdToUse As String = ""
            Dim ErrorMessage As String = ""
            Dim DuplicateErrorHeader As String

            If Not oCustomerArrayList Is Nothing AndAlso oCustomerArrayList.Count > 0 AndAlso Not String.IsNullOrEmpty(SelectForCustomerDuplicateCheck) Then

                ' The header text names households only when householding is on and this customer
                ' is a household.
                If [Global].App.ApplicationRuntimeParameters.UseHouseholding AndAlso CustomerClassCodeString = "HOUSEHOLD" Then
                    DuplicateErrorHeader = "Duplicate Household Match Found for "
                Else
                    DuplicateErrorHeader = "Duplicate Customer Match Found for "
                End If

                DuplicateCustomerMatchesFoundIssue.Add(Me, SelectForCustomerDuplicateCheck, DuplicateErrorHeader, oCustomerArrayList.Count, CStr(oCustomerArrayList(0)))

                'can not have save if a validation response is necessary
                SkipSave = CType(ValidationIssues(DuplicateCustomerMatchesFoundIssue.GetKey(Me)), DuplicateCustomerMatchesFoundIssue).CutomerIdToBeUsed.Length > 0


                ' CutomerIdToBeUsed is non-empty once the user has answered the match issue. The
                ' save is held until that answer has been handled below.
                If SkipSave Then
                    'check to see whether the user decided to use an existing customer or not
                    sCustomerIdToUse = CType(ValidationIssues(DuplicateCustomerMatchesFoundIssue.GetKey(Me)), DuplicateCustomerMatchesFoundIssue).CutomerIdToBeUsed

                    'Setting the Customer Id To Use 
                    DuplicateCustomerIdTobeUsed = String.Empty

                    'clear issue the user responded to
                    RemoveIssuesForDuplicateCustomer(Me)

                    'if no customer to be used then add a validation issue to prompt users to respond to which customer to be used
                    If sCustomerIdToUse = "CANCEL" Then

                        'Display the Duplicate CustomerIssue and set the customer name that was selected for the comparison right before the search criteria
                        DuplicateCustomerExistsIssue.Assert(True, Me)

                        ' The user chose to keep the new customer, so saving is allowed again.
                        SkipSave = False
                        _IsDuplicateCheckCancelled = True
                    Else

                        'Setting the Customer Id To Use 
                        DuplicateCustomerIdTobeUsed = sCustomerIdToUse

                        ' SkipSave stays True here, so the new customer is not saved and the
                        ' selected existing id is used instead.
                        DuplicateCustomerSelectedIssue.Assert(True, Me, sCustomerIdToUse)

                        _IsDuplicateCheckCancelled = False
                    End If
                End If

            End If
        End Sub

        ''' <summary>
        ''' Removes the issues of this object and, recursively, of every child object in every child
        ''' collection.
        ''' </summary>
        Private Sub RemoveIssuesForDuplicateCustomer(ByVal ObjectToClearValidation As IBusinessObject)
            Me.ValidationIssues.Remove(ObjectToClearValidation)

            Dim oChildCollection As IBusinessObjectCollection
            ' A copy of the child items is enumerated, so the loop does not run over the live
            ' Children collection.
            For Each oChildItem As ChildItem In New List(Of ChildItem)(ObjectToClearValidation.Children)
                oChildCollection = ObjectToClearValidation.Children(oChildItem.Key)
                For Each oChild As IBusinessObject In oChildCollection
                    RemoveIssuesForDuplicateCustomer(oChild)
                Next
            Next
        End Sub


        ''' <summary>
        ''' 'Returns Arraylist of Duplicate Customers from Select Request 
        ''' </summary>
        ''' <param name="Delimiter"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function RetrieveDuplicateMatchingCustomers(ByVal Delimiter As String) As ArrayList

            Dim oCustomerArrayList As New ArrayList
            Dim oDataColumn As DataColumn
            Dim strCustomerIdentity As String
            Dim oDataSet As DataSet
            Dim oDataRow As DataRow

            Dim oSelectRequest As DataAccess.SelectRequest

            ' Multiroles thirdparty interface
            If CALNENIX.Configuration.Settings.GetStringValue("ThirdPartyInterfaces", "GroupOneDupMatching", "Enabled").ToLower = "true" Then
                oSelectRequest = ReturnSelectRequestForCDQPCustomerDuplicateCheck()
            Else
                oSelectRequest = ReturnSelectRequestForCustomerDuplicateCheck()
            End If

            If Not oSelectRequest Is Nothing Then
                ' With householding on, household customers only match active households, and
                ' other customers never match households.
                If [Global].App.ApplicationRuntimeParameters.UseHouseholding Then
                    If CustomerClassCodeString = "HOUSEHOLD" Then
                        oSelectRequest.AddCondition(" CUSTOMER_CLASS_CODE='HOUSEHOLD' AND CUSTOMER_STATUS_CODE <> 'INACTIVE' ")
                    Else
                        oSelectRequest.AddCondition(" CUSTOMER_CLASS_CODE <> 'HOUSEHOLD' ")
                    End If
                End If
            End If

            'Retreive the dataset
            If oSelectRequest Is Nothing Then
                ' Nothing here means no request could be built, which differs from an empty list.
                ' IsDuplicateMatchCheckComplete keeps the previous list when it gets Nothing.
                Return Nothing
            Else
                oDataSet = ReturnDataTableQuery(oSelectRequest)
            End If

            'Iterate through the dataset, it will return a collection of custom strings (in a para delimited by a defined character), that contain 
            'the customer id, the name and the address details 
            Dim _sMasterCustomerId = String.Empty
            Dim oAddedMasterCustomerIds As New List(Of String)
            ' Exactly one table with at least one row is required. Otherwise the list stays empty
            ' and _SelectForCustomerDuplicateCheck keeps its earlier value.
            If Not oDataSet Is Nothing AndAlso oDataSet.Tables.Count = 1 AndAlso Not oDataSet.Tables(0).Rows.Count <= 0 Then
                For Each oDataRow In oDataSet.Tables(0).Rows
                    strCustomerIdentity = ""
                    For Each oDataColumn In oDataSet.Tables(0).Columns
                        If strCustomerIdentity <> "" Then
                            strCustomerIdentity += Delimiter
                        End If
                        ' Each row becomes one string of every selected column joined by Delimiter
                        ' in column order. For example, master "000123", sub 0 and label "Smith"
                        ' give "000123|0|Smith|..." with "|".
                        strCustomerIdentity += Convert.ToString(oDataRow.Item(oDataColumn.ColumnName))
                        _sMasterCustomerId = Convert.ToString(oDataRow.Item("master_customer_id"))
                    Next

                    ' remove for checking against the same master customer
                    If Not String.IsNullOrEmpty(_sMasterCustomerId) And Not oAddedMasterCustomerIds.Contains(_sMasterCustomerId) Then
                        'add it to the collection
                        oCustomerArrayList.Add(strCustomerIdentity)
                        oAddedMasterCustomerIds.Add(_sMasterCustomerId)
                    End If


                Next
                'setting the customer select for customer duplicate check variable
                _SelectForCustomerDuplicateCheck = oSelectRequest.SQL
            End If

            'Return the Collection of duplicate customer strings
            Return oCustomerArrayList

        End Function


        ''' <summary>
        ''' Builds the duplicate query from the configured match columns, one condition per column
        ''' that has a value source.
        ''' </summary>
        Private Function ReturnSelectRequestForCustomerDuplicateCheck() As DataAccess.SelectRequest

            Dim oSelectRequest As New DataAccess.SelectRequest
            Dim oSelectRequestMain As New DataAccess.SelectRequest
            Dim sColumn As String
            Dim bBoolean As Boolean
            Dim bConditionAdded As Boolean = False
            Dim i As Integer
            Dim oBusinessObject As IBusinessObject = Nothing
            Dim oCustomerDuplicateMatchFunctionDetail As ICustomerDuplicateMatchFunctionDetail = Nothing
            Dim oCustomerDuplicateMatchFunctionDetails As ICustomerDuplicateMatchFunctionDetails = Nothing
            Dim oDataSet As DataSet = Nothing
            Dim oDataTable As DataTable = Nothing
            Dim CustCommParamName() As String = New String() {"PRIMARY_EMAIL_ADDRESS", "PRIMARY_PHONE", "PRIMARY_FAX", "HOME_PHONE", "WORK_PHONE"}
            Dim oCustomerCommunication As ICustomerCommunication
            Dim sCustCommParamFormatedValue As String
            Dim sStringValue As String
            Dim oListDictionary As ListDictionary
            Dim sFirstCharStartValueString As String  'If MatchLength > 0, sFirstCharStartValueString will first few characters of the Start Value
            Dim sStartValueString As String 'Start value of the field - start value could be original value of the field or first few characters of Original Value
            'depending upon Match Length in the Customer Duplicate Match Function Details 
            Dim sb As StringBuilder

            Try
                oCustomerDuplicateMatchFunctionDetails = CType(Container, Customers).CustomerDuplicateMatchFunctionDetails


                ' This probe query has the 1=2 condition, so it returns only the schema of the
                ' configured match columns and no rows. Its column names and data types drive the
                ' real query built below.
                With oSelectRequestMain
                    'get the table name
                    .AddTable("cus_address_alias_vw", "")

                    For Each oCustomerDuplicateMatchFunctionDetail In oCustomerDuplicateMatchFunctionDetails
                        ' Only match function details for "CUS001" plus this RecordType take part.
                        ' Other record types use their own set of columns.
                        If oCustomerDuplicateMatchFunctionDetail.MatchFunctionString = "CUS001" & RecordType Then
                            .AddColumn(oCustomerDuplicateMatchFunctionDetail.ColumnNameString)
                        End If
                    Next

                    'adds a dummy condition to avoid select all query
                    .AddCondition(" 1=2 ")
                End With

                ' If this is select * query, return nothing
                If oSelectRequestMain.SQL.IndexOf("select *") <> -1 Then Return Nothing

                'Retrieve the Customer Information 
                oDataSet = ReturnDataTableQuery(oSelectRequestMain)

                ' Without exactly one schema table there is nothing to build conditions from.
                If oDataSet Is Nothing OrElse oDataSet.Tables.Count <> 1 Then
                    Return Nothing
                End If

                oDataTable = oDataSet.Tables(0)

                'Loop through the Customer Match Function Detail Collection to construct the Select Request
                For i = 0 To oDataTable.Columns.Count - 1
                    ' bBoolean records whether some object holding this column was found.
                    bBoolean = False
                    sColumn = oDataTable.Columns(i).ColumnName

                    ' Trying to avoid ambiguity error, only for off-line maintenance though
                    If Me.SourceRow.Table.Columns.Contains(oDataTable.Columns(i).ColumnName) Then
                        oBusinessObject = Me
                        bBoolean = True
                    End If
                    ' Each column is looked up on the customer row first, then the first address,
                    ' then the first address detail, then the first alias. The first object whose
                    ' row has the column supplies the value. A column found on none of them adds
                    ' no condition.
                    If Not bBoolean AndAlso AddressDetails.Count > 0 Then
                        If AddressDetails(0).Address IsNot Nothing Then
                            If AddressDetails(0).Address.SourceRow.Table.Columns.Contains(oDataTable.Columns(i).ColumnName) Then
                                oBusinessObject = AddressDetails(0).Address
                                bBoolean = True
                            End If
                        End If
                    End If
                    If Not bBoolean AndAlso AddressDetails.Count > 0 Then
                        If AddressDetails(0).SourceRow.Table.Columns.Contains(oDataTable.Columns(i).ColumnName) Then
                            oBusinessObject = AddressDetails(0)
                            bBoolean = True
                        End If
                    End If
                    If Not bBoolean AndAlso Aliases.Count > 0 Then
                        If Aliases(0).SourceRow.Table.Columns.Contains(oDataTable.Columns(i).ColumnName) Then
                            oBusinessObject = Aliases(0)
                            bBoolean = True
                        End If
                    End If


                    If bBoolean Then
                        sStringValue = String.Empty
                        oListDictionary = New ListDictionary()

                        'Getting specific Customer Detail Column Value if exists
                        If CALNENIX.Common.Utilities.StringInArr(sColumn.ToUpper(), CustCommParamName) Then
                            ' Communication columns are not read from a source row. They come from
                            ' the Communications collection, matched on type and either the
                            ' primary flag or the location code.
                            Select Case sColumn.ToUpper
                                Case "PRIMARY_EMAIL_ADDRESS"
                                    oListDictionary.Add("CommTypeCode", "EMAIL")
                                    oListDictionary.Add("PrimaryFlag", True)

                                Case "PRIMARY_PHONE"
                                    oListDictionary.Add("CommTypeCode", "PHONE")
                                    oListDictionary.Add("PrimaryFlag", True)

                                Case "PRIMARY_FAX"
                                    oListDictionary.Add("CommTypeCode", "FAX")
                                    oListDictionary.Add("PrimaryFlag", True)

                                Case "HOME_PHONE"
                                    oListDictionary.Add("CommTypeCode", "PHONE")
                                    oListDictionary.Add("CommLocationCode", "HOME")

                                Case "WORK_PHONE"
                                    oListDictionary.Add("CommTypeCode", "PHONE")
                                    oListDictionary.Add("CommLocationCode", "WORK")

                            End Select
                            oCustomerCommunication = CType(Me.Communications.FindObject(oListDictionary), ICustomerCommunication)
                            If oCustomerCommunication IsNot Nothing Then
                                sCustCommParamFormatedValue = oCustomerCommunication.FormattedPhoneAddress
                                ' An empty formatted value leaves sStringValue empty, which
                                ' produces an IS NULL condition.
                                If sCustCommParamFormatedValue.Length() > 0 Then
                                    sStringValue = sCustCommParamFormatedValue
                                End If
                            End If
                        Else
                            If Not IsDBNull(oBusinessObject.SourceRow.Item(sColumn)) Then
                                sStringValue = CStr(oBusinessObject.SourceRow.Item(sColumn))
                            End If
                        End If

                        ' An empty or missing value only matches customers whose column is NULL.
                        ' It is not treated as a wildcard.
                        If String.IsNullOrEmpty(sStringValue) Then
                            oSelectRequest.AddCondition(sColumn & " is NULL ")
                        Else
                            ' Char, string and date values are compared as quoted text.
                            Select Case oDataTable.Columns(i).DataType.ToString()

                                Case "System.Char", "System.String", "System.DateTime"

                                    'reinstantiate theh listdictionary
                                    oListDictionary = New ListDictionary()
                                    With oListDictionary
                                        .Add("MatchFunction", "CUS001" & RecordType)
                                        .Add("ColumnName", sColumn)
                                    End With

                                    oCustomerDuplicateMatchFunctionDetail = CType(oCustomerDuplicateMatchFunctionDetails.FindObject(oListDictionary), ICustomerDuplicateMatchFunctionDetail)

                                    ' When no match function detail exists for this column, no
                                    ' condition is added for it, but bConditionAdded is still set
                                    ' below.
                                    If oCustomerDuplicateMatchFunctionDetail IsNot Nothing Then
                                        'get the starting characters of the string
                                        If oCustomerDuplicateMatchFunctionDetail.MatchLength > 0 AndAlso oCustomerDuplicateMatchFunctionDetail.MatchLength <= sStringValue.Length Then
                                            sFirstCharStartValueString = sStringValue.Substring(0, CInt(oCustomerDuplicateMatchFunctionDetail.MatchLength))
                                            sStartValueString = Replace(sFirstCharStartValueString, "'", "''")
                                            oSelectRequest.AddCondition(sColumn & " LIKE '" & sStartValueString & "%' ")
                                        Else
                                            sStringValue = Replace(sStringValue, "'", "''")
                                            oSelectRequest.AddCondition("cus_address_alias_vw." & sColumn & " = '" & sStringValue & "' ")
                                        End If
                                    End If


                                Case Else
                                    oSelectRequest.AddCondition(sColumn & " = " & sStringValue)

                            End Select
                        End If

                        ' An IS NULL condition also counts, so one matched column is enough to
                        ' build the final request.
                        bConditionAdded = True
                        oListDictionary = Nothing

                    End If

                Next i

                'Create and return the Select Request
                If bConditionAdded Then

                    ' The column order here fixes the layout of each result string that callers
                    ' split: index 0 is master_customer_id, index 1 is sub_customer_id, then
                    ' label, first and last name, address_1 and class code. The "Distinct" prefix
                    ' on the first column makes the whole select distinct.
                    With oSelectRequest
                        .AddTable("cus_address_alias_vw", "")
                        .AddColumn("Distinct cus_address_alias_vw.master_customer_id")
                        .AddColumn("cus_address_alias_vw.sub_customer_id")
                        .AddColumn("cus_address_alias_vw.label_name")
                        .AddColumn("cus_address_alias_vw.first_name")
                        .AddColumn("cus_address_alias_vw.last_name")
                        .AddColumn("cus_address_alias_vw.address_1")
                        .AddColumn("cus_address_alias_vw.customer_class_code")
                        ' Customers already marked DUPL are never offered as matches.
                        .AddCondition("customer_status_code <> 'DUPL' ")

                        'Check whether Segments are enabled, if enabled then check whether the User Org Id is contained within any of these segments
                        If "TS".IndexOf(RecordType) > -1 Then
                            ' For record types found in "TS", matches are limited to the same
                            ' organization and organization unit.
                            .AddCondition("org_id=" & Common.Functions.QuoteString(OrganizationId))
                            .AddCondition("org_unit_id=" & Common.Functions.QuoteString(OrganizationUnitId))
                        ElseIf "IC".IndexOf(RecordType) > -1 AndAlso OrganizationId.Length > 0 AndAlso OrganizationUnitId.Length > 0 _
                        AndAlso CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).SegmentControlFlag Then

                            ' For record types found in "IC", and only when the org unit has
                            ' segment control, CUS_SEGMENT_MEMBER is joined on master and sub id.
                            ' This limits matches to customers in the ORG_UNIT segment of the
                            ' current organization unit.
                            sb = New StringBuilder()
                            .AddTable("CUS_SEGMENT_MEMBER", "")
                            With sb
                                .Append(" CUS_SEGMENT_MEMBER.MASTER_CUSTOMER_ID = CUS_ADDRESS_ALIAS_VW.MASTER_CUSTOMER_ID ")
                                .Append(" AND CUS_SEGMENT_MEMBER.SUB_CUSTOMER_ID = CUS_ADDRESS_ALIAS_VW.SUB_CUSTOMER_ID ")
                                .Append(" AND CUS_SEGMENT_MEMBER.SEGMENT_RULE_CODE = 'ORG_UNIT' ")
                                .Append(" AND CUS_SEGMENT_MEMBER.ORG_ID = " & Common.Functions.QuoteString(OrganizationId))
                                .Append(" AND CUS_SEGMENT_MEMBER.ORG_UNIT_ID = " & Common.Functions.QuoteString(OrganizationUnitId))
                            End With
                            .AddCondition(sb.ToString)
                        End If

                    End With
                Else
                    ' When no column produced a condition, Nothing is returned, and callers then
                    ' report no duplicates.
                    oSelectRequest = Nothing
                End If

            Catch ex As Exception
                ' Any failure turns into a Nothing request plus a SQL validation issue, so the
                ' duplicate check reports no match instead of throwing.
                oSelectRequest = Nothing
                'Collect the Errors from the Validation Issues Collection
                ValidationIssues.Add(New SQLValidationIssue("Error while checking duplicate customers " & ex.Message))
            Finally
                ' The probe table and dataset are released on every path, including early returns
                ' and errors.
                If oDataTable IsNot Nothing Then
                    oDataTable.Clear()
                    oDataTable.Dispose()
                    oDataTable = Nothing
                End If

                If oDataSet IsNot Nothing Then
                    oDataSet.Clear()
                    oDataSet.Dispose()
                    oDataSet = Nothing
                End If
            End Try

            'Return the Select Request
            Return oSelectRequest
        End Function

        ''' <summary>
        ''' Builds the duplicate query from the master and sub id pairs returned by the external
        ''' matching service.
        ''' </summary>
        Private Function ReturnSelectRequestForCDQPCustomerDuplicateCheck() As DataAccess.SelectRequest

            Dim oSelectRequest As New DataAccess.SelectRequest
            Dim oDupMatchResponse As Server.CDQP.Messages.DuplicateMatchingResponse
            Dim sb As StringBuilder
            Dim orExpression As String = ""

            Try
                ' This call needs at least one address detail with an Address. Without one it
                ' throws, and the Catch returns Nothing with a validation issue.
                oDupMatchResponse = ThirdPartyInterfaces.CDQP.DuplicateMatchingManager.DuplicateMatch(Me.MasterCustomerId, CStr(Me.SubCustomerId), Me.AddressDetails(0).Address.Address1, _
                                  Me.AddressDetails(0).Address.Address2, Me.AddressDetails(0).Address.Address3, Me.AddressDetails(0).Address.Address4, Me.AddressDetails(0).Address.City, Me.AddressDetails(0).Address.State, Me.AddressDetails(0).Address.PostalCode, Me.AddressDetails(0).Address.CountryCodeString, Me.AddressDetails(0).CompanyName, Me.PrimaryEmailAddress, _
                                  Me.AddressDetails(0).JobTitle, Me.AddressDetails(0).PersonalLine, Me.AddressDetails(0).MailStop, Me.NamePrefixString, Me.FirstName, Me.MiddleName, Me.LastName, Me.NameSuffixString, Me.RecordType, "", "", "", "", "")

                If oDupMatchResponse.DuplicateRecords.Count <> 0 Then
                    ' An empty master id on the first returned record is read as a service error.
                    ' Its MatchRecordType carries the message, and no request is returned.
                    If Not oDupMatchResponse.DuplicateRecords.Item(0).MasterCustomerId = "" Then
                        For Each oDupRecord As Server.CDQP.Messages.DuplicateRecord In oDupMatchResponse.DuplicateRecords
                            If orExpression = "" Then
                                orExpression = " (master_customer_id = '" & Replace(oDupRecord.MasterCustomerId, "'", "''") & "' and sub_customer_id = '" & Replace(oDupRecord.SubCustomerId, "'", "''") & "') "
                            Else
                                orExpression = orExpression & " or (master_customer_id = '" & Replace(oDupRecord.MasterCustomerId, "'", "''") & "' and sub_customer_id = '" & Replace(oDupRecord.SubCustomerId, "'", "''") & "') "
                            End If
                        Next
                    Else
                        oSelectRequest = Nothing
                        ValidationIssues.Add(New SQLValidationIssue("Error while checking duplicate customers " & oDupMatchResponse.DuplicateRecords.Item(0).MatchRecordType))
                        oDupMatchResponse = Nothing
                        Return oSelectRequest
                    End If
                Else
                    ' When the service finds no records, 1=2 keeps the query valid while making it
                    ' return no rows.
                    orExpression = " 1=2 "
                End If

                oSelectRequest.AddCondition(orExpression)

                With oSelectRequest
                    .AddTable("cus_address_alias_vw", "")
                    .AddColumn("Distinct cus_address_alias_vw.master_customer_id")
                    .AddColumn("cus_address_alias_vw.sub_customer_id")
                    .AddColumn("cus_address_alias_vw.label_name")
                    .AddColumn("cus_address_alias_vw.first_name")
                    .AddColumn("cus_address_alias_vw.last_name")
                    .AddColumn("cus_address_alias_vw.address_1")
                    .AddColumn("cus_address_alias_vw.customer_class_code")
                    .AddCondition("customer_status_code <> 'DUPL' ")

                    'Check whether Segments are enabled, if enabled then check whether the User Org Id is contained within any of these segments
                    If "TS".IndexOf(RecordType) > -1 Then
                        .AddCondition("org_id=" & Common.Functions.QuoteString(OrganizationId))
                        .AddCondition("org_unit_id=" & Common.Functions.QuoteString(OrganizationUnitId))
                    ElseIf "IC".IndexOf(RecordType) > -1 AndAlso OrganizationId.Length > 0 AndAlso OrganizationUnitId.Length > 0 _
                                            AndAlso CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).SegmentControlFlag Then

                        ' An EXISTS subquery applies the same ORG_UNIT segment filter as the
                        ' configured-column path, without adding CUS_SEGMENT_MEMBER to the FROM
                        ' list.
                        sb = New StringBuilder()

                        With sb
                            .Append("EXISTS (SELECT 1 ")
                            .Append("FROM CUS_SEGMENT_MEMBER ")
                            .Append("WHERE ORG_ID = " & Common.Functions.QuoteString(OrganizationId))
                            .Append(" AND ORG_UNIT_ID = " & Common.Functions.QuoteString(OrganizationUnitId))
                            .Append(" AND SEGMENT_RULE_CODE = 'ORG_UNIT' ")
                            .Append(" AND CUS_SEGMENT_MEMBER.MASTER_CUSTOMER_ID = CUS_ADDRESS_ALIAS_VW.MASTER_CUSTOMER_ID ")
                            .Append(" AND CUS_SEGMENT_MEMBER.SUB_CUSTOMER_ID = CUS_ADDRESS_ALIAS_VW.SUB_CUSTOMER_ID) ")
                        End With

                        .AddCondition(sb.ToString)
                    End If

                End With
            Catch ex As Exception
                oSelectRequest = Nothing
                'Collect the Errors from the Validation Issues Collection
                ValidationIssues.Add(New SQLValidationIssue("Error while checking duplicate customers " & ex.Message))
            Finally
                oDupMatchResponse = Nothing
            End Try

            'Return the Select Request
            Return oSelectRequest
        End Function

        ''' <summary>
        ''' Computes the customer name fields
        ''' Sets the Search Name and Label Name fields
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub ComputeNameFields()
            'Compute the Search Name Field
            ComputeSearchName()

            'Compute the Label Name Field
            ComputeLabelName()

            'Compute the Formal Salutation 
            ComputeFormalSalutation()
            ComputeInformalSalutation()
            ComputeLastFirstName()

            'rt-set the segment member values in the cus_segment_member table to be in sync with the label_name value
            'Fix for defect 0011662: Common accounting rule ORG_UNIT record needs to be controlled 
            If CanChangeSegmentMemberExist(SegmentRuleCode) Then
                ' An empty segment description clears both qualifiers. Otherwise the qualifiers
                ' become the customer ids and the description becomes "<rule> - <label>", so rule
                ' X and label "Smith" give "X - Smith". This relies on ComputeLabelName having run
                ' above.
                If Me.SegmentDescription = "" Then
                    Me.SegmentQualifier1 = ""
                    Me.SegmentQualifier2 = ""
                    Me.SegmentDescription = ""
                Else
                    Me.SegmentQualifier1 = Me.MasterCustomerId
                    Me.SegmentQualifier2 = Me.SubCustomerId
                    Me.SegmentDescription = SegmentRuleCode.ToString & " - " & Me.LabelName
                End If
            End If

            Dim oCustomerAddressDetail As ICustomerAddressDetail
            ' Use MasterCustomerId as Search Name for New Customer because it will have sytem generated number as value.
            If Me.ObjectState = Enumerations.BusinessObjectState.ToBeAdded Then
                'Set the Search Name to Master Customer Id of the Customer at the time of Saving
                If Me.Aliases.Count > 0 AndAlso Me.Aliases(0).ObjectState = Enumerations.BusinessObjectState.ToBeAdded Then
                    ' Only an alias that is itself new takes the computed search name.
                    Me.Aliases(0).SearchName = Me.SearchName
                End If

                'Set the Label Name to Search Name of the Customer at the time of Saving
                If Me.AddressDetails.Count > 0 Then
                    ' Set the Label Name of all individual address records to be the one that is computed
                    For Each oCustomerAddressDetail In Me.AddressDetails
                        ' A new customer copies its label name to every address detail.
                        oCustomerAddressDetail.LabelName = Me.LabelName
                    Next
                End If
            ElseIf Me.ObjectState = Enumerations.BusinessObjectState.ToBeUpdated Then
                'set the label_name column on all address_detail records to equal the cus_customer.label_name
                'without this code, cus_address_detail.label_name equals the cus_customer.label_name value n-1...which gives the perception that the label_name value isn't getting updated on a customer change, when in fact, it actually is (just a display issue because the cus_address_detail.label_name is out of date, not the cus_customer.label_name value)

                If Me.AddressDetails.Count > 0 Then
                    For Each oCustomerAddressDetail In Me.AddressDetails
                        ' On update, only address details whose original label matched the
                        ' customer's original label follow the new label. A detail with its own
                        ' label keeps it. For example, if the customer was "Smith" and a detail
                        ' was "Smith", the detail follows the change, while a detail labelled
                        ' "Smith Ltd" stays as it is.
                        If StringsEqual(Me.GetOriginalPropertyValue("LabelName"), oCustomerAddressDetail.GetOriginalPropertyValue("LabelName")) Then
                            oCustomerAddressDetail.LabelName = Me.LabelName
                        End If

                    Next
                End If
            End If

        End Sub
#End Region

    End Class

End Namespace
