' Builds the saved credit card text a payment chooser reads, summarizes and edits the customer's
' constituent roles, fills roles and interest-area opt-ins from cached application codes, and
' manages which family members have a given primary family contact. Each area caches its data in
' fields: card collections (the batch one tagged with the batch id it was filled for), role text
' and the role code list, and a family DataTable with two DataViews over it. The
' PrimaryFamilyContact setter stores the contact key and clears the family caches. The views then
' rebuild lazily through PopulateAllFamilyMembers, which AssignPrimaryFamilyContact and
' RemovePrimaryFamilyContact rely on.
Option Strict Off
Option Explicit On

Imports System.Collections.Specialized
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Base.Collections
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common.Utilities

Namespace CustomerInfo

    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region "Member Variables - CALNENIX Only"

#End Region

#Region "Methods - CALNENIX Only"

        ''' <summary>
        ''' Returns one line per saved card, with fields joined by "|". For receipts it reads only
        ''' cards tied to the current financial batch, and returns an empty string when no batch
        ''' exists. Otherwise it reads all valid cards for the customer. Each collection is filled
        ''' once and reused, so cards saved after the first fill are not seen until the cache is
        ''' refilled.
        ''' </summary>
        Public Overrides Function GetSavedCreditCardStringForChooser(ToUseInReceipt As Boolean) As String

            Dim savedCCString As String = String.Empty

            If (ToUseInReceipt = True) Then

                If ([Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) = True) Then

                    ' Refills when nothing has been loaded yet or when the current batch id
                    ' differs from the one the cached collection was filled for.
                    If (_savedCreditCardFilledForBatch <> [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId OrElse _savedCreditCardInBatchForChooser Is Nothing) _
                          Then ' Not filled OR filled for different batch 

                        ' The filters together limit rows to this organization, organization unit
                        ' and customer.
                        _savedCreditCardInBatchForChooser = CType(GetCollection(NamespaceEnum.CustomerInfo, "CustomerOrderBatchDetailCreditCardViewList"), ICustomerOrderBatchDetailCreditCardViewList)
                        _savedCreditCardInBatchForChooser.Filter.Add("OrganizationId", BusinessContext.OrgId)
                        _savedCreditCardInBatchForChooser.Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
                        _savedCreditCardInBatchForChooser.Filter.Add("MasterCustomerId", MasterCustomerId)
                        _savedCreditCardInBatchForChooser.Filter.Add("SubCustomerId", SubCustomerId) ' Let this fail if we have no ID, so we get an error message
                        ' Just want to add a filter to get all from the batch, regardless of the value, but the BOC fill logic would qualify that as No filter. So put something
                        _savedCreditCardInBatchForChooser.Filter.Add("Batch", [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId)
                        _savedCreditCardInBatchForChooser.SortProperties.Add("ProfileDate", SortDirection.Descending) ' Latest first
                        _savedCreditCardInBatchForChooser.Fill()

                        ' Records which batch the cache belongs to, so later calls for the same
                        ' batch reuse the fill without querying again.
                        _savedCreditCardFilledForBatch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId

                    End If

                    If (_savedCreditCardFilledForBatch IsNot Nothing) Then

                        ' Passes False so batch cards are listed whatever their validity or
                        ' expiry, as receipts need.
                        savedCCString = getSavedCreditCardStringFromBOC(_savedCreditCardInBatchForChooser, False)

                    End If

                End If

            Else

                ' Fill as and when needed, regardless of batch
                If (_savedCreditCardAllForChooser Is Nothing) Then
                    ' Filled only on first use and never refreshed here. Unlike the batch list, it
                    ' is not tied to a batch.
                    _savedCreditCardAllForChooser = CType(GetCollection(NamespaceEnum.CustomerInfo, "CustomerOrderCreditCardDetailViewList"), ICustomerOrderCreditCardDetailViewList)
                    _savedCreditCardAllForChooser.Filter.Add("OrganizationId", BusinessContext.OrgId)
                    _savedCreditCardAllForChooser.Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
                    _savedCreditCardAllForChooser.Filter.Add("MasterCustomerId", MasterCustomerId)
                    _savedCreditCardAllForChooser.Filter.Add("SubCustomerId", SubCustomerId) ' Let this fail if we have no ID, so we get an error message
                    ' Valid Flag 'Y'
                    _savedCreditCardAllForChooser.Filter.Add("ValidFlag", "Y")
                    _savedCreditCardAllForChooser.SortProperties.Add("ProfileDate", SortDirection.Descending) ' Latest first
                    _savedCreditCardAllForChooser.Fill()
                End If

                ' Passes True so cards that are not valid or already expired are left out, on top
                ' of the ValidFlag filter.
                savedCCString = getSavedCreditCardStringFromBOC(_savedCreditCardAllForChooser, True)

            End If

            Return savedCCString

        End Function

        ''' <summary>
        ''' Joins the collection's items into newline-separated records of six "|"-separated fields.
        ''' Example: two cards give "id1|code|desc|ref|exp|name" and "id2|...|name" joined by
        ''' Environment.NewLine, with no trailing newline. Returns an empty string for an empty
        ''' collection or when every item is skipped.
        ''' </summary>
        Private Function getSavedCreditCardStringFromBOC(boc As IBusinessObjectCollection, checkForValidity As Boolean) As String

            ' No filter for valid flag in case of receipts

            Dim savedCCString As String = String.Empty
            Dim oneSavedCCString As String
            ' Declared as Object, so the property reads below are late-bound and resolved at
            ' runtime. That needs Option Strict Off, and an item without such a member fails only
            ' when the line runs.
            Dim currentBO As Object

            If (boc.Count > 0) Then
                For Each currentBO In boc
                    If (checkForValidity = True) Then
                        ' A card is skipped when it is not valid or its expiration date is before
                        ' today's server date. A card expiring today is kept.
                        If (currentBO.IsValid <> True OrElse currentBO.CCExpirationDate < ServerDateTime.Date) Then
                            Continue For
                        End If
                    End If
                    ' Eleven placeholders take five "|" separators between the six fields, in this
                    ' fixed order: profile id, receipt type code, receipt type description, card
                    ' reference, expiration text, name on card.
                    oneSavedCCString = String.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}{9}{10}", currentBO.CustomerCreditCardProfileId, "|", currentBO.ReceiptTypeCodeString, "|",
                                                     currentBO.ReceiptTypeDescription, "|", currentBO.CCReference, "|", currentBO.ExpDateString, "|", currentBO.CCName)
                    ' The separator is added only before the second and later records, so the
                    ' result never starts with a newline.
                    If (String.IsNullOrEmpty(savedCCString) = False) Then
                        savedCCString = savedCCString & Environment.NewLine
                    End If
                    savedCCString = savedCCString & oneSavedCCString
                Next
            End If

            Return savedCCString

        End Function

        ''' <summary>
        ''' Built lazily by InitilizeConstituentRoles on first read. Later reads return the stored
        ''' text until the flag is cleared.
        ''' </summary>
        Public Overrides ReadOnly Property ConstituentPrimaryRole() As String
            Get
                If (_IsConstituentRolesInitilized = False) Then InitilizeConstituentRoles()
                Return _ConstituentPrimaryRole
            End Get
        End Property

        Public Overrides ReadOnly Property ConstituentOtherRoles() As String
            Get
                If (_IsConstituentRolesInitilized = False) Then InitilizeConstituentRoles()
                Return _ConstituentOtherRoles
            End Get
        End Property

        ''' <summary>
        ''' Lists every constituent role code the customer does not currently hold, so the user can
        ''' pick one to add. It is rebuilt on each read. A code counts as held when some role with
        ''' that code has no end date (Date.MinValue) or ends today or later.
        ''' </summary>
        Public Overrides ReadOnly Property ConstituentRoleCodeList() As ICodeList
            Get

                Dim isRoleAssigned As Boolean = False
                Dim AvailableRoleCodeList As ICodeList = Nothing

                ' Starting from the full code list means a customer with no roles can choose any
                ' code, including one for the primary role.
                isRoleAssigned = False 'do this so the full list can be picked as primary
                AvailableRoleCodeList = New CodeList()

                For Each roleCode As ICodeEntry In AllConstituentRoleCodeList()
                    isRoleAssigned = False
                    ' Example: code "X" matches a role that ended yesterday. Continue For moves on
                    ' to the next role, not the next code, so "X" stays available unless another,
                    ' unexpired role also has code "X".
                    For Each customerRole As ICustomerConstituentRole In ConstituentRoles
                        If (StringsEqual(roleCode.Code, customerRole.ConstituentRoleCodeString)) Then
                            If (customerRole.EndDate <> Date.MinValue) Then
                                If (customerRole.EndDate < App.ServerDateTime.Date) Then
                                    Continue For ' Expired Role
                                End If
                            End If
                            isRoleAssigned = True
                            Exit For
                        End If
                    Next
                    If (isRoleAssigned = False) Then
                        AvailableRoleCodeList.Add(roleCode.Code, roleCode.Description)
                    End If
                Next

                Return AvailableRoleCodeList

            End Get
        End Property

        ''' <summary>
        ''' Appends a new role with the given code string. NotifyPropertyChanged then makes bound
        ''' views re-read ConstituentRoleCodeList, which drops the code just used.
        ''' </summary>
        Public Overrides Sub AddConstituentRole(ConstituentRoleCode As String)

            Dim newRole As ICustomerConstituentRole = Nothing

            newRole = ConstituentRoles.AddNew()
            With newRole
                ' The code object is found by looking the string up in the code's own list. The
                ' remaining role fields come from the defaults that AddNew gives.
                .ConstituentRoleCode = .ConstituentRoleCode.List(ConstituentRoleCode).ToCodeObject
                ' In SP, the Displau order is already assigned based on the underlying order on SF
                ' The By value is already assigned to Owner/System, based on the underlying logic
                ' The latter point can be revised later, depending on final requirements
            End With

            NotifyPropertyChanged("ConstituentRoleCodeList")

        End Sub

        ''' <summary>
        ''' Removes the role whose CustomerConstituentRoleId matches. An unknown id does nothing and
        ''' raises no change notice.
        ''' </summary>
        Public Overrides Sub DeleteConstituentRole(ConstituentRoleId As Long)

            Dim existingRole As ICustomerConstituentRole = Nothing

            existingRole = CType(ConstituentRoles.FindObject("CustomerConstituentRoleId", ConstituentRoleId), ICustomerConstituentRole)

            If Not existingRole Is Nothing Then

                ConstituentRoles.Remove(existingRole)

                NotifyPropertyChanged("ConstituentRoleCodeList")

            End If

        End Sub

        ''' <summary>
        ''' Caches the full role code list for the "CUS"/"CONSTITUENT_ROLE" type and the customer's
        ''' RecordType. AutoPopulateConstituentRoles clears this cache so the next read builds it
        ''' again.
        ''' </summary>
        Private Function AllConstituentRoleCodeList() As ICodeList

            Dim roleCode As ConstituentRoleCode = Nothing

            If (_AllConstituentRoleCodeList Is Nothing) Then

                roleCode = New ConstituentRoleCode(Nothing, "", "CUS", "CONSTITUENT_ROLE", RecordType)
                _AllConstituentRoleCodeList = roleCode.List

            End If

            Return _AllConstituentRoleCodeList

        End Function

        ''' <summary>
        ''' Fills both role text fields in one pass over the roles, sorted by DisplayOrder and then
        ''' by code. A role with PrimaryFlag set becomes the primary text even if inactive, and when
        ''' several are primary the last in sort order wins. Other roles are included only when
        ''' active, joined by ", ". Example: B (active), C (primary), D (active) give primary "C"
        ''' and others "B, D", using descriptions.
        ''' </summary>
        Private Sub InitilizeConstituentRoles()

            Dim sortProps() As ISortPropertyInfo = {New SortPropertyInfo("DisplayOrder", SortDirection.Ascending), New SortPropertyInfo("ConstituentRoleCode", SortDirection.Ascending)}
            Dim sortedPropertyList As List(Of IBusinessObject) = ConstituentRoles.GetSortedList(sortProps)

            ' Both fields are reset before the loop, so an empty role list yields two empty
            ' strings.
            _ConstituentPrimaryRole = String.Empty
            _ConstituentOtherRoles = String.Empty

            For Each bo As IBusinessObject In sortedPropertyList
                With CType(bo, ICustomerConstituentRole)
                    If (.PrimaryFlag = True) Then
                        _ConstituentPrimaryRole = .ConstituentRoleCode.Description
                    ElseIf (.ActiveFlag = True) Then
                        If (String.IsNullOrEmpty(_ConstituentOtherRoles)) Then
                            _ConstituentOtherRoles = .ConstituentRoleCode.Description
                        Else
                            _ConstituentOtherRoles = String.Format("{0}, {1}", _ConstituentOtherRoles, .ConstituentRoleCode.Description)
                        End If
                    End If
                End With
            Next

            ' Set last, so the properties read the text only after it is complete.
            _IsConstituentRolesInitilized = True

        End Sub

        ''' <summary>
        ''' Replaces every existing role with one role per active, auto-populate role code whose
        ''' Option1 contains the customer's RecordType. The match is a substring test, so Option1
        ''' "IC" matches RecordType "I" and also "C".
        ''' </summary>
        Private Sub AutoPopulateConstituentRoles()

            Dim newRole As ICustomerConstituentRole = Nothing

            ' Clearing the cached code list makes the next ConstituentRoleCodeList read load it
            ' again.
            _AllConstituentRoleCodeList = Nothing
            ConstituentRoles.RemoveAll()

            For Each roleCode As IApplicationCode In CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "CONSTITUENT_ROLE")
                If (roleCode IsNot Nothing) AndAlso (roleCode.ActiveFlag = True) AndAlso (roleCode.AutoPopulateFlag = True) _
                        AndAlso (roleCode.Option1.IndexOf(RecordType) > -1) Then
                    ' Active AND need Auto Populate AND matching Option1

                    newRole = ConstituentRoles.AddNew()
                    With newRole
                        .ConstituentRoleCode = .ConstituentRoleCode.List(roleCode.Code).ToCodeObject
                        ' In SP, the Displau order is already assigned based on the underlying order on SF
                        ' The By value is already assigned to Owner/System, based on the underlying logic
                        ' The latter point can be revised later, depending on final requirements
                    End With

                End If
            Next

            NotifyPropertyChanged("ConstituentRoleCodeList")

        End Sub

        ''' <summary>
        ''' Adds an opted-in INTEREST_AREA opt-in for each active, auto-populate subcode under each
        ''' active, auto-populate interest area code. Returns True when at least one opt-in was
        ''' added. An opt-in already present with the same type, short name and sub name is left
        ''' alone, so repeated calls add no duplicates.
        ''' </summary>
        Public Overrides Function AutoPopulateInterestAreaOptIns() As Boolean

            Dim isOptInAdded As Boolean = False
            Dim lowLevelSubCodes As IApplicationSubcodes
            Dim listDict As ListDictionary
            Dim newOptIn As ICustomerOptIn

            For Each highLevelCode As IApplicationCode In CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "OPT_IN_INTEREST_AREA")

                If (highLevelCode IsNot Nothing) AndAlso (highLevelCode.ActiveFlag = True) AndAlso (highLevelCode.AutoPopulateFlag = True) Then
                    ' Subcodes are read only for top-level codes that passed the checks. An
                    ' inactive top-level code hides all of its subcodes.
                    lowLevelSubCodes = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("CUS", "OPT_IN_INTEREST_AREA", highLevelCode.Code)

                    For Each lowLevelSubCode As IApplicationSubcode In lowLevelSubCodes

                        If (lowLevelSubCode IsNot Nothing) AndAlso (lowLevelSubCode.ActiveFlag = True) AndAlso (lowLevelSubCode.AutoPopulateFlag = True) Then

                            listDict = New ListDictionary()
                            listDict.Add("OptionTypeCodeString", "INTEREST_AREA")
                            listDict.Add("OptionShortNameString", highLevelCode.Code)
                            listDict.Add("OptionShortSubNameString", lowLevelSubCode.Subcode)

                            ' The three keys in the dictionary are matched together to find an
                            ' existing opt-in.
                            newOptIn = CType(CustomerOptIns.FindObject(listDict), ICustomerOptIn)

                            If (newOptIn Is Nothing) Then
                                newOptIn = CustomerOptIns.AddNew()
                                With newOptIn
                                    .MasterCustomerId = MasterCustomerId
                                    .SubCustomerId = SubCustomerId
                                    .OrganizationId = BusinessContext.OrgId
                                    .OrganizationUnitId = BusinessContext.OrgUnitId
                                    ' The opt-in is tied to this customer and the current
                                    ' organization context, with its type, short name and sub name
                                    ' set to the same values used in the lookup above.
                                    .OptionTypeCode.Code = "INTEREST_AREA"
                                    .OptionShortNameString = highLevelCode.Code
                                    .OptionShortSubNameString = lowLevelSubCode.Subcode
                                    .OptionDescription = lowLevelSubCode.Description
                                    .OptedInFlag = True
                                    .OptedInDate = Date.Today
                                End With

                                ' The row is added to its table only while it is detached. Adding
                                ' a row that already belongs to the table throws in
                                ' DataRowCollection.Add.
                                If (newOptIn.SourceRow.RowState = DataRowState.Detached) Then
                                    newOptIn.SourceRow.Table.Rows.Add(newOptIn.SourceRow)
                                End If

                                isOptInAdded = True

                            End If
                        End If

                    Next

                End If

            Next

            Return isOptInAdded

        End Function

        ''' <summary>
        ''' Trims the runtime parameter. A blank value or "NONE", in any case, gives an empty
        ''' caption.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryFamilyContactCaption() As String
            Get
                Dim caption As String

                caption = App.ApplicationRuntimeParameters.PrimaryFamilyContactCaption.Trim()

                'Set caption to Empty If Application Parameter is set to None
                If String.IsNullOrEmpty(caption) OrElse StringsEqual(caption.ToUpper(), "NONE") Then
                    caption = String.Empty
                End If
                Return caption
            End Get
        End Property

        ''' <summary>
        ''' Get returns the primary contact's label only for individuals (RecordType "I"), or "None
        ''' Assigned" when no contact is set, and an empty string for every other record type. Set
        ''' stores the contact key, which other members split on "|" as master id then sub id, and
        ''' drops the cached family data so the views reload for the new contact.
        ''' </summary>
        Public Overrides Property PrimaryFamilyContact() As String
            Get

                If StringsEqual(RecordType, "I") Then
                    If MyBase.PrimaryFamilyContactInfo IsNot Nothing Then
                        Return MyBase.PrimaryFamilyContactInfo.LabelName
                    Else
                        Return "None Assigned"
                    End If
                End If
                Return String.Empty
            End Get
            Set(ByVal value As String)
                'MakeMeDirty not required. we are just changing primary contact for the child.
                'no need to save the primary contact for the child.
                _PrimaryFamilyContactKey = value

                ' clear the cache, so values are refreshed
                _AllFamilyMembers = Nothing
                _UnAssignedFamilyMembers = Nothing
                _AssignedFamilyMembers = Nothing

            End Set
        End Property

        ''' <summary>
        ''' Built once and cached. The entries are a "None Selected" placeholder, the customer
        ''' itself, then each individual linked by an active relationship whose type is "FAMILY" in
        ''' any case. The setter of PrimaryFamilyContact does not clear this list.
        ''' </summary>
        Public Overrides ReadOnly Property AllFamilyMembersList() As ICodeList
            Get

                If _AllFamilyMembersList Is Nothing Then

                    _AllFamilyMembersList = New CodeList()
                    _AllFamilyMembersList.Add("None Selected", "None Selected")
                    _AllFamilyMembersList.Add(UniqueKey, LastFirstName)

                    'add children to the select box only if the family relationship flag acitve Y.
                    For Each relationShip As CALNENIX.API.CustomerInfo.ICustomerRelationship In Relationships

                        If StringsEqual(relationShip.RelationshipTypeString.ToUpper(), "FAMILY") AndAlso relationShip.ActiveFlag AndAlso relationShip.RelatedCustomer IsNot Nothing Then
                            'only add the individual
                            If StringsEqual(relationShip.RelatedCustomer.RecordType, "I") Then
                                _AllFamilyMembersList.Add(relationShip.RelatedCustomer.UniqueKey, relationShip.RelatedName)
                            End If
                        End If

                    Next

                End If

                Return _AllFamilyMembersList
            End Get
        End Property

        ''' <summary>
        ''' Lazily builds the family table, then a view over it. The view's RowFilter and Sort are
        ''' set by PopulateAllFamilyMembers and by the assign and remove methods.
        ''' </summary>
        Public Overrides ReadOnly Property UnAssignedFamilyMembers() As DataView
            Get

                If _AllFamilyMembers Is Nothing Then
                    PopulateAllFamilyMembers()
                End If
                If _UnAssignedFamilyMembers Is Nothing Then
                    _UnAssignedFamilyMembers = New DataView(_AllFamilyMembers)
                End If

                Return _UnAssignedFamilyMembers

            End Get
        End Property

        ''' <summary>
        ''' Shares the same underlying table as UnAssignedFamilyMembers. An edit to a row's contact
        ''' columns therefore moves it between the two views once their filters are reapplied.
        ''' </summary>
        Public Overrides ReadOnly Property AssignedFamilyMembers() As DataView
            Get

                If _AllFamilyMembers Is Nothing Then
                    PopulateAllFamilyMembers()
                End If
                If _AssignedFamilyMembers Is Nothing Then
                    _AssignedFamilyMembers = New DataView(_AllFamilyMembers)
                End If

                Return _AssignedFamilyMembers

            End Get
        End Property

        ''' <summary>
        ''' Makes the current primary contact (from _PrimaryFamilyContactKey) the contact of the
        ''' family member named by the parameters. The parameters hide the class's own id
        ''' properties. It does nothing unless the family table is loaded and the key holds a "|".
        ''' When the member already has a different contact, a validation issue is raised, and the
        ''' change goes through only if that issue carries a Yes response.
        ''' </summary>
        Public Overrides Sub AssignPrimaryFamilyContact(MasterCustomerId As String, SubCustomerId As Integer)

            Dim PrimaryFamilyContactMasterCustomerId As String = String.Empty
            Dim PrimaryFamilyContactSubCustomerId As Integer = 0
            Dim APrimaryFamilyContactInfo() As String
            Dim PrimaryFamilyContactName As String = String.Empty
            Dim PrimaryFamilyContactNameToBeSet As String = String.Empty
            Dim PrimaryFamilyContactAlreadyExistsIssueForCustomer As Validation.IIssue
            Dim FamilyMemberRecords() As DataRow
            Dim FamilyMemberName As String = String.Empty

            If _AllFamilyMembers Is Nothing Then
                Return
            End If
            If String.IsNullOrEmpty(_PrimaryFamilyContactKey) Then
                Return
            End If
            If _PrimaryFamilyContactKey.IndexOf("|") = -1 Then
                Return
            End If

            APrimaryFamilyContactInfo = _PrimaryFamilyContactKey.Split("|"c)
            PrimaryFamilyContactMasterCustomerId = APrimaryFamilyContactInfo(0)
            ' Example: key "000123|0" gives master "000123" and sub 0. A non-numeric second part
            ' makes this conversion throw.
            PrimaryFamilyContactSubCustomerId = CType(APrimaryFamilyContactInfo(1), Integer)

            FamilyMemberRecords = _AllFamilyMembers.Select(String.Format(" Master_Customer_Id ='{0}' and Sub_Customer_Id = {1} ", MasterCustomerId, SubCustomerId))

            ' The member is changed only when exactly one row matches. With no match, only the
            ' view rebuild and MakeMeDirty below still run.
            If FamilyMemberRecords IsNot Nothing AndAlso FamilyMemberRecords.Length = 1 Then

                FamilyMemberName = CType(FamilyMemberRecords(0).Item("Last_First_Name"), String)
                PrimaryFamilyContactName = CType(FamilyMemberRecords(0).Item("Primary_Family_Contact_Name"), String)
                ' The new contact's display name is read from AllFamilyMembersList by the same
                ' key. It is compared with the member's current contact name by string, not by id.
                PrimaryFamilyContactNameToBeSet = AllFamilyMembersList(_PrimaryFamilyContactKey).Description

                'if the child record has primary family contact then prompt the user to cancel or override
                If String.IsNullOrEmpty(PrimaryFamilyContactName) OrElse StringsEqual(PrimaryFamilyContactName, PrimaryFamilyContactNameToBeSet) Then

                    'set the Primary Family Contact
                    FamilyMemberRecords(0).Item("Primary_Family_Contact_Mast_Cust_Id") = PrimaryFamilyContactMasterCustomerId
                    FamilyMemberRecords(0).Item("Primary_Family_Contact_Sub_Cust_Id") = PrimaryFamilyContactSubCustomerId
                    FamilyMemberRecords(0).Item("Primary_Family_Contact_Name") = PrimaryFamilyContactNameToBeSet

                Else
                    'assert the Primary Family Contact
                    PrimaryFamilyContactAlreadyExistsIssue.Assert(True, Me, _
                                                                 Customer.GetFirstLastName(FamilyMemberName), _
                                                                 Customer.GetFirstLastName(PrimaryFamilyContactName), _
                                                                 Customer.GetFirstLastName(PrimaryFamilyContactNameToBeSet), _
                                                                 PrimaryFamilyContactCaption)

                    ' Looks up the issue just asserted for this customer, to read any response it
                    ' holds.
                    PrimaryFamilyContactAlreadyExistsIssueForCustomer = ValidationIssues.Item(PrimaryFamilyContactAlreadyExistsIssue.GetKey(Me))

                    'if the issue is open remove it
                    If Not PrimaryFamilyContactAlreadyExistsIssueForCustomer Is Nothing Then
                        If PrimaryFamilyContactAlreadyExistsIssueForCustomer.Responded AndAlso PrimaryFamilyContactAlreadyExistsIssueForCustomer.Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Yes Then
                            'set the Primary Family Contact
                            FamilyMemberRecords(0).Item("Primary_Family_Contact_Mast_Cust_Id") = PrimaryFamilyContactMasterCustomerId
                            FamilyMemberRecords(0).Item("Primary_Family_Contact_Sub_Cust_Id") = PrimaryFamilyContactSubCustomerId
                            FamilyMemberRecords(0).Item("Primary_Family_Contact_Name") = PrimaryFamilyContactNameToBeSet
                        End If
                        ' The issue is removed whenever it is found, whatever the response, so the
                        ' next assignment to this member asserts it afresh.
                        ValidationIssues.Remove(PrimaryFamilyContactAlreadyExistsIssueForCustomer)
                    End If

                End If

            End If

            'clear the cache, so values are refreshed
            _UnAssignedFamilyMembers = Nothing
            ' Clearing both views makes the property reads below build new DataViews. Their
            ' filters and sort are then set again over the edited table.
            _AssignedFamilyMembers = Nothing

            ' Assigned rows are those whose contact ids equal the current key's parts. Unassigned
            ' rows are everything else, including rows with a null contact id.
            AssignedFamilyMembers.RowFilter = String.Format(" Primary_Family_Contact_Mast_Cust_Id ='{0}' and Primary_Family_Contact_Sub_Cust_Id = {1} ", PrimaryFamilyContactMasterCustomerId, PrimaryFamilyContactSubCustomerId)

            UnAssignedFamilyMembers.RowFilter = String.Format(" Primary_Family_Contact_Mast_Cust_Id is null or Not (Primary_Family_Contact_Mast_Cust_Id ='{0}' and Primary_Family_Contact_Sub_Cust_Id = {1}) ", PrimaryFamilyContactMasterCustomerId, PrimaryFamilyContactSubCustomerId)

            AssignedFamilyMembers.Sort = "Last_First_Name"
            UnAssignedFamilyMembers.Sort = "Last_First_Name"

            ' Marks the customer changed, so the edits to the family rows count as pending
            ' changes.
            MakeMeDirty()

        End Sub

        ''' <summary>
        ''' Clears the contact columns of the named family member to an empty id and sub id 0, then
        ''' rebuilds both views. Example: with key "000123|0", a cleared row fails the assigned
        ''' filter and passes Not(... ='000123' ...), so it shows as unassigned. The same guards as
        ''' AssignPrimaryFamilyContact apply.
        ''' </summary>
        Public Overrides Sub RemovePrimaryFamilyContact(MasterCustomerId As String, SubCustomerId As Integer)

            Dim PrimaryFamilyContactMasterCustomerId As String = String.Empty
            Dim PrimaryFamilyContactSubCustomerId As Integer = 0
            Dim APrimaryFamilyContactInfo() As String
            Dim FamilyMemberRecords() As DataRow

            If _AllFamilyMembers Is Nothing Then
                Return
            End If

            If String.IsNullOrEmpty(_PrimaryFamilyContactKey) Then
                Return
            End If

            If _PrimaryFamilyContactKey.IndexOf("|") = -1 Then
                Return
            End If

            APrimaryFamilyContactInfo = _PrimaryFamilyContactKey.Split("|"c)
            PrimaryFamilyContactMasterCustomerId = APrimaryFamilyContactInfo(0)
            PrimaryFamilyContactSubCustomerId = CType(APrimaryFamilyContactInfo(1), Integer)

            FamilyMemberRecords = _AllFamilyMembers.Select(String.Format(" Master_Customer_Id ='{0}' and Sub_Customer_Id = {1} ", MasterCustomerId, SubCustomerId))

            If FamilyMemberRecords IsNot Nothing AndAlso FamilyMemberRecords.Length = 1 Then

                FamilyMemberRecords(0).Item("Primary_Family_Contact_Mast_Cust_Id") = String.Empty
                FamilyMemberRecords(0).Item("Primary_Family_Contact_Sub_Cust_Id") = 0
                FamilyMemberRecords(0).Item("Primary_Family_Contact_Name") = String.Empty

            End If

            'clear the cache, so values are refreshed
            _UnAssignedFamilyMembers = Nothing
            _AssignedFamilyMembers = Nothing

            AssignedFamilyMembers.RowFilter = String.Format(" Primary_Family_Contact_Mast_Cust_Id ='{0}' and Primary_Family_Contact_Sub_Cust_Id = {1} ", PrimaryFamilyContactMasterCustomerId, PrimaryFamilyContactSubCustomerId)

            UnAssignedFamilyMembers.RowFilter = String.Format(" Primary_Family_Contact_Mast_Cust_Id is null or Not (Primary_Family_Contact_Mast_Cust_Id ='{0}' and Primary_Family_Contact_Sub_Cust_Id = {1}) ", PrimaryFamilyContactMasterCustomerId, PrimaryFamilyContactSubCustomerId)

            AssignedFamilyMembers.Sort = "Last_First_Name"
            UnAssignedFamilyMembers.Sort = "Last_First_Name"

            MakeMeDirty()

        End Sub


        ''' <summary>
        ''' Loads the family table for the current contact key and sets both views' filters and
        ''' sort. With no "|" in the key it uses an empty table with the same columns, and the
        ''' filters then use an empty id and 0. The key must not be Nothing here, or IndexOf throws.
        ''' </summary>
        Private Sub PopulateAllFamilyMembers()

            Dim PrimaryFamilyContactMasterCustomerId As String = String.Empty
            Dim PrimaryFamilyContactSubCustomerId As Integer = 0
            Dim APrimaryFamilyContactInfo() As String

            _AllFamilyMembers = New DataTable()

            If _PrimaryFamilyContactKey.IndexOf("|") > -1 Then

                APrimaryFamilyContactInfo = _PrimaryFamilyContactKey.Split("|"c)
                PrimaryFamilyContactMasterCustomerId = APrimaryFamilyContactInfo(0)
                PrimaryFamilyContactSubCustomerId = CType(APrimaryFamilyContactInfo(1), Integer)

                _AllFamilyMembers = GetAllFamilyMembers(PrimaryFamilyContactMasterCustomerId, PrimaryFamilyContactSubCustomerId)
            Else
                _AllFamilyMembers = GetCustomerTableSchema()
            End If

            ' Reading the view properties here creates them over the new table. _AllFamilyMembers
            ' is already set at this point, so they do not call back into this method.
            AssignedFamilyMembers.RowFilter = String.Format(" Primary_Family_Contact_Mast_Cust_Id ='{0}' and Primary_Family_Contact_Sub_Cust_Id = {1} ", PrimaryFamilyContactMasterCustomerId, PrimaryFamilyContactSubCustomerId)

            UnAssignedFamilyMembers.RowFilter = String.Format(" Primary_Family_Contact_Mast_Cust_Id is null or Not (Primary_Family_Contact_Mast_Cust_Id ='{0}' and Primary_Family_Contact_Sub_Cust_Id = {1}) ", PrimaryFamilyContactMasterCustomerId, PrimaryFamilyContactSubCustomerId)

            AssignedFamilyMembers.Sort = "Last_First_Name"
            UnAssignedFamilyMembers.Sort = "Last_First_Name"

        End Sub

        ''' <summary>
        ''' Returns the family table for the contact, querying once per contact key and caching the
        ''' result. The UNION merges three sets, dropping duplicate rows: individuals whose primary
        ''' contact is this customer, the customer itself when an individual, and individuals linked
        ''' to it by an active Family relationship. A table is cached only when exactly one comes
        ''' back.
        ''' </summary>
        Private Function GetAllFamilyMembers(strMasterCustomerId As String, intSubCustomerId As Int32) As DataTable

            Dim strSQL As StringBuilder = New StringBuilder()
            Dim dsData As DataSet
            Dim dtCustomer As DataTable = Nothing
            Dim customerResultSet As CALNENIX.Interfaces.IResultSet

            If _AllFamilyMembersData Is Nothing Then
                _AllFamilyMembersData = New Hashtable()
            End If

            If Not _AllFamilyMembersData.ContainsKey(_PrimaryFamilyContactKey) Then

                strSQL.Append("       Select Master_Customer_Id, Sub_Customer_Id, Last_First_Name, Primary_Family_Contact_Mast_Cust_Id, Primary_Family_Contact_Sub_Cust_Id, dbo.GetCustomerLastFirstName(Primary_Family_Contact_Mast_Cust_Id, Primary_Family_Contact_Sub_Cust_Id) as Primary_Family_Contact_Name ")
                strSQL.Append("       From Customer (Nolock) ")
                ' Single quotes in the master id are doubled so the value stays inside its SQL
                ' string literal. The sub id is an integer and is inserted as is.
                strSQL.AppendFormat(" Where Primary_Family_Contact_Mast_Cust_Id ='{0}' and Primary_Family_Contact_Sub_Cust_Id = {1} and Record_Type = 'I' ", strMasterCustomerId.Replace("'", "''"), intSubCustomerId)
                strSQL.Append("       Union ")
                strSQL.Append("       Select Master_Customer_Id, Sub_Customer_Id, Last_First_Name, Primary_Family_Contact_Mast_Cust_Id, Primary_Family_Contact_Sub_Cust_Id, dbo.GetCustomerLastFirstName(Primary_Family_Contact_Mast_Cust_Id, Primary_Family_Contact_Sub_Cust_Id) as Primary_Family_Contact_Name ")
                strSQL.Append("       From Customer (Nolock) ")
                strSQL.AppendFormat(" Where Master_Customer_Id ='{0}' and Sub_Customer_Id = {1} and Record_Type = 'I' ", strMasterCustomerId.Replace("'", "''"), intSubCustomerId)
                strSQL.Append("       Union ")
                strSQL.Append("       Select Related_Master_Customer_Id, Related_Sub_Customer_Id, Related_Name, Primary_Family_Contact_Mast_Cust_Id, Primary_Family_Contact_Sub_Cust_Id, dbo.GetCustomerLastFirstName(Primary_Family_Contact_Mast_Cust_Id, Primary_Family_Contact_Sub_Cust_Id) as Primary_Family_Contact_Name ")
                strSQL.Append("       From Cus_Relationship Rel (Nolock) Inner Join Customer (Nolock) Cus On Rel.Related_Master_Customer_Id = Cus.Master_Customer_Id and Rel.Related_Sub_Customer_Id = Cus.Sub_Customer_Id ")
                strSQL.AppendFormat(" Where Rel.Master_Customer_Id ='{0}' and Rel.Sub_Customer_Id = {1}", strMasterCustomerId.Replace("'", "''"), intSubCustomerId)
                'relationship flag and active relationship record is individual
                strSQL.Append("             and Rel.Relationship_Type ='Family' and Rel.Active_Flag = 'Y' and Cus.Record_Type = 'I' ")
                customerResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("Customer", strSQL.ToString(), Nothing))

                dsData = customerResultSet.Unpack()

                If (dsData IsNot Nothing) AndAlso (dsData.Tables IsNot Nothing) AndAlso (dsData.Tables.Count = 1) Then
                    _AllFamilyMembersData.Add(_PrimaryFamilyContactKey, dsData.Tables(0))
                End If

            End If

            dtCustomer = CType(_AllFamilyMembersData(_PrimaryFamilyContactKey), DataTable)
            ' The cached table is reused across calls, so earlier Assign or Remove edits are still
            ' on it. RejectChanges returns its rows to their loaded values before it is shown
            ' again.
            dtCustomer.RejectChanges()

            Return dtCustomer

        End Function

        ''' <summary>
        ''' Builds an empty table with the same six columns as the family query. The views'
        ''' RowFilter and Sort name these columns, and DataView throws when a filter or sort refers
        ''' to an unknown column.
        ''' </summary>
        Private Function GetCustomerTableSchema() As DataTable

            Dim customerDataTable As DataTable

            customerDataTable = New DataTable
            With customerDataTable
                .TableName = "Customer"
                .Columns.Add("Master_Customer_Id", GetType(String))
                .Columns.Add("Sub_Customer_Id", GetType(Integer))
                .Columns.Add("Last_First_Name", GetType(String))
                .Columns.Add("Primary_Family_Contact_Mast_Cust_Id", GetType(String))
                .Columns.Add("Primary_Family_Contact_Sub_Cust_Id", GetType(Integer))
                .Columns.Add("Primary_Family_Contact_Name", GetType(String))
            End With

            Return customerDataTable

        End Function

#End Region

    End Class

End Namespace
