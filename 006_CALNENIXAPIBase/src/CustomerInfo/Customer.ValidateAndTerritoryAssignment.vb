' Validates a customer before saving and auto-assigns sales territories to it. Validate first
' blocks customers whose stored status is DUPL, then normalises fields and runs the base
' validation. It then works through the yes/continue prompts left in ValidationIssues by earlier
' passes: sub-customer status, duplicate matches, job title on work addresses, and multiple sales
' territories. When no sales-territory prompt is pending, it calls AssignSalesTerritoryToCustomer.
' That method loads the organisation unit's territory mappings and tries demographic,
' customer-class and address mappings in turn. Validate records _IsSalesTerritoryDemographicsDirty
' early, and the assignment helpers read it later, so that step must stay ahead of the assignment.
Imports Enums = CALNENIX.Enumerations
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports Req = CALNENIX.DataAccess.RequestSet
Imports System.Text

Namespace CustomerInfo

    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

        ''' <summary>
        ''' Runs as a sequence of steps that read and edit Me.ValidationIssues. Several steps depend
        ''' on issues raised or answered in an earlier validation pass, so some prompts survive
        ''' between calls until the user responds.
        ''' </summary>
        Public Overrides Sub Validate()
            Dim strKey As String
            Dim otherIssue As IIssue
            Dim blnIsCustomerDemographicsValid As Boolean
            Dim strMessage As String = ""
            Dim oAddressValidator As IAddressValidator
            oAddressValidator = Nothing
            Dim arrSalesTerritoryMappings As IBusinessObject()
            Dim salesTerritoryIssueKey As String = String.Empty
            Dim oSalesTerritoryAssignmentIssueObj As IIssue
            arrSalesTerritoryMappings = Nothing
            Dim strJobTitleIssueMessage As String = ""
            Dim blnResult As Boolean = False
            Dim strKeys As String = ""
            Dim orgUnit As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit = Nothing
            Dim oCustomerPostalMapObj As CALNENIX.API.CustomerInfo.ICustomerPostalMap = Nothing
            Dim duplicateKey As String = String.Empty
            Dim blnIsDuplicateStatus As Boolean

            ' Uses the original (stored) status, not the current one. A record already saved as
            ' DUPL is rejected even if its status is changed in memory. A record being changed to
            ' DUPL in memory is not caught here.
            duplicateKey = CType(GetOriginalPropertyValue("CustomerStatusCode"), String)
            blnIsDuplicateStatus = StringsEqual(duplicateKey, "DUPL")

            'customer can not be saved with duplicate status code
            CustomerCannotbeSavedIssue.Assert(blnIsDuplicateStatus, Me)


            ' Everything below runs only when the stored status is not DUPL. Otherwise the method
            ' ends after asserting the issue.
            If blnIsDuplicateStatus = False Then
                If Me.SkipSave Then Return 'Customer.Save will set this flag and will be validated by Relationship Info object

                ' On insert of any record type other than Individual, the personal-name and
                ' demographic-style fields are blanked and BirthDate is set to null. These values
                ' are then not saved for companies, committees or subgroups.
                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Insert AndAlso Me.InternalRecordType <> InternalRecordTypeEnum.Individual Then
                    Me.NamePrefixString = String.Empty
                    Me.MiddleName = String.Empty
                    Me.NameSuffixString = String.Empty
                    Me.NameCredentials = String.Empty
                    Me.NameCredentialsDesc = String.Empty
                    Me.Nickname = String.Empty
                    Me.GenderCodeString = String.Empty
                    Me.SetNull("BirthDate")
                    Me.PrimaryJobTitle = String.Empty
                    Me.MaritalStatusCodeString = String.Empty
                    Me.EthnicityCodeString = String.Empty
                End If

                ' Looks up the cached organisation unit for the current business context. The
                ' sales territory checks below and in IsAssignSalesTerritoryToCustomerRequired use
                ' the same lookup.
                orgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)

                ' The record type is matched as a substring of the org unit's customer type codes:
                ' for example "I" is found in "IC". The Demographics dirty state is captured here
                ' for the later sales territory helpers. When the condition fails, the field keeps
                ' whatever value it already had.
                If Not orgUnit Is Nothing AndAlso orgUnit.AutoAssignSalesTerritoryFlag AndAlso orgUnit.SalesTerritoryCustomerTypeCodeString.IndexOf(Me.RecordType) > -1 Then
                    Me._IsSalesTerritoryDemographicsDirty = Me.Demographics.IsDirty
                End If


                ' Clears the previous duplicate issue so that the duplicate checks below start
                ' fresh on each pass.
                ClearCustomerDuplicateValidationIssue()
                ' For a new record with no LastName, LabelName is given a single space, and so are
                ' the one new alias's SearchName and the one new address's LabelName when they are
                ' blank. LastName itself stays empty, so the base validation can still raise the
                ' missing-LastName issue that is reworded below.
                If (Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Insert) AndAlso (Me.LastName.Length = 0) Then
                    If Me.LabelName.Length = 0 Then
                        Me.LabelName = " "
                    End If
                    If (Me.Aliases.Count = 1) AndAlso (Me.Aliases(0).ObjectState = CALNENIX.Enumerations.BusinessObjectState.Insert) AndAlso (Me.Aliases(0).SearchName.Length = 0) Then
                        Me.Aliases(0).SearchName = " "
                    End If
                    If (Me.AddressDetails.Count = 1) AndAlso (Me.AddressDetails(0).ObjectState = CALNENIX.Enumerations.BusinessObjectState.Insert) AndAlso (Me.AddressDetails(0).LabelName.Length = 0) Then
                        Me.AddressDetails(0).LabelName = " "
                    End If
                End If

                'scenario 105186
                If (Me.IsNewObjectFlag AndAlso LabelName.Length > 0 AndAlso Me.FundEventDetailID > 0 AndAlso FundEventRegistrants.Count > 0 AndAlso Not GetAddedRegistrant Is Nothing) Then
                    GetAddedRegistrant.RegistrantName = LabelName
                End If


                ' The base validation fills ValidationIssues. The missing-name lookup and the
                ' prompt handling below depend on running after it.
                MyBase.Validate()

                ' The key must match the one the base validation builds for a missing LastName,
                ' for example
                ' "{Guid}:CALNENIX.API.Core.Validation.BusinessObjectPropertyMissingIssue:BusinessObjectPropertyMissingIssue:{schema}:{object
                ' key}:LastName". If the format drifts, the lookup finds nothing and the generic
                ' message stays.
                strKey = String.Format("{0}:{1}:{2}", Me.Guid, "CALNENIX.API.Core.Validation.BusinessObjectPropertyMissingIssue",
                                       "BusinessObjectPropertyMissingIssue:" & Me.Schema.Name & ":" & IssueBase.GetBusinessObjectKey(Me) & ":" & "LastName")
                otherIssue = Me.ValidationIssues(strKey)
                If Not otherIssue Is Nothing Then
                    ' Only these four record types get a reworded message. Any other type keeps
                    ' the generic missing-property text.
                    Select Case Me.InternalRecordType
                        Case InternalRecordTypeEnum.Committee
                            otherIssue.Message = "The Committee requires a value for Name."

                        Case InternalRecordTypeEnum.Company
                            otherIssue.Message = "The Company requires a value for Name."

                        Case InternalRecordTypeEnum.Subgroup
                            otherIssue.Message = "The Subgroup requires a value for Name."

                        Case InternalRecordTypeEnum.Individual
                            otherIssue.Message = "The Individual requires a value for Last Name."
                    End Select
                End If

                ' Throw an "Organization info required for subgroup or committee" issue if org info isn't provided on a
                ' subgroup or committee 
                OrgInfoRequiredForSubGroupsAndCommittees.Assert(((Me.RecordType = "S" OrElse Me.RecordType = "T") AndAlso (Me.OrganizationId.Length = 0 OrElse Me.OrganizationUnitId.Length = 0)),
                                 Me)

                ' Trigger the empty html validation by validating the biography. Remove biography object that contain empty html string. 
                If Not Me.Biography Is Nothing AndAlso Me.Biography.IsDirty AndAlso IsEmptyHTML(Me.Biography.BiographyText) Then

                    ' Removes the biography through the Children("Biography") list rather than by
                    ' clearing a property. A dirty biography whose text is empty HTML is then
                    ' dropped instead of saved.
                    CType(Me.Children("Biography"), IList).Remove(Me.Biography)
                End If

                ' CALNENIX-25802 
                ' Call Set Primary contact Address  if the primary contact changes
                If String.Equals(MyBase.RecordType, "S") AndAlso Not Me.IsNewObjectFlag AndAlso _
                    Not StringsEqual(CStr(Me.GetOriginalPropertyValue("PrimaryContactMasterCustomerID")), Me.PrimaryContactMasterCustomerId) Then
                    ' Runs only for an existing subgroup ("S") whose primary contact differs from
                    ' the value originally loaded.
                    Me.SetPrimaryContactAddress()
                End If

                ' Handles the prompt about updating sub-customers of a customer marked duplicate.
                ' If the prompt exists but is unanswered, Validate returns here. Job title,
                ' territory, SSO and credit card steps then wait until the user responds.
                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Update Then

                    ' The following code will handle the situation for customer that are sub to dupl customer
                    'This is for PZCR00000232877
                    Dim strKeysss As String

                    strKeysss = UpdateSubCustomerStatusToReflectMasterCustomerStatusIssue.GetKey(Me)
                    otherIssue = Me.ValidationIssues(strKeysss)

                    If otherIssue IsNot Nothing Then

                        If (Not otherIssue.Responded) Then Return

                        ' A Yes answer sets UpdateSubCustomerStatusCodeFlag. The issue is then
                        ' removed by key whatever the answer, so the prompt is not raised again on
                        ' the next pass.
                        If otherIssue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                            Me.UpdateSubCustomerStatusCodeFlag = True
                            Me.ValidationIssues.Remove(otherIssue)
                        End If
                        Me.ValidationIssues.Remove(strKeysss)
                    End If

                End If

                ' On insert, a MasterCustomerId that differs from strOriginalMasterCustomerID is
                ' checked against existing customers. If the ID is already taken, the issue is
                ' asserted and validation stops here.
                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Insert Then
                    If MasterCustomerId <> strOriginalMasterCustomerID Then
                        blnIsCustomerDemographicsValid = IsCustomerDuplicate(MasterCustomerId, SubCustomerId)
                        CustomerIDIsAlreadyAssignedToAnotherCustomerIssue.Assert(blnIsCustomerDemographicsValid, Me.ValidationIssues, Me)
                        If blnIsCustomerDemographicsValid Then Return
                    End If
                    ' Removes the earlier "duplicate exists" issue before
                    ' IsDuplicateMatchCheckComplete re-evaluates duplicate matches for this pass.
                    strKeys = DuplicateCustomerExistsIssue.GetKey(Me)
                    Me.ValidationIssues.Remove(strKeys)
                    IsDuplicateMatchCheckComplete()

                    strKeys = DuplicateCustomerMatchesFoundIssue.GetKey(Me)
                    If Me.ValidationIssues.Contains(strKeys) Then
                        ' If the user answered the "matches found" prompt with Continue, its
                        ' responded state is reset. The issue then counts as unanswered again on
                        ' the next pass.
                        If (Me.ValidationIssues(strKeys).Responded AndAlso Not Me.ValidationIssues(strKeys).Responses(StandardResponseEnum.Continue) Is Nothing) Then
                            If Me.ValidationIssues(strKeys).Response.Value = Me.ValidationIssues(strKeys).Responses(StandardResponseEnum.Continue).Value Then
                                Me.ValidationIssues(strKeys).Responses.ResetResponded()
                            End If
                        End If
                    End If
                End If

                ' Despite its name, strJobTitleIssueMessage holds the original job title. It stays
                ' empty when there is no original value, and it is later passed to
                ' UpdateAddressDetails and IsUpdateableWorkAddressExists.
                If Me.GetOriginalPropertyValue("PrimaryJobTitle") IsNot Nothing Then
                    strJobTitleIssueMessage = Me.GetOriginalPropertyValue("PrimaryJobTitle").ToString
                End If

                ' Example: an existing customer whose original title is "Manager" and current
                ' title is "Director" gets blnResult True and the "Update" message. If the current
                ' title is "", the "delete" message is used. New customers never get the prompt.
                blnResult = (Not IsNewObjectFlag AndAlso Not StringsEqual(strJobTitleIssueMessage, PrimaryJobTitle))
                If blnResult Then
                    If PrimaryJobTitle.Length > 0 Then
                        strMessage = "Update job title on all work addresses?"
                    Else
                        strMessage = "Do you want to delete job title from all work addresses?"
                    End If
                End If
                strKey = UpdateJobTitleOnAddressesIssue.GetKey(Me)
                otherIssue = Me.ValidationIssues(strKey)
                ' An answered prompt is consumed here. A Yes pushes the change to the addresses
                ' via UpdateAddressDetails with the original title. Either answer removes the
                ' issue and resets IsPrimaryJobTitleChangedByAddress. An unanswered prompt is left
                ' in place.
                If (Not otherIssue Is Nothing) Then
                    Dim oTempIssue As IIssue = otherIssue
                    If otherIssue.Responded Then
                        If oTempIssue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                            UpdateAddressDetails(strJobTitleIssueMessage)
                        End If
                        Me.ValidationIssues.Remove(strKey)
                        IsPrimaryJobTitleChangedByAddress = False
                    End If
                    oTempIssue = Nothing
                End If
                ' otherIssue still refers to the prompt found above, even if it was just removed.
                ' A prompt answered in this pass is therefore not raised again in the same pass.
                ' The prompt is raised only when the title changed, a matching work address
                ' exists, and the change did not come from an address.
                If (blnResult AndAlso IsUpdateableWorkAddressExists(strJobTitleIssueMessage) AndAlso Not IsPrimaryJobTitleChangedByAddress) AndAlso otherIssue Is Nothing Then
                    UpdateJobTitleOnAddressesIssue.Assert(True, Me, strMessage)
                End If

                ' For each updated address detail, or updated underlying address,
                ' GetAddedHistoryLines returns a comma-separated pair of history indexes. For
                ' example, "3,4" where both histories have CustomerAddressId 17 removes
                ' Histories(4) and keeps Histories(3). Results that are not exactly two entries
                ' are ignored.
                For Each oAddressDetailObj As CALNENIX.API.CustomerInfo.ICustomerAddressDetail In Me.AddressDetails

                    If oAddressDetailObj.ObjectState = Enums.BusinessObjectState.Update OrElse (Not oAddressDetailObj.Address Is Nothing AndAlso oAddressDetailObj.Address.ObjectState = Enums.BusinessObjectState.Update) Then

                        Dim strAddressHistoryLines As String = GetAddedHistoryLines(oAddressDetailObj)
                        Dim str As String() = strAddressHistoryLines.Split(","c)
                        If str.Length = 2 AndAlso oAddressDetailObj.Histories(Integer.Parse(str(0))).CustomerAddressId = oAddressDetailObj.Histories(Integer.Parse(str(1))).CustomerAddressId Then
                            oAddressDetailObj.Histories.RemoveAt(CInt(str(1)))
                        End If
                    End If
                Next

                'The customer must have at least one constituent role of applicable if application runtime flag " UseofConstituentRoles" set to yes 
                If App.ApplicationRuntimeParameters.UseofConstituentRoles Then
                    ' Only Individual ("I") and Company ("C") records must have at least one
                    ' constituent role. The issue is asserted when the count is zero.
                    If StringInArr(Me.RecordType, {"I", "C"}) Then
                        ConstituentRoleExistIssue.Assert(Me.ConstituentRoles.Count = CType(0, Integer), Me)
                    End If
                End If

                If Me.WebSegmentCreationFlag Then
                    ' The blank-segment issue is raised when any one of the rule code, first
                    ' qualifier or second qualifier is empty.
                    Me.ValidationIssues.Assert(SegmentRuleCodeString.Length = 0 OrElse SegmentQualifier1.Length = 0 OrElse SegmentQualifier2.Length = 0, New BlankSegmentSpecifiedIssue(Me))
                End If

                ' For any changed record, a present Volunteers, AdvertisingCustomer or
                ' AdvertisingAgencyCustomer object turns the matching flag on. These flags are
                ' only ever set True here, never cleared.
                If Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Unchanged Then
                    If Not Me.Volunteers Is Nothing AndAlso Not Me.VolunteerFlag Then
                        Me.VolunteerFlag = True
                    End If
                    If Not Me.AdvertisingCustomer Is Nothing AndAlso Not Me.AdvertiserFlag Then
                        Me.AdvertiserFlag = True
                    End If
                    If Not Me.AdvertisingAgencyCustomer Is Nothing AndAlso Not Me.AdvertisingAgencyFlag Then
                        Me.AdvertisingAgencyFlag = True
                    End If
                End If

                ' A fund-raising child is created only when none exists and a FundRaisingCustomer
                ' child collection is available. The anonymous flag and acknowledgement name are
                ' read before AddNew and then written onto the new record, so it holds the values
                ' that triggered the check.
                If Me.AnonymousFlag OrElse Not StringsEqual(Me.AcknowledgementName, Me.LabelName) Then
                    If Me.FundRaisingCustomer Is Nothing Then
                        Dim blnAnonymousFlag As Boolean = Me.AnonymousFlag
                        Dim strAcknowledgementName As String = Me.AcknowledgementName
                        If Not Me.Children("FundRaisingCustomer") Is Nothing Then
                            CType(Me.Children("FundRaisingCustomer"), IFundRaisingCustomers).AddNew()
                            Me.FundRaisingCustomer.AnonymousFlag = blnAnonymousFlag
                            Me.FundRaisingCustomer.AcknowledgementName = strAcknowledgementName
                        End If
                    End If
                End If

                ' For individuals, a new record with a last name gets FORMAL, INFORMAL and FAMILY
                ' salutations created. Every other individual, including a new one without a last
                ' name, has the same three updated instead.
                If Me.RecordType = "I" Then
                    If Me.IsNewObjectFlag AndAlso (Me.LastName.Length > 0) Then
                        Me.CreateSalutation("FORMAL")
                        Me.CreateSalutation("INFORMAL")
                        Me.CreateSalutation("FAMILY")
                    Else
                        Me.UpdateSalutation("FORMAL")
                        Me.UpdateSalutation("INFORMAL")
                        Me.UpdateSalutation("FAMILY")
                    End If
                End If
                oSalesTerritoryAssignmentIssueObj = Nothing
                ' While a multiple-territory prompt exists, automatic assignment does not run. A
                ' Continue answer removes the assignments flagged IsAddedFromValidationIssue. Any
                ' answer removes the prompt, and an unanswered prompt stays. Only when no prompt
                ' exists is AssignSalesTerritoryToCustomer called.
                salesTerritoryIssueKey = MultipleSalesTerritoryAssignmentIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(salesTerritoryIssueKey) Then
                    oSalesTerritoryAssignmentIssueObj = ValidationIssues(salesTerritoryIssueKey)
                    If oSalesTerritoryAssignmentIssueObj.Responded Then
                        If oSalesTerritoryAssignmentIssueObj.Response.StandardResponseValue = StandardResponseEnum.Continue Then
                            arrSalesTerritoryMappings = Me.CustomerSalesAssignments.FindAll("IsAddedFromValidationIssue", True)
                            If arrSalesTerritoryMappings.Length > 0 Then
                                For itr As Integer = 0 To arrSalesTerritoryMappings.Length - 1
                                    CustomerSalesAssignments.Remove(CType(arrSalesTerritoryMappings(itr), CALNENIX.API.CustomerInfo.ICustomerSalesAssignment))
                                Next
                            End If
                        End If
                        ValidationIssues.Remove(salesTerritoryIssueKey)
                    End If

                Else
                    AssignSalesTerritoryToCustomer()
                End If

                If (Me.IsNewObjectFlag AndAlso LabelName.Length > 0 AndAlso Me.FundEventDetailID > 0 AndAlso FundEventRegistrants.Count > 0 AndAlso Not GetAddedRegistrant Is Nothing) Then
                    GetAddedRegistrant.RegistrantName = LabelName
                End If

                ' An SSO web user record is created only when the primary email record is new and
                ' the customer is an Individual or a Company.
                If Not Me.PrimaryEmailRecord Is Nothing Then
                    If Me.PrimaryEmailRecord.IsNewObjectFlag Then
                        If Me.RecordType = "I" OrElse Me.RecordType = "C" Then
                            'Create the SSOsUsername record based on application parameter..
                            CreateSSOWebUserRecord()
                        End If
                    End If
                End If

                ' A new customer whose first address is linked to a company takes the primary
                ' search group of that parent company, unless _UpdatePrimarySearchGroup has
                ' already been set.
                If _UpdatePrimarySearchGroup Is Nothing AndAlso IsNewObjectFlag AndAlso AddressDetails.Count > 0 AndAlso Not String.IsNullOrEmpty(AddressDetails(0).CompanyMasterCustomer) Then
                    SetPrimarySearchGroupOfParent(AddressDetails(0).CompanyMasterCustomer, AddressDetails(0).CompanySubCustomer)
                End If
                'validate for the customer credit card
                ValidateCustomerCreditCards()

            End If
        End Sub

        ''' <summary>
        ''' Loads the territory mappings for the current org and org unit, then splits them by their
        ''' flags. If every mapping is demographic, only demographic assignment runs. Otherwise any
        ''' demographic mappings are applied first. Class mappings for the current class then try
        ''' their address-based subset before falling back to class assignment. When no class
        ''' mapping applies, plain address mappings are used.
        ''' </summary>
        Public Overrides Sub AssignSalesTerritoryToCustomer()

            Dim oMappingsCollectionObj As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMappings = Nothing
            Dim oSalesForceAutomationSalesTerritoryMappingObj As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping = Nothing
            Dim arrSalesTerritoryMappings As IBusinessObject() = Nothing
            Dim arrSalesTerritoryMappingsAddress As IBusinessObject() = Nothing
            Dim oListDictionaryObj As New Collections.Specialized.ListDictionary
            Dim orgUnit As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit = Nothing
            Dim oResult As Boolean = False

            If IsAssignSalesTerritoryToCustomerRequired() Then
                orgUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                oMappingsCollectionObj = Me.GetCollection(Enums.NamespaceEnum.SalesForceAutomationInfo,
                                                   "SalesForceAutomationSalesTerritoryMappings")
                ' Restricts the mapping query to the current business context's organisation and
                ' unit before Fill loads it.
                oMappingsCollectionObj.Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
                oMappingsCollectionObj.Filter.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
                oMappingsCollectionObj.Fill()

                If oMappingsCollectionObj.Count > 0 Then
                    ' The dictionary holds the property/value criteria passed to FindAll. It is
                    ' cleared and rebuilt before each query in the cascade below.
                    oListDictionaryObj.Add("MapToCustomerDemographicFlag", False)
                    arrSalesTerritoryMappings = oMappingsCollectionObj.FindAll(oListDictionaryObj)

                    If Not arrSalesTerritoryMappings Is Nothing AndAlso arrSalesTerritoryMappings.Length > 0 Then
                        ' Example: with 5 mappings of which 3 are non-demographic, the counts
                        ' differ, so the 2 demographic mappings are assigned before the class and
                        ' address steps. When all mappings are non-demographic, this step is
                        ' skipped.
                        If arrSalesTerritoryMappings.Length <> oMappingsCollectionObj.Count Then
                            oResult = AssignMappingsToDemographic(oMappingsCollectionObj.FindAll("MapToCustomerDemographicFlag", True))
                        End If
                        arrSalesTerritoryMappings = Nothing

                        oListDictionaryObj.Clear()
                        oListDictionaryObj.Add("MapToCustomerDemographicFlag", False)
                        oListDictionaryObj.Add("MapToCustomerClassFlag", True)

                        arrSalesTerritoryMappings = oMappingsCollectionObj.FindAll(oListDictionaryObj)

                        If Not arrSalesTerritoryMappings Is Nothing AndAlso arrSalesTerritoryMappings.Length > 0 Then
                            ' A customer class that changed on an update first has its existing
                            ' CUSTOMERCLASS assignments updated, before new class mappings are
                            ' applied.
                            If IsCustomerClassCheckRequired() Then
                                UpdateExistingSalesTerritoryAssignments("CUSTOMERCLASS")
                            End If
                            arrSalesTerritoryMappings = Nothing

                            oListDictionaryObj.Clear()
                            oListDictionaryObj.Add("MapToCustomerDemographicFlag", False)
                            oListDictionaryObj.Add("MapToCustomerClassFlag", True)
                            oListDictionaryObj.Add("CustomerClassCode", Me.CustomerClassCodeString)
                            arrSalesTerritoryMappings = oMappingsCollectionObj.FindAll(oListDictionaryObj)

                            If Not arrSalesTerritoryMappings Is Nothing AndAlso arrSalesTerritoryMappings.Length > 0 Then
                                arrSalesTerritoryMappingsAddress = Nothing
                                oListDictionaryObj.Clear()
                                oListDictionaryObj.Add("MapToCustomerDemographicFlag", False)
                                oListDictionaryObj.Add("MapToCustomerClassFlag", True)
                                oListDictionaryObj.Add("CustomerClassCode", Me.CustomerClassCodeString)
                                oListDictionaryObj.Add("MapToAddressFlag", True)

                                ' oResult is reset so that a True left over from the demographic
                                ' step cannot suppress the class fallback below.
                                oResult = False
                                arrSalesTerritoryMappingsAddress = oMappingsCollectionObj.FindAll(oListDictionaryObj)

                                If Not arrSalesTerritoryMappingsAddress Is Nothing AndAlso arrSalesTerritoryMappingsAddress.Length > 0 Then
                                    ' The org unit's address territory source decides which of the
                                    ' customer's addresses the address mappings are matched
                                    ' against.
                                    oResult = AssignMappingsToAddress(arrSalesTerritoryMappingsAddress, orgUnit.AddressTerritorySourceCodeString)
                                End If

                                ' Class mappings are used only when the address-based mappings for
                                ' the same class assigned nothing.
                                If Not oResult Then
                                    oResult = AssignMappingsToCustomerClass(arrSalesTerritoryMappings)
                                End If
                            Else
                                ' No class mapping matches the current class, so only mappings
                                ' that are neither demographic nor class-based but address-based
                                ' are considered.
                                arrSalesTerritoryMappings = Nothing
                                oListDictionaryObj.Clear()
                                oListDictionaryObj.Add("MapToCustomerDemographicFlag", False)
                                oListDictionaryObj.Add("MapToCustomerClassFlag", False)
                                oListDictionaryObj.Add("MapToAddressFlag", True)
                                oResult = False
                                arrSalesTerritoryMappings = oMappingsCollectionObj.FindAll(oListDictionaryObj)

                                If Not arrSalesTerritoryMappings Is Nothing AndAlso arrSalesTerritoryMappings.Length > 0 Then
                                    oResult = AssignMappingsToAddress(arrSalesTerritoryMappings, orgUnit.AddressTerritorySourceCodeString)
                                End If
                            End If
                        Else
                            ' No class mappings exist at all, so the same plain address mappings
                            ' are used.
                            arrSalesTerritoryMappings = Nothing
                            oListDictionaryObj.Clear()
                            oListDictionaryObj.Add("MapToCustomerDemographicFlag", False)
                            oListDictionaryObj.Add("MapToCustomerClassFlag", False)
                            oListDictionaryObj.Add("MapToAddressFlag", True)
                            arrSalesTerritoryMappings = oMappingsCollectionObj.FindAll(oListDictionaryObj)

                            If Not arrSalesTerritoryMappings Is Nothing AndAlso arrSalesTerritoryMappings.Length > 0 Then
                                oResult = AssignMappingsToAddress(arrSalesTerritoryMappings, orgUnit.AddressTerritorySourceCodeString)
                            End If
                        End If
                    Else
                        ' Reached when every loaded mapping is demographic.
                        oResult = AssignMappingsToDemographic(oMappingsCollectionObj.FindAll("MapToCustomerDemographicFlag", True))
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns True when all of these hold: no active SALES_REP assignment blocks assignment,
        ''' the org unit exists, auto-assignment is on, and the record type is listed for it.
        ''' Inserts need nothing more. Other states also need a changed customer class, a changed
        ''' territory address, or dirty demographics.
        ''' </summary>
        Private Function IsAssignSalesTerritoryToCustomerRequired() As Boolean

            Dim resultFlag As Boolean = False
            Dim orgUnitObj As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit = Nothing

            orgUnitObj = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)

            If (IsSalesAssignmentCodeValid() AndAlso Not orgUnitObj Is Nothing) AndAlso (orgUnitObj.AutoAssignSalesTerritoryFlag AndAlso (orgUnitObj.SalesTerritoryCustomerTypeCodeString.IndexOf(Me.RecordType) > -1)) Then
                If Me.ObjectState <> Enums.BusinessObjectState.Insert Then
                    If (Not IsCustomerClassCheckRequired() AndAlso Not IsSalesTerritoryAddressCheckRequired() AndAlso Not Me._IsSalesTerritoryDemographicsDirty) Then
                        Return resultFlag
                    End If
                End If
                resultFlag = True
            End If

            Return resultFlag
        End Function

        ''' <summary>
        ''' Returns False only for an update that already has an active SALES_REP assignment, which
        ''' stops automatic assignment. Inserts and customers without such an assignment return
        ''' True.
        ''' </summary>
        Private Function IsSalesAssignmentCodeValid() As Boolean

            Dim objSalesAssignment As CALNENIX.API.CustomerInfo.ICustomerSalesAssignment = Nothing
            Dim result As Boolean = True

            If Me.ObjectState = Enums.BusinessObjectState.Update Then

                If (Not Me.CustomerSalesAssignments Is Nothing AndAlso Me.CustomerSalesAssignments.Count > 0) Then

                    objSalesAssignment = CType(Me.CustomerSalesAssignments.FindObject("SalesAssignmentTypeCode", "SALES_REP"), CALNENIX.API.CustomerInfo.ICustomerSalesAssignment)

                    If Not objSalesAssignment Is Nothing AndAlso objSalesAssignment.ActiveFlag Then
                        result = False
                    End If
                End If
            End If

            Return result
        End Function

        Private Function IsCustomerClassCheckRequired() As Boolean

            Dim result As Boolean = False

            ' Compares the CUSTOMER_CLASS_CODE value originally loaded in the source row with the
            ' current class. For example, "GOV" changed to "EDU" on an update returns True.
            ' Inserts always return False.
            If Me.ObjectState = Enums.BusinessObjectState.Update AndAlso
                Not StringsEqual(CStr(Me.SourceRow("CUSTOMER_CLASS_CODE", DataRowVersion.Original)), Me.CustomerClassCodeString) Then
                result = True
            End If

            Return result
        End Function


        Private Function IsSalesTerritoryAddressCheckRequired() As Boolean

            Dim resultFlag As Boolean = False
            Dim oAddressDetailObj As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Nothing
            Dim orgUnitObj As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit = Nothing

            orgUnitObj = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)

            ' The source code is upper-cased before matching. PRIMARY picks the address with
            ' PrioritySeq 0, BILL the bill-to address and SHIP the ship-to address. Any other
            ' value selects nothing, so the function returns False.
            Select Case orgUnitObj.AddressTerritorySourceCodeString.ToUpper

                Case "PRIMARY"

                    oAddressDetailObj = CType(Me.AddressDetails.FindObject("PrioritySeq", 0), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)

                Case "BILL"

                    oAddressDetailObj = CType(Me.AddressDetails.FindObject("BillToFlag", True), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)

                Case "SHIP"

                    oAddressDetailObj = CType(Me.AddressDetails.FindObject("ShipToFlag", True), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)

            End Select

            ' True only when the chosen address detail has an Address object that is being
            ' inserted or updated.
            If Not oAddressDetailObj Is Nothing AndAlso Not oAddressDetailObj.Address Is Nothing Then
                If oAddressDetailObj.Address.ObjectState = Enums.BusinessObjectState.Insert OrElse
                   oAddressDetailObj.Address.ObjectState = Enums.BusinessObjectState.Update Then
                    resultFlag = True
                End If
            End If

            Return resultFlag
        End Function

        ''' <summary>
        ''' Does nothing and returns False unless demographics were dirty when Validate ran.
        ''' Otherwise it updates existing DEMOGRAPHICS assignments first. It then matches each
        ''' mapping to a demographic by code and subcode and passes the collected territories to
        ''' AddNewSalesTerritoryAssignments.
        ''' </summary>
        Private Function AssignMappingsToDemographic(ByVal oSalesTerrMappingsArr() As IBusinessObject) As Boolean

            Dim oHashTableSalesMap As Hashtable
            Dim lngSalesTerritoryMappingId As Long = 0
            Dim resultFlag As Boolean = False

            If _IsSalesTerritoryDemographicsDirty Then

                UpdateExistingSalesTerritoryAssignments("DEMOGRAPHICS")

                oHashTableSalesMap = New Hashtable()
                Dim sb As New Text.StringBuilder
                Dim oSalesForceAutomationSalesTerritoryMappingObj As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping
                Dim oDemographicObj As CALNENIX.API.CustomerInfo.ICustomerDemographic
                For Each oSalesForceAutomationSalesTerritoryMappingObj In oSalesTerrMappingsArr

                    ' Reset per mapping, so a mapping with no valid matching demographic
                    ' contributes nothing.
                    lngSalesTerritoryMappingId = 0

                    For Each oDemographicObj In Me.Demographics
                        If StringsEqual(oSalesForceAutomationSalesTerritoryMappingObj.CustomerDemographicCodeString, oDemographicObj.DemographicCodeString) AndAlso
                            StringsEqual(oSalesForceAutomationSalesTerritoryMappingObj.CustomerDemographicSubcodeString, oDemographicObj.DemographicSubcodeString) Then

                            ' Date.MinValue means no UserD2 end date. A date on or before today's
                            ' server date skips this demographic. Continue For moves on within the
                            ' demographic loop, so another matching demographic can still qualify
                            ' the mapping.
                            If (oDemographicObj.UserD2 <> Date.MinValue) Then
                                If (oDemographicObj.UserD2 <= App.ServerDateTime.Date) Then
                                    Continue For
                                End If
                            End If
                            lngSalesTerritoryMappingId = oSalesForceAutomationSalesTerritoryMappingObj.SalesTerritoryMappingId
                            Exit For
                        End If
                    Next

                    If lngSalesTerritoryMappingId > 0 Then
                        ' The hashtable maps each mapping ID to its territory. The StringBuilder
                        ' builds a quoted, comma-separated list such as 'EAST','WEST' from the
                        ' same territories in the same order.
                        oHashTableSalesMap.Add(lngSalesTerritoryMappingId, oSalesForceAutomationSalesTerritoryMappingObj.SalesTerritory)

                        If sb.Length = 0 Then
                            sb.Append("'" & oSalesForceAutomationSalesTerritoryMappingObj.SalesTerritory & "'")
                        Else
                            sb.Append(",'" & oSalesForceAutomationSalesTerritoryMappingObj.SalesTerritory & "'")
                        End If

                    End If

                Next

                ' The last three arguments are False, False, True here. The class-based call
                ' passes False, True, False.
                resultFlag = AddNewSalesTerritoryAssignments(oHashTableSalesMap, sb, False, False, True)

            End If

            Return resultFlag

        End Function

        ''' <param name="oSalesTerrMappingsArr">array of mapping business objects</param>
        ''' <returns>true if new sales territory is assigned else false</returns>
        Private Function AssignMappingsToCustomerClass(ByVal oSalesTerrMappingsArr() As IBusinessObject) As Boolean

            ' Builds the same mapping-ID-to-territory hashtable and quoted territory list as
            ' AssignMappingsToDemographic. The difference is that a mapping qualifies only by
            ' matching the current customer class code, and the dirty check and
            ' existing-assignment update are absent.
            Dim oHashTableSalesMap As Collections.Hashtable
            Dim lngSalesTerritoryMappingId As Long = 0
            Dim resultFlag As Boolean = False

            oHashTableSalesMap = New Hashtable()
            Dim sb As New Text.StringBuilder
            Dim osalesForceAutomationSalesTerritoryMappingObj As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping
            For Each osalesForceAutomationSalesTerritoryMappingObj In oSalesTerrMappingsArr

                lngSalesTerritoryMappingId = 0

                ' The class code is checked again here, so only mappings for the customer's
                ' current class are added even if the caller passes a wider set.
                If StringsEqual(osalesForceAutomationSalesTerritoryMappingObj.CustomerClassCodeString, Me.CustomerClassCodeString) Then
                    lngSalesTerritoryMappingId = osalesForceAutomationSalesTerritoryMappingObj.SalesTerritoryMappingId
                End If
                If lngSalesTerritoryMappingId > 0 Then
                    oHashTableSalesMap.Add(lngSalesTerritoryMappingId, osalesForceAutomationSalesTerritoryMappingObj.SalesTerritory)
                    If sb.Length = 0 Then
                        sb.Append("'" & osalesForceAutomationSalesTerritoryMappingObj.SalesTerritory & "'")
                    Else
                        sb.Append(",'" & osalesForceAutomationSalesTerritoryMappingObj.SalesTerritory & "'")
                    End If
                End If
            Next

            ' An empty hashtable and list are still passed when no mapping matched. The result
            ' comes from AddNewSalesTerritoryAssignments.
            resultFlag = AddNewSalesTerritoryAssignments(oHashTableSalesMap, sb, False, True, False)

            Return resultFlag

        End Function

    End Class

End Namespace
