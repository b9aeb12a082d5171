' Extends the generated customer address detail business object with the rules that tie a
' customer's address detail to its address, its parent customer and, optionally, a company whose
' address it links to. Property setters act at once: they rebuild the formatted label and resolve
' directory and confidentiality conflicts. Validate runs the cross-record checks in a fixed order:
' the bad-address prompt gate, corporate relationship creation, the bill-to and ship-to checks,
' the job title prompt, the customer currency update and the audit history entry. Several checks
' raise a validation issue on one pass and act on the user's Yes or No only on a later Validate
' call, once the issue is marked responded. The outcomes of those passes are kept in private
' fields, such as the duplicate bill-to and ship-to markers and the loaded committee members.
' GetCommands reads those fields when it builds the database requests.
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core
Namespace CustomerInfo


    <Serializable()>
    Public Class CustomerAddressDetail
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddressDetail


        ''' <summary>
        ''' Backs CreateCorporateRelationshipFlag and is held only in this object, not in the source
        ''' row; Validate reads it to decide whether to create an employment relationship with the
        ''' linked company.
        ''' </summary>
        Private _mboolCreateCorporateRelationship As Boolean
        ''' <summary>
        ''' Set by IsShipToFlagDuplicate during Validate when another address already holds the
        ''' ship-to flag; the insert branch of GetCommands reads it to add an update that clears the
        ''' flag on the other rows.
        ''' </summary>
        Private boolRemoveDuplicateShipToFlag As Boolean = False
        ''' <summary>
        ''' Bill-to counterpart of the ship-to marker, set by IsBillToFlagDuplicate and read by the
        ''' insert branch of GetCommands.
        ''' </summary>
        Private boolRemoveDuplicateBillToFlag As Boolean = False


        ''' <summary>
        ''' In-memory mark written by SetAddressDeletionMark and read by IsAddressMarkedForDeletion;
        ''' GetCommands does not consult it.
        ''' </summary>
        Private _AddressMarkedForDeletion As Boolean = False
        ''' <summary>
        ''' Committee members whose member address is this detail, loaded once by
        ''' FillCommitteeMembers. ProcessUserResponse edits them, and GetCommands saves them when
        ''' the status changes to BAD.
        ''' </summary>
        Private _oCommitteeMembers As API.CommitteeInfo.ICommitteeMembers
        ''' <summary>
        ''' Replaced on every read of AddressTypeCodeList; it keeps only the last lookup built.
        ''' </summary>
        Private _AddressTypeCode As Core.ICode
        ''' <summary>
        ''' Maps a property name to its earlier 'Required|MaxLength' pair, for example 'False|60',
        ''' so ImposeRequiredAndMaxLength can restore the schema settings before applying the
        ''' current customer type's structure.
        ''' </summary>
        Private _oldStateForFields As System.Collections.Hashtable


        ''' <summary>
        ''' Deserialization constructor; passes the stream straight to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub


#Region " Build Row "
        ''' <summary>
        ''' Initializes a new row. After the base defaults, the structure's required and max-length
        ''' rules are applied. The parent's primary job title is copied when the parent is a
        ''' customer, and the directory priority is placed after the highest one in the container.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ImposeRequiredAndMaxLength()

            Dim customerparent As API.CustomerInfo.ICustomer = Nothing
            If TypeOf Me.ParentObject Is API.CustomerInfo.ICustomer Then
                customerparent = Me.ParentObject
            End If

            If customerparent Is Nothing = False Then
                Me.JobTitle = customerparent.PrimaryJobTitle
            End If

            ' With priorities 0, 1 and 4 in a container of more than one item this yields 5; with
            ' one item or no container it yields 0.
            Me.DirectoryPriority = GetNextDirectoryPriority()

        End Sub
#End Region


#Region "Customization of functionality for generated BO properties"

        ''' <summary>
        ''' Runs after the row is loaded. Required and max-length rules are applied again. For a
        ''' parent customer of record type S with a linked company, the read-only state of the
        ''' properties depends on whether the parent's primary contact is that company.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ImposeRequiredAndMaxLength()

            If Me.ParentObject Is Nothing = False Then
                If TypeOf Me.ParentObject Is API.CustomerInfo.ICustomer Then
                    If StringsEqual(DirectCast(Me.ParentObject, API.CustomerInfo.ICustomer).RecordType, "S") Then
                        If Me.CompanyMasterCustomer.Length > 0 Then
                            ' SetReadOnlyProperties inverts its argument, so a match with the
                            ' primary contact leaves the properties editable and a mismatch makes
                            ' them read-only.
                            SetReadOnlyProperties(StringsEqual(DirectCast(Me.ParentObject, API.CustomerInfo.ICustomer).PrimaryContactMasterCustomerId, Me.CompanyMasterCustomer) AndAlso DirectCast(Me.ParentObject, API.CustomerInfo.ICustomer).PrimaryContactSubCustomerId = Me.CompanySubCustomer)
                        End If
                    End If
                End If
            End If

        End Sub

        Public Overrides Sub SetAddressDeletionMark(ByVal MarkForDeletion As Boolean)
            _AddressMarkedForDeletion = MarkForDeletion
        End Sub

        Public Overrides Function IsAddressMarkedForDeletion() As Boolean
            Return _AddressMarkedForDeletion
        End Function

        ''' <summary>
        ''' Points this detail at an address held by another customer, the company. When the address
        ''' cannot be loaded and the sub customer id is 0, it restores the previous company and
        ''' address id and returns False. Otherwise it copies flags, type, name and status, and
        ''' drops the replaced address from the parent customer's address collection.
        ''' </summary>
        Public Overrides Function LinkAddress(ByVal pstrMasterCustomerID As String, ByVal SubCustomerID As Integer, ByVal RecordType As String, ByVal LabelName As String, ByVal AddressStatusCode As String, ByVal CusAddressID As Long) As Boolean

            Dim OldCusAddresID As Integer
            Dim OldCompanyMasterCustomer As String = ""
            Dim OldCompanySubCustomer As Integer
            With Me
                ' The old company and address id are kept so the link can be undone if the target
                ' address does not load.
                OldCompanyMasterCustomer = .CompanyMasterCustomer
                OldCompanySubCustomer = .CompanySubCustomer
                .CompanyMasterCustomer = pstrMasterCustomerID
                .CompanySubCustomer = SubCustomerID
                If Not .CompanyCustomer Is Nothing Then
                    Dim oCustomerAddressDetail As API.CustomerInfo.ICustomerAddressDetail
                    oCustomerAddressDetail = Nothing
                    ' The company's own detail for the same address id supplies the flag and type
                    ' values copied below.
                    oCustomerAddressDetail = .CompanyCustomer.AddressDetails.FindObject("CustomerAddressId", CusAddressID)
                    If Not oCustomerAddressDetail Is Nothing Then
                        Dim oCustomerAddress As API.CustomerInfo.ICustomerAddress = oCustomerAddressDetail.Address
                    End If
                    If Not oCustomerAddressDetail Is Nothing Then
                        ' Only record type S, compared case-sensitively, copies the bill-to,
                        ' ship-to and directory flags. The address type is copied whenever the
                        ' company detail was found.
                        If String.Equals(RecordType, "S") Then
                            .BillToFlag = oCustomerAddressDetail.BillToFlag
                            .ShipToFlag = oCustomerAddressDetail.ShipToFlag
                            .DirectoryFlag = oCustomerAddressDetail.DirectoryFlag
                        End If
                        .AddressTypeCode = .AddressTypeCode.List(oCustomerAddressDetail.AddressTypeCodeString).ToCodeObject
                    End If
                End If

                OldCusAddresID = .CustomerAddressId
                ' Changing the id alone does not reload Address. The Address child is marked not
                ' filled afterwards so the following read reflects the new id.
                .CustomerAddressId = CusAddressID

                'getting ccurrent address for the address detail.
                Dim oAddress As API.CustomerInfo.ICustomerAddress = .Address

                If Me.Children.Contains("Address") = True Then
                    Me.Children.Item("Address").IsFilled = False
                End If
                ' The rollback needs both conditions. A missing address with a non-zero sub
                ' customer id still continues as linked and returns True.
                If .Address Is Nothing = True AndAlso .SubCustomerId = 0 Then
                    .CustomerAddressId = OldCusAddresID
                    .CompanyMasterCustomer = OldCompanyMasterCustomer
                    .CompanySubCustomer = OldCompanySubCustomer
                    Return False
                Else
                    ' For record type C the passed label name becomes the company name, which goes
                    ' through the CompanyName setter and its capitalization handling.
                    If RecordType = "C" Then
                        .CompanyName = LabelName
                    End If
                    ' The status code string is turned into a code object through the current code
                    ' list.
                    .AddressStatusCode = .AddressStatusCode.List(AddressStatusCode).ToCodeObject
                End If
                ' The parent customer's copy of the replaced address is removed from its Addresses
                ' collection. It is searched first by the new id, then by the previous one.
                If Not Me.Container.ParentObject Is Nothing AndAlso TypeOf Me.Container.ParentObject Is API.CustomerInfo.ICustomer Then
                    Dim oCustome As API.CustomerInfo.ICustomer = Me.Container.ParentObject
                    If Not oCustome Is Nothing Then
                        Dim addressBO As API.CustomerInfo.ICustomerAddress
                        addressBO = oCustome.Addresses.FindObject("CustomerAddressId", Me.CustomerAddressId)
                        If addressBO Is Nothing Then
                            addressBO = oCustome.Addresses.FindObject("CustomerAddressId", Int64.Parse(OldCusAddresID))
                        End If
                        If Not addressBO Is Nothing Then
                            oCustome.Addresses.Remove(addressBO)
                        End If
                    End If
                End If

            End With
            ' Reset again so later reads are not served from the fill done during the Address
            ' checks inside the With block.
            If Me.Children.Contains("Address") = True Then
                Me.Children.Item("Address").IsFilled = False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Order matters here. The bad-address gate runs right after the base validation and leaves
        ''' while that prompt is unanswered or answered No. On such a pass no relationship, flag,
        ''' job title, currency or audit work is done.
        ''' </summary>
        Public Overrides Sub Validate()
            Dim JobTitleMessage As String = ""
            Dim ValidatenEntity As API.CustomerInfo.ICustomer = Nothing
            Dim JobTitleChanged As Boolean = False
            Dim bValid As Boolean
            Dim oJobTitleIssue As Core.Validation.IIssue = Nothing
            Dim JobTitleChangedMessage As String
            JobTitleChangedMessage = ""

            MyBase.Validate()
            bValid = ProcessUserResponse()
            If bValid = False Then
                Exit Sub
            End If
            ' A company id with a database-null sub customer id gets sub customer 0 before the
            ' relationship and duplicate checks use it.
            If Not String.IsNullOrEmpty(Me.CompanyMasterCustomer) AndAlso Me.SourceRow("COMPANY_SUB_CUST") Is DBNull.Value Then Me.CompanySubCustomer = 0


            ' Creates the employment relationship from this customer to the company on the parent
            ' and then validates the parent's relationships. This happens only when the flag is
            ' set, both customer ids are present and the parent is a customer.
            If Me.CreateCorporateRelationshipFlag Then
                If Me.CustomerInformation.MasterCustomerId.Length > 0 Then
                    If Me.CompanyMasterCustomer.Length > 0 Then
                        If (Me.ParentObject Is Nothing = False) Then
                            If (TypeOf Me.ParentObject Is API.CustomerInfo.ICustomer) Then
                                With DirectCast(Me.ParentObject, API.CustomerInfo.ICustomer)
                                    .Relationships.CreateCorporateRelationship(Me.CustomerInformation.MasterCustomerId, Me.CustomerInformation.SubCustomerId, Me.CompanyMasterCustomer, Me.CompanySubCustomer, False)
                                    .Relationships.Validate()
                                End With
                            End If
                        End If
                    End If
                End If
            End If

            ' The duplicate-relation issue is raised when the flag is on and such a relationship
            ' already exists. It is retracted with False when the flag is off or no company is
            ' set.
            If Me.CreateCorporateRelationshipFlag AndAlso Me.CompanyMasterCustomer.Length > 0 Then
                If Me.CompanySubCustomer.ToString().Length > 0 Then
                    DuplicateEmployeeEmployerRelationIssue.Assert(IsDuplicateRelationExist(), Me)
                End If
            Else
                DuplicateEmployeeEmployerRelationIssue.Assert(False, Me)
            End If


            InvalidSeasonalBeginEndDatesIssue.Assert(Me.ValidationIssues, Me)

            ' Unanswered duplicate bill-to and ship-to prompts are dropped here, so the duplicate
            ' checks below raise them again from the current flag values.
            ClearCustomerDuplicateValidationIssue()

            ' Without a company, the company sub customer is stored as null rather than 0.
            If String.IsNullOrEmpty(MyBase.CompanyMasterCustomer) Then
                MyBase.SetNull("CompanySubCustomer")
            End If

            Select Case Me.ObjectState
                Case Enumerations.BusinessObjectState.Insert, Enumerations.BusinessObjectState.Update
                    ' Both calls raise or clear the 'at least one address' issues and may turn the
                    ' flag on after a response; their Boolean results are not read further.
                    Dim billToFlagCheck As Boolean = Me.IsBillToFlagNotExists
                    Dim shipToFlagCheck As Boolean = Me.IsShipToFlagNotExists

                    ' The duplicate checks are skipped while the parent customer itself is being
                    ' inserted. Otherwise they also set the markers that GetCommands uses to clear
                    ' the flag on other rows.
                    If Not CustomerInformation.ObjectState = Enumerations.BusinessObjectState.Insert Then
                        Dim shipToFlagCHeck1 As Boolean = Me.IsShipToFlagDuplicate()
                        Dim billToFlagCHeck1 As Boolean = Me.IsBillToFlagDuplicate()
                    End If

            End Select
            ' The original job title is compared with the current one. A new object never counts
            ' as changed, so its first title does not raise the prompt.
            If Not Me.GetOriginalPropertyValue("JobTitle") Is Nothing Then
                JobTitleMessage = Me.GetOriginalPropertyValue("JobTitle").ToString
            End If
            If Me.IsNewObjectFlag OrElse StringsEqual(JobTitleMessage, Me.JobTitle) Then
                JobTitleChanged = False
            Else
                JobTitleChanged = True
            End If
            ' A non-empty new title asks to update the customer's primary job title; a cleared
            ' title asks to delete it.
            If JobTitleChanged AndAlso Me.JobTitle.Length > 0 Then
                JobTitleChangedMessage = "Update primary job title on customer?"
            ElseIf JobTitleChanged = True Then
                JobTitleChangedMessage = "Do you want to delete primary job title on customer?"
            End If

            If TypeOf Me.ParentObject Is API.CustomerInfo.ICustomer Then
                ValidatenEntity = Me.ParentObject
            End If

            If ValidatenEntity Is Nothing = False Then
                Dim issueKey As String = UpdatePrimaryJobTitleOnCustomerIssue.GetKey(Me)
                ' A prompt from an earlier pass is acted on once it is answered. Yes copies the
                ' title to the customer and marks the change as made by the address; any answered
                ' prompt is removed.
                oJobTitleIssue = Me.ValidationIssues.Item(issueKey)
                If Not oJobTitleIssue Is Nothing Then
                    With oJobTitleIssue
                        If oJobTitleIssue.Responded Then

                            If .Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                                ValidatenEntity.PrimaryJobTitle = Me.JobTitle
                                ValidatenEntity.IsPrimaryJobTitleChangedByAddress = True
                            End If
                            Me.ValidationIssues.Remove(issueKey)
                        End If
                    End With
                End If

                'don't assert if the customer already has the same job title as the address
                If JobTitleChanged AndAlso ValidatenEntity Is Nothing = False AndAlso StringsEqual(ValidatenEntity.PrimaryJobTitle, Me.JobTitle) = False AndAlso oJobTitleIssue Is Nothing Then
                    ' oJobTitleIssue still refers to the prompt found above even after its
                    ' removal, so a prompt answered on this pass is not raised again in the same
                    ' call.
                    UpdatePrimaryJobTitleOnCustomerIssue.Assert(True, Me, JobTitleChangedMessage)
                End If
                ' Called for every customer parent; UpdateCustomerCurrency itself decides whether
                ' this is the primary address and whether anything relevant changed.
                Me.UpdateCustomerCurrency(ValidatenEntity)

                'Sync up the primary job title on the address with the primary job title on the customer when the customer is being inserted and has a primary job title
                If ValidatenEntity.IsNewObjectFlag AndAlso String.IsNullOrEmpty(Me.JobTitle) = False Then ValidatenEntity.PrimaryJobTitle = Me.JobTitle
            End If
            ' Audit history is written when the detail is an update and its whole container is
            ' valid, or when the linked address row is itself an update.
            If (Me.ObjectState = Enumerations.BusinessObjectState.Update And Me.Container.IsValid) _
                        OrElse (Not Me.Address Is Nothing AndAlso Me.Address.ObjectState = Enumerations.BusinessObjectState.Update) Then
                Me.LogAddressChangeInformation()
            End If
        End Sub

        ' When updating an address update the primary currency for the customer is this address is the primary address and the country was changed
        Private Sub UpdateCustomerCurrency(ByVal oCustomer As API.CustomerInfo.ICustomer)
            Dim oDefaultAppExchangeRateBO As API.ApplicationInfo.IApplicationExchangeRate
            Dim strPrimaryCurrencyCode As String = String.Empty
            Dim strDefaultCountryCode As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString

            ' Only the primary detail, priority 0, with a loaded address counts. The update
            ' applies to a new address, a changed country code, or a detail whose priority
            ' changed, as after MakeAddressPrimary.
            If Me.PrioritySeq = 0 AndAlso Me.Address Is Nothing = False Then
                If Me.Address.ObjectState = Enumerations.BusinessObjectState.Insert _
                       OrElse (Me.Address.ObjectState = Enumerations.BusinessObjectState.Update AndAlso HaveFieldsChanged(Me.Address.SourceRow, "country_code")) _
                       OrElse (Me.ObjectState = Enumerations.BusinessObjectState.Update AndAlso HaveFieldsChanged(Me.SourceRow, "priority_seq")) Then
                    If Me.Address.CountryCodeString.Length > 0 Then
                        ' The country's currency comes from the application cache; an empty
                        ' currency leaves the customer unchanged.
                        strPrimaryCurrencyCode = CachedApplicationData.ApplicationDataCache.Country(Me.Address.CountryCodeString).CurrencyCode
                        If String.IsNullOrEmpty(strPrimaryCurrencyCode) = False Then
                            ' An exchange rate from the organization currency to that currency
                            ' must exist for the server's current date. Only then is the
                            ' customer's currency code replaced with the rate's currency code.
                            oDefaultAppExchangeRateBO = CachedApplicationData.ApplicationDataCache.ExchangeRate(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString, strPrimaryCurrencyCode, CALNENIX.Global.App.ServerDateTime.Date)
                            If oDefaultAppExchangeRateBO Is Nothing = False Then
                                oCustomer.CurrencyCode.Code = oDefaultAppExchangeRateBO.CurrencyCodeString
                            End If
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Keeps at least one bill-to address for the customer. Returns True when it raised the
        ''' issue or turned the flag on after a response, and False otherwise. BillToDoesnotexists
        ''' holds the ExistsDuplicatePrimaries result, which is True when some address already
        ''' carries the bill-to flag.
        ''' </summary>
        Private Function IsBillToFlagNotExists() As Boolean
            Dim BillToDoesnotexists As Boolean = False
            Dim result As Boolean = False
            Dim ValidationIssue As Core.Validation.IIssue = Nothing
            Dim isBillToFlagAlreadyChecked As Boolean = False
            Dim billToFlagType As String = HasAddressAsBillToIssue.GetKey(Me)
            ValidationIssue = Me.ValidationIssues.Item(billToFlagType)
            ' The original value is the stored 'Y' or 'N' string. Anything other than 'Y',
            ' including an empty value on a new row, counts as not checked before.
            If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("BillToFlag")) Then
                If Me.GetOriginalPropertyValue("BillToFlag") = "Y" Then
                    isBillToFlagAlreadyChecked = True
                End If
            End If
            ' The lookup runs only when the flag is off now and was off originally. For example, a
            ' row loaded with 'Y' and now cleared skips the lookup, so the value stays False and
            ' the issue is raised below.
            If Me.BillToFlag = False AndAlso isBillToFlagAlreadyChecked = Me.BillToFlag Then
                BillToDoesnotexists = ExistsDuplicatePrimaries("BILL_TO_FLAG")
            End If

            ' First pass: with the flag off and no flagged address found, the issue is asserted
            ' for the user to answer.
            If ValidationIssue Is Nothing Then
                If Me.BillToFlag = False AndAlso BillToDoesnotexists = False Then
                    HasAddressAsBillToIssue.Assert(True, Me, "Bill-To Address flag must be checked for at least one address.")
                    result = True
                End If
            Else
                ' Later pass with an answered issue: if there is still no flagged address, the
                ' flag is turned on here. The block below then removes the issue because the flag
                ' is now True.
                If ValidationIssue.Responded Then
                    If Not BillToFlag AndAlso Not BillToDoesnotexists Then
                        BillToFlag = True
                        result = True
                    End If
                End If
                ' Once the flag is on, the issue is removed when it was answered or when no
                ' flagged address was found, and the result becomes False.
                If BillToFlag = True Then
                    If ValidationIssue.Responded OrElse Not BillToDoesnotexists Then
                        Me.ValidationIssues.Remove(ValidationIssue)
                        result = False
                    End If
                End If
            End If
            Return result
        End Function

        ''' <summary>
        ''' Ship-to twin of IsBillToFlagNotExists with the same flow. The lookup runs only when the
        ''' flag was and is off, a pending issue is raised on the first pass, and an answered issue
        ''' turns the flag on when no address carries it.
        ''' </summary>
        Private Function IsShipToFlagNotExists() As Boolean
            Dim ShipToDoesnotexists As Boolean = False
            Dim result As Boolean = False
            Dim ValidationIssue As Core.Validation.IIssue = Nothing
            Dim isShipToFlagAlreadyChecked As Boolean = False
            Dim billToFlagType As String = HasAddressAsShipToIssue.GetKey(Me)

            ValidationIssue = Me.ValidationIssues.Item(billToFlagType)
            If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("ShipToFlag")) Then
                If Me.GetOriginalPropertyValue("ShipToFlag") = "Y" Then
                    isShipToFlagAlreadyChecked = True
                End If
            End If
            If Me.ShipToFlag = False AndAlso isShipToFlagAlreadyChecked = Me.ShipToFlag Then
                ShipToDoesnotexists = ExistsDuplicatePrimaries("SHIP_TO_FLAG")
            End If

            If ValidationIssue Is Nothing Then
                If Me.ShipToFlag = False AndAlso ShipToDoesnotexists = False Then
                    HasAddressAsShipToIssue.Assert(True, Me, "Ship-To Address flag must be checked for at least one address.")
                    result = True
                End If
            Else
                If ValidationIssue.Responded Then
                    If Not ShipToFlag AndAlso Not ShipToDoesnotexists Then
                        ShipToFlag = True
                        result = True
                    End If
                End If
                If ShipToFlag = True Then
                    If ValidationIssue.Responded OrElse Not ShipToDoesnotexists Then
                        Me.ValidationIssues.Remove(ValidationIssue)
                        result = False
                    End If
                End If
            End If
            Return result
        End Function

        ''' <summary>
        ''' Detects that turning the bill-to flag on would give the customer a second bill-to
        ''' address. Returns True while a duplicate prompt is pending. An answer of No turns this
        ''' row's flag back off, and any answered prompt is removed.
        ''' </summary>
        Private Function IsBillToFlagDuplicate() As Boolean

            Dim result As Boolean
            Dim ValidationIssue As Core.Validation.IIssue

            Dim billToFlagType As String = MarkAddressAsBillToORShipToIssue.GetKey(Me, True, False)
            ValidationIssue = Me.ValidationIssues.Item(billToFlagType)

            Dim isBillToFlagAlreadyChecked As Boolean = False
            If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("BillToFlag")) Then
                If Me.GetOriginalPropertyValue("BillToFlag") = "Y" Then
                    isBillToFlagAlreadyChecked = True
                End If
            End If

            ' Only a change from not 'Y' to on is checked. For example, original 'N', now True,
            ' with another stored 'Y' row gives True and sets the marker the insert branch of
            ' GetCommands uses.
            If Me.BillToFlag Then
                If isBillToFlagAlreadyChecked <> Me.BillToFlag Then
                    result = ExistsDuplicatePrimaries("BILL_TO_FLAG")
                    'set this variable here to flag that the memory copy of the existing primary must be removed from the collection
                    Me.boolRemoveDuplicateBillToFlag = result
                End If
            End If

            If ValidationIssue Is Nothing Then
                If result Then
                    ' The key built from this detail with the bill-to arguments lets the next
                    ' Validate find this prompt and act on it.
                    MarkAddressAsBillToORShipToIssue.Assert(True, Me.ValidationIssues, Me, True, False)
                End If
            Else
                ' Any answer other than No leaves the flag on. GetCommands then clears the flag on
                ' this customer's other rows when the row is written.
                If result = True AndAlso ValidationIssue.Responded Then
                    If ValidationIssue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.No Then
                        Me.BillToFlag = False
                    End If
                End If

                ' The prompt is dropped once it is answered, or when there is no longer a
                ' duplicate, for example after the user unchecked the flag.
                If ValidationIssue.Responded OrElse result = False Then
                    Me.ValidationIssues.Remove(ValidationIssue)
                    result = False
                End If
            End If
            Return result
        End Function

        ''' <summary>
        ''' Ship-to twin of IsBillToFlagDuplicate, keyed with the ship-to arguments and storing its
        ''' outcome in boolRemoveDuplicateShipToFlag.
        ''' </summary>
        Private Function IsShipToFlagDuplicate() As Boolean
            Dim result As Boolean
            Dim ValidationIssue As Core.Validation.IIssue

            Dim shipToFlagType As String = MarkAddressAsBillToORShipToIssue.GetKey(Me, False, True)

            ValidationIssue = Me.ValidationIssues.Item(shipToFlagType)
            Dim isShipToFlagAlreadyChecked As Boolean = False
            If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("ShipToFlag")) Then
                If Me.GetOriginalPropertyValue("ShipToFlag") = "Y" Then
                    isShipToFlagAlreadyChecked = True
                End If
            End If

            If Me.ShipToFlag Then
                If isShipToFlagAlreadyChecked <> Me.ShipToFlag Then
                    result = ExistsDuplicatePrimaries("SHIP_TO_FLAG")
                    'set this variable here to flag that the memory copy of the existing primary must be removed from the collection
                    Me.boolRemoveDuplicateShipToFlag = result
                End If
            End If

            If ValidationIssue Is Nothing Then
                If result Then
                    MarkAddressAsBillToORShipToIssue.Assert(True, Me.ValidationIssues, Me, False, True)
                End If
            Else
                If result = True AndAlso ValidationIssue.Responded Then
                    If ValidationIssue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.No Then
                        Me.ShipToFlag = False
                    End If
                End If

                If ValidationIssue.Responded OrElse result = False Then
                    Me.ValidationIssues.Remove(ValidationIssue)
                    result = False
                End If
            End If
            Return result
        End Function

        ''' <summary>
        ''' Answers whether any address of this customer carries the given flag column. For a new
        ''' parent customer nothing is stored yet, so the in-memory details are scanned, and these
        ''' can include this detail. Otherwise a count query runs against the stored
        ''' cus_address_detail rows, so it sees saved values, not unsaved edits.
        ''' </summary>
        Private Function ExistsDuplicatePrimaries(ByVal pstrFlagFieldNameToCheckFor As String) As Boolean

            Dim boolExistsDuplicatePrimaries As Boolean
            Dim objRequestSet As New RequestSet
            Dim objResultSet As IResultSet
            Dim oSel As New SelectRequest
            Dim intFlaggedAddressCount As Short = 0
            If TypeOf Me.ParentObject Is API.CustomerInfo.ICustomer AndAlso Me.ParentObject.IsNewObjectFlag Then
                Dim existingCustomer As API.CustomerInfo.ICustomer = CType(Me.ParentObject, API.CustomerInfo.ICustomer)
                Dim existingAddressDetail As API.CustomerInfo.ICustomerAddressDetail
                For Each existingAddressDetail In existingCustomer.AddressDetails
                    ' Only BILL_TO_FLAG and SHIP_TO_FLAG count anything here. The loop stops at
                    ' the first flagged detail, so the count is 0 or 1.
                    Select Case pstrFlagFieldNameToCheckFor
                        Case "BILL_TO_FLAG"
                            If Not existingAddressDetail.BillToFlag Then Continue For Else intFlaggedAddressCount = intFlaggedAddressCount + 1
                            Exit For
                        Case "SHIP_TO_FLAG"
                            If existingAddressDetail.ShipToFlag Then
                                intFlaggedAddressCount = intFlaggedAddressCount + 1
                                Exit For
                            End If
                        Case Else
                    End Select
                Next
                boolExistsDuplicatePrimaries = intFlaggedAddressCount > 0
            Else
                Try
                    With oSel
                        .AddColumn("count(*)")
                        .AddTable("cus_address_detail", "")
                        ' The customer id passes through Functions.QuoteString while the flag
                        ' column name is inserted as given, so callers pass one of the two column
                        ' names.
                        .AddCondition(String.Concat(" Master_Customer_Id=", Functions.QuoteString(Me.MasterCustomerId)))
                        .AddCondition(String.Concat(" Sub_Customer_Id=", Me.SubCustomerId.ToString))
                        .AddCondition(pstrFlagFieldNameToCheckFor & "='Y'")
                    End With

                    objResultSet = CALNENIX.Global.App.GetData(oSel)
                    Dim dsReturn As DataSet = objResultSet.Unpack()
                    If dsReturn.Tables.Count > 0 AndAlso dsReturn.Tables(0).Rows.Count > 0 Then
                        ' The single cell holds the count. Any value above 0 means a flagged row
                        ' exists; for example, one stored bill-to row gives True.
                        If CInt(dsReturn.Tables(0).Rows(0)(0)) > 0 Then
                            boolExistsDuplicatePrimaries = True
                        Else
                            boolExistsDuplicatePrimaries = False
                        End If

                        Return boolExistsDuplicatePrimaries

                    Else
                        Return False
                    End If

                Catch ex As SystemException
                    ' A SystemException from the data access is recorded as an SQL validation
                    ' issue instead of being thrown. The function then returns the default False.
                    Me.ValidationIssues.Add(New Core.ValidationIssues.SQLValidationIssue(ex.Message & " ExistsDuplicatePrimaries " & Me.GetType.ToString))
                Finally
                    objRequestSet = Nothing
                    oSel = Nothing
                    objResultSet = Nothing
                End Try
            End If

            Return boolExistsDuplicatePrimaries
        End Function
        ''' <summary>
        ''' Builds the database requests for this detail and its children. Flag-clearing updates are
        ''' added ahead of this row's own insert or update, child requests follow, and committee
        ''' member requests come last.
        ''' </summary>
        Public Overrides Function GetCommands() As IRequestSet
            Dim oRequestSet As New DataAccess.RequestSet
            Dim childKey As String
            Dim sqlCommands() As UpdateRequest

            Select Case Me.ObjectState
                Case Enumerations.BusinessObjectState.Insert
                    'sql for Setting off other primary flags
                    If Me.BillToFlag = True AndAlso boolRemoveDuplicateBillToFlag Then
                        sqlCommands = Me.GetUpdateCommandToRemovePrimaryFlagSetting("BILL_TO_FLAG")
                        oRequestSet.Add(sqlCommands(0))
                    End If

                    If Me.ShipToFlag = True AndAlso boolRemoveDuplicateShipToFlag Then
                        sqlCommands = Me.GetUpdateCommandToRemovePrimaryFlagSetting("SHIP_TO_FLAG")
                        oRequestSet.Add(sqlCommands(0))
                    End If

                    oRequestSet.Add(Me.GetInsertCommand)

                Case Enumerations.BusinessObjectState.Update
                    ' On update, the original row version decides. The clearing update is added
                    ' only when the stored flag was 'N' and is now on, so a row that already held
                    ' the flag clears nothing.
                    If Me.SourceRow.RowState = DataRowState.Modified Then
                        If Me.SourceRow("BILL_TO_FLAG", DataRowVersion.Original) = "N" AndAlso Me.BillToFlag = True Then
                            sqlCommands = Me.GetUpdateCommandToRemovePrimaryFlagSetting("BILL_TO_FLAG")
                            oRequestSet.Add(sqlCommands(0))
                        End If
                        If Me.SourceRow("SHIP_TO_FLAG", DataRowVersion.Original) = "N" AndAlso Me.ShipToFlag = True Then
                            sqlCommands = Me.GetUpdateCommandToRemovePrimaryFlagSetting("SHIP_TO_FLAG")
                            oRequestSet.Add(sqlCommands(0))
                        End If
                    End If
                    oRequestSet.Add(Me.GetUpdateCommand)

                Case Enumerations.BusinessObjectState.Delete
                    ' Delete adds only this row's delete; child requests are still collected
                    ' below.
                    oRequestSet.Add(Me.GetDeleteCommand)

            End Select

            'for children - linked address and customer address history
            For Each childKey In Me.Children.Keys
                oRequestSet.Add(Me.Children.Item(childKey).GetCommands)
            Next

            'commands for committee members

            If Not _oCommitteeMembers Is Nothing AndAlso Me.IsPropertyValueChanged("AddressStatusCode") AndAlso StringsEqual(Me.AddressStatusCodeString, "BAD") Then
                ' Committee members are saved only when they were loaded, the status property
                ' changed and the new status is BAD, as after a Yes to the bad-address prompt.
                oRequestSet.Add(_oCommitteeMembers.GetCommands)
            End If
            Return oRequestSet
        End Function

        'sql to set other primary flags to N
        Private Function GetUpdateCommandToRemovePrimaryFlagSetting(ByVal FlagToSet As String) As IRequest()

            ' Only element 0 is filled, and callers use only that one. It sets the flag to 'N' on
            ' this customer's other rows, whose CUS_ADDRESS_ID differs, that currently hold 'Y';
            ' this row's own flag goes out with its insert or update.
            Dim arrUpdateREquest(1) As UpdateRequest

            arrUpdateREquest(0) = New UpdateRequest
            With arrUpdateREquest(0)
                .TableName = Me.Schema.TableName
                .AddColumn(FlagToSet, "'N'")
                .AddCondition("master_customer_id=" & Functions.QuoteString(Me.MasterCustomerId))
                .AddCondition("sub_customer_id=" & Me.SubCustomerId.ToString)
                .AddCondition("CUS_ADDRESS_ID <> " & Me.CustomerAddressId.ToString)
                .AddCondition(FlagToSet & "='Y'")
            End With

            Return arrUpdateREquest
        End Function


        ''' <summary>
        ''' Decides whether an audit history entry is needed. Detail fields count only when the
        ''' detail itself is an update. Address fields are compared whenever the address is loaded,
        ''' so an edited address on an unchanged detail is still audited.
        ''' </summary>
        Protected Overrides Sub LogAddressChangeInformation()
            Dim recordCustomerAddressChange As Boolean = False
            Dim recordAddressChange As Boolean = False

            If Me.ObjectState = Enumerations.BusinessObjectState.Update Then
                ' HaveFieldsChanged takes a comma-separated list of column names and compares each
                ' current value with its original version.
                If Me.HaveFieldsChanged(Me.SourceRow, "label_name,company_name,attention_line,personal_line,job_title,mail_stop,address_status_code") Then
                    recordCustomerAddressChange = True
                End If
            End If

            If Not Me.Address Is Nothing AndAlso Me.HaveFieldsChanged(Me.Address.SourceRow, "address_1,address_2,address_3,address_4,city,state,postal_code,country_code,country_descr,county") Then
                recordAddressChange = True
            End If

            If recordCustomerAddressChange Or recordAddressChange Then
                CreateAuditRecord()
            End If
        End Sub

        ''' <summary>
        ''' Fills one history entry with the current values and the original row values of the
        ''' detail and its address.
        ''' </summary>
        Private Sub CreateAuditRecord()
            Dim nextHistoryBO As API.CustomerInfo.ICustomerAddressHistory = Nothing
            Dim i As Integer

            ' An entry already pending insert is reused, so repeated Validate calls before a save
            ' update one history record rather than adding more.
            For i = 0 To Me.Histories.Count - 1
                If Me.Histories.Item(i).ObjectState = Enumerations.BusinessObjectState.Insert Then
                    nextHistoryBO = Me.Histories.Item(i)
                    Exit For
                End If
            Next

            If nextHistoryBO Is Nothing Then
                nextHistoryBO = Me.Histories.AddNew
            End If

            With nextHistoryBO

                'new values
                .NewAddressTypeCode = Me.AddressTypeCode
                .NewAddressStatusCode = Me.AddressStatusCode
                .NewAddressLabel = Me.FormattedDetail
                .NewLabelName = Me.LabelName
                .NewCompanyName = Me.CompanyName

                .NewAttentionLine = Me.AttentionLine
                .NewJobTitle = Me.JobTitle
                .NewPersonalLine = Me.PersonalLine
                .NewMailStop = Me.MailStop
                If Not Me.Address Is Nothing Then
                    .NewAddress1 = Me.Address.Address1
                    .NewAddress2 = Me.Address.Address2
                    .NewAddress3 = Me.Address.Address3
                    .NewAddress4 = Me.Address.Address4
                    .NewCity = Me.Address.City
                    .NewState = Me.Address.State
                    .NewPostalCode = Me.Address.PostalCode
                    .NewCountryCode = Me.Address.CountryCodeString
                    .NewCountryDescription = Me.Address.CountryDescription
                    .NewCounty = Me.Address.County
                End If

                'old values
                .OldAddressTypeCode = .OldAddressTypeCode.List(Convert.ToString(Me.SourceRow("ADDRESS_TYPE_CODE", DataRowVersion.Original))).ToCodeObject
                ' Old values come from the Original row version. Codes are turned back into code
                ' objects through their lists, and text fields pass through NVLString.
                .OldAddressStatusCode = .OldAddressStatusCode.List(Convert.ToString(Me.SourceRow("ADDRESS_STATUS_CODE", DataRowVersion.Original))).ToCodeObject
                .OldAddressLabel = NVLString(Me.SourceRow("FORMATTED_DETAIL", DataRowVersion.Original))
                .OldLabelName = NVLString(Me.SourceRow("LABEL_NAME", DataRowVersion.Original))
                .OldCompanyName = NVLString(Me.SourceRow("COMPANY_NAME", DataRowVersion.Original))

                .OldAttentionLine = NVLString(Me.SourceRow("ATTENTION_LINE", DataRowVersion.Original))
                .OldJobTitle = NVLString(Me.SourceRow("JOB_TITLE", DataRowVersion.Original))
                .OldPesonalLine = NVLString(Me.SourceRow("PERSONAL_LINE", DataRowVersion.Original))
                .OldMailStop = NVLString(Me.SourceRow("MAIL_STOP", DataRowVersion.Original))

                If Not Me.Address Is Nothing Then
                    ' Address fields use the address row's own original version, separately from
                    ' whether the detail row changed.
                    .OldAddress1 = NVLString(Me.Address.SourceRow("ADDRESS_1", DataRowVersion.Original))
                    .OldAddress2 = NVLString(Me.Address.SourceRow("ADDRESS_2", DataRowVersion.Original))
                    .OldAddress3 = NVLString(Me.Address.SourceRow("ADDRESS_3", DataRowVersion.Original))
                    .OldAddress4 = NVLString(Me.Address.SourceRow("ADDRESS_4", DataRowVersion.Original))
                    .OldCity = NVLString(Me.Address.SourceRow("CITY", DataRowVersion.Original))
                    .OldState = NVLString(Me.Address.SourceRow("STATE", DataRowVersion.Original))
                    .OldPostalCode = NVLString(Me.Address.SourceRow("POSTAL_CODE", DataRowVersion.Original))
                    .OldCountryCode = NVLString(Me.Address.SourceRow("COUNTRY_CODE", DataRowVersion.Original))
                    .OldCountryDescription = NVLString(Me.Address.SourceRow("COUNTRY_DESCR", DataRowVersion.Original))
                    .OldCounty = NVLString(Me.Address.SourceRow("COUNTY", DataRowVersion.Original))
                End If
            End With


        End Sub

        ''' <summary>
        ''' Gives this detail its own copy of a linked company address. A new address is added to
        ''' the parent customer and filled from the linked address's columns, then the detail is
        ''' pointed at it and the company link is cleared. Returns False with a DelinkAddressIssue
        ''' when the parent is not a customer or the copy fails.
        ''' </summary>
        Public Overrides Function DelinkAddress() As Boolean
            Dim result As Boolean = True
            Dim oCustomer As API.CustomerInfo.ICustomer = Nothing
            Dim oNewAddress As API.CustomerInfo.ICustomerAddress = Nothing
            Dim olinkedAddress As API.CustomerInfo.ICustomerAddress = Nothing
            Dim oAddressCollection As API.CustomerInfo.ICustomerAddresses = Nothing

            With Me
                If Not .Container.ParentObject Is Nothing AndAlso TypeOf (.Container.ParentObject) Is API.CustomerInfo.ICustomer Then
                    oCustomer = DirectCast(.Container.ParentObject, API.CustomerInfo.ICustomer)
                Else
                    DelinkAddressIssue.Assert(True, Me, "Customer not available in collection")
                    result = False
                End If

                If oCustomer Is Nothing Then
                    DelinkAddressIssue.Assert(True, Me, "Customer not available in collection")
                    result = False
                Else
                    oNewAddress = oCustomer.Addresses.AddNew
                    olinkedAddress = .Address

                    'Filling Address Object in case where CustomerAddressDetailBO is filled without Address
                    If olinkedAddress Is Nothing Then
                        ' When the detail was loaded without its address, the address is filled by
                        ' id into a separate collection and its first item is used.
                        oAddressCollection = DirectCast(Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerAddresses"), API.CustomerInfo.ICustomerAddresses)
                        oAddressCollection.Fill(.CustomerAddressId)
                        olinkedAddress = oAddressCollection(0)
                    End If


                    If Not Me.CloneAddress(oNewAddress, olinkedAddress) Then
                        DelinkAddressIssue.Assert(True, Me, "Address record could not be created.")
                        result = False
                    Else
                        ' Pointing the detail at the new id and resetting the Address child makes
                        ' later reads return the copy. Clearing the company fields makes
                        ' IsAddressLinked False.
                        .CustomerAddressId = oNewAddress.CustomerAddressId
                        Me.Children.Item("Address").IsFilled = False
                        .CompanyMasterCustomer = ""
                        .CompanySubCustomer = 0
                    End If
                    oAddressCollection = Nothing
                    olinkedAddress = Nothing
                End If
            End With
            Return result

        End Function
        ''' <summary>
        ''' Moves this detail to priority 0. The current primary's id and type are read before the
        ''' renumbering. When PrimaryAddressPropagation is AUTO, compared in upper case, they go to
        ''' the customer's order collection together with values read again afterwards. A detail at
        ''' priority 0 or below returns True without changes.
        ''' </summary>
        Public Overrides Function MakeAddressPrimary() As Boolean
            Dim addrDetailMasterCustID As Long = Me.CustomerInformation.PrimaryAddress.CustomerAddressId
            Dim addrDetailTypeCOde As String = Me.CustomerInformation.PrimaryAddress.AddressTypeCodeString
            Dim result As Boolean = True
            If Me.PrioritySeq > 0 Then
                result = UpdateAddressPriority()
                If result AndAlso CALNENIX.Global.App.ApplicationRuntimeParameters.PrimaryAddressPropagation.ToUpper = "AUTO" Then
                    If Not Me.Container.ParentObject Is Nothing Then
                        If TypeOf Container.ParentObject Is API.CustomerInfo.ICustomer Then
                            Dim oCustomerBO As API.CustomerInfo.ICustomer = Me.Container.ParentObject
                            If Not oCustomerBO.OrdersPerAddressID Is Nothing Then
                                oCustomerBO.OrdersPerAddressID.FillOrdersCollection(addrDetailMasterCustID, addrDetailTypeCOde, Me.CustomerInformation.PrimaryAddress.CustomerAddressId, Me.CustomerInformation.PrimaryAddress.AddressTypeCodeString)
                            End If
                        End If
                    End If
                End If
            Else
                result = True
            End If
            Return result
        End Function


        ''' <summary>
        ''' Sets the status to BAD and marks it as set by hand, unless CanMarkAddressBad reports
        ''' committee members on this address whose prompt is unanswered or declined.
        ''' </summary>
        Public Overrides Function MakeAddressBad() As Boolean

            Dim result As Boolean = True
            If Me.CanMarkAddressBad Then
                Me.AddressStatusCode = Me.AddressStatusCode.List("BAD").ToCodeObject
                Me.ManualBadStatusFlag = True
            Else
                result = False
            End If
            Return result
        End Function

        ''' <summary>
        ''' With no committee member on this address the answer is True at once. Otherwise the issue
        ''' is asserted and ProcessUserResponse returns False until the user answers Yes.
        ''' </summary>
        Private Function CanMarkAddressBad() As Boolean
            Dim result As Boolean = True
            Dim BadAddressIssueKey As String = String.Empty

            'we're going to assert the Bad Address issue every time CanMarkAddressBad is called 
            'only when  there are member's who has this address till the user resolves the issue
            FillCommitteeMembers()

            If _oCommitteeMembers.Count > 0 Then
                BadAddressIssue.Assert(True, Me)
                result = ProcessUserResponse()
            End If


            Return result
        End Function


        'Loads the committee members who use this address, once
        Private Sub FillCommitteeMembers()
            If _oCommitteeMembers Is Nothing Then
                ' The filter matches members by this detail's customer, sub customer, address id
                ' and type code. Because the load happens only once, later changes to those values
                ' do not reload it.
                _oCommitteeMembers = Me.GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMembers")
                With _oCommitteeMembers
                    With .Filter
                        .Add("MemberMasterCustomer", Me.MasterCustomerId)
                        .Add("MemberSubCustomer", CStr(Me.SubCustomerId))
                        .Add("MemberAddressId", CStr(Me.CustomerAddressId))
                        .Add("MemberAddressTypeCode", Me.AddressTypeCodeString)
                    End With
                    .Fill()
                End With
            End If
        End Sub

        'Processes the response from the user about the bad address issue
        Private Function ProcessUserResponse() As Boolean
            ' Returns False while the bad-address prompt exists unanswered or answered No, and
            ' True when there is no prompt or the answer is Yes. A Yes detaches every loaded
            ' committee member from this address, sets the status to BAD by hand and retracts the
            ' prompt.
            Dim bResult As Boolean = True
            Dim BadAddressIssueKey As String = String.Empty
            BadAddressIssueKey = BadAddressIssue.GetKey(Me)

            If Me.ValidationIssues.Contains(BadAddressIssueKey) AndAlso Not Me.ValidationIssues.Item(BadAddressIssueKey).Responded Then
                bResult = False
            ElseIf Me.ValidationIssues.Contains(BadAddressIssueKey) AndAlso Me.ValidationIssues.Item(BadAddressIssueKey).Responded _
            AndAlso Me.ValidationIssues.Item(BadAddressIssueKey).Response.StandardResponseValue = Core.Validation.StandardResponseEnum.No Then
                bResult = False ' No was responded 
            End If
            If Me.ValidationIssues.Contains(BadAddressIssueKey) AndAlso Me.ValidationIssues.Item(BadAddressIssueKey).Responded _
            AndAlso Me.ValidationIssues.Item(BadAddressIssueKey).Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then 'Yes was responded 
                Dim oCommitteeMemberBO As API.CommitteeInfo.ICommitteeMember
                FillCommitteeMembers()
                ' The cleared MemberAddressId and type code are saved by GetCommands together with
                ' the status change to BAD.
                For Each oCommitteeMemberBO In _oCommitteeMembers
                    oCommitteeMemberBO.SetNull("MemberAddressId")
                    oCommitteeMemberBO.MemberAddressTypeCode.Code = String.Empty
                Next
                Me.AddressStatusCode = Me.AddressStatusCode.List("BAD").ToCodeObject
                Me.ManualBadStatusFlag = True
                BadAddressIssue.Assert(False, Me)
            End If
            Return bResult
        End Function

        ''' <summary>
        ''' True when a company is set and the loaded address belongs to a different master customer
        ''' than this detail. The other paths leave the getter without a Return, which in Visual
        ''' Basic yields False, including when the address is not loaded.
        ''' </summary>
        Public Overrides ReadOnly Property IsAddressLinked() As Boolean
            Get
                If Me.CompanyMasterCustomer.Length > 0 Then
                    If Not Me.Address Is Nothing Then
                        If Me.MasterCustomerId = Me.Address.MasterCustomerId Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Assigns the attention customer and fills the attention line from that customer's label
        ''' name. The new ids are kept only when the customer loads with record type I; otherwise
        ''' the original ids are put back. An empty master id clears the attention line instead.
        ''' </summary>
        Private Sub SetAttentionCustomerID(ByVal pstrMasterCustomerID As String, Optional ByVal pintSubCustomerID As Integer = 0)
            Dim customerExists As Boolean = False
            Dim strOrigAttentionCustomerID As String = MyBase.AttentionMasterCustomer
            Dim intOrigAttentionSubCustomer As Integer = MyBase.AttentionSubCustomer

            ' Built from customer, sub customer, address id and type code plus a fixed suffix, so
            ' the removal touches only this detail's issue.
            Dim IssueKey As String = MasterCustomerId & SubCustomerId.ToString & CustomerAddressId.ToString & AddressTypeCodeString & "INVALID_ATTN_CUSTOMER"
            Me.ValidationIssues.Remove(IssueKey)

            MyBase.AttentionMasterCustomer = pstrMasterCustomerID
            MyBase.AttentionSubCustomer = pintSubCustomerID

            ' The AttentionCustomer child is reset so the lookup below reads the customer for the
            ' new ids.
            If Me.Children.Contains("AttentionCustomer") Then
                Me.Children.Item("AttentionCustomer").IsFilled = False
            End If

            If MyBase.AttentionMasterCustomer = "" Then
                Me.AttentionLine = ""
            Else

                If Not Me.AttentionCustomer Is Nothing Then
                    AttentionCustomerHasToBeAnIndividualIssue.Assert(Me.AttentionCustomer.RecordType <> "I", Me.ValidationIssues, Me)
                    If Me.AttentionCustomer.RecordType = "I" Then
                        Me.AttentionLine = Me.AttentionCustomer.LabelName
                    Else
                        customerExists = True
                    End If
                Else
                    customerExists = True
                End If

                If customerExists Then
                    MyBase.AttentionMasterCustomer = strOrigAttentionCustomerID
                    MyBase.AttentionSubCustomer = intOrigAttentionSubCustomer
                End If
            End If

        End Sub
        'Overriding the property to set Formatted Detail
        Public Overrides Property AttentionMasterCustomer() As String
            Get
                Return MyBase.AttentionMasterCustomer
            End Get
            Set(ByVal Value As String)
                ' Goes through SetAttentionCustomerID with the current sub customer, so the
                ' assignment is undone when that customer is rejected.
                SetAttentionCustomerID(Value, Me.AttentionSubCustomer)
            End Set
        End Property

        Public Overrides Property AttentionLine() As String
            Get
                Return MyBase.AttentionLine
            End Get
            Set(ByVal Value As String)
                ' Only a real change rebuilds FormattedDetail. The JobTitle, LabelName, MailStop
                ' and PersonalLine setters follow the same pattern.
                If Value <> Me.AttentionLine Then
                    MyBase.AttentionLine = Value
                    Me.BuildFormattedDetail()
                End If
            End Set
        End Property

        Public Overrides Property CompanyName() As String
            Get
                Return MyBase.CompanyName
            End Get
            Set(ByVal Value As String)
                Dim capRule As Enumerations.CapitalizationRuleEnum
                ' For a linked company the name is stored as given: the schema capitalization rule
                ' is switched off around the assignment and restored afterwards. Unlinked details
                ' keep the normal capitalization.
                If Value <> Me.CompanyName Then
                    If Not String.IsNullOrEmpty(Me.CompanyMasterCustomer) AndAlso Not DirectCast(Me.Schema.Item("CompanyName"), StringValuePropertyInfo) Is Nothing Then
                        capRule = DirectCast(Me.Schema.Item("CompanyName"), StringValuePropertyInfo).Capitalization
                        DirectCast(Me.Schema.Item("CompanyName"), StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.None
                        MyBase.CompanyName = Value
                        DirectCast(Me.Schema.Item("CompanyName"), StringValuePropertyInfo).Capitalization = capRule
                    Else
                        MyBase.CompanyName = Value
                    End If
                    Me.BuildFormattedDetail()
                End If
            End Set
        End Property

        Public Overrides Property JobTitle() As String
            Get
                Return MyBase.JobTitle
            End Get
            Set(ByVal Value As String)
                If Value <> Me.JobTitle Then
                    MyBase.JobTitle = Value
                    Me.BuildFormattedDetail()
                End If
            End Set
        End Property

        Public Overrides Property LabelName() As String
            Get
                Return MyBase.LabelName
            End Get
            Set(ByVal Value As String)
                If Value <> Me.LabelName Then
                    MyBase.LabelName = Value
                    Me.BuildFormattedDetail()
                End If
            End Set
        End Property

        Public Overrides Property MailStop() As String
            Get
                Return MyBase.MailStop
            End Get
            Set(ByVal Value As String)
                If Value <> Me.MailStop Then
                    MyBase.MailStop = Value
                    Me.BuildFormattedDetail()
                End If
            End Set
        End Property

        Public Overrides Property PersonalLine() As String
            Get
                Return MyBase.PersonalLine
            End Get
            Set(ByVal Value As String)
                If Value <> Me.PersonalLine Then
                    MyBase.PersonalLine = Value
                    Me.BuildFormattedDetail()
                End If

            End Set
        End Property

        Public Overrides Property AddressStatusCode As ICode
            Get
                Return MyBase.AddressStatusCode
            End Get
            Set(ByVal Value As ICode)
                ' A change from BAD to GOOD is refused while the detail is linked to an address
                ' that is itself BAD; otherwise such a change clears the manual bad flag. For
                ' example, linked, company address BAD, set GOOD: the string goes back to BAD, and
                ' since it is unchanged nothing else happens.
                Dim CurrentSTatus As String = MyBase.AddressStatusCodeString
                MyBase.AddressStatusCode = Value
                If MyBase.AddressStatusCodeString = "GOOD" And CurrentSTatus = "BAD" Then
                    If Me.IsAddressLinked AndAlso Me.Address.AddressStatusCodeString = "BAD" Then
                        MyBase.AddressStatusCodeString = "BAD"
                    ElseIf Me.ManualBadStatusFlag Then
                        Me.ManualBadStatusFlag = False
                    End If
                End If
                ' On a real change, an unlinked detail pushes the status to its own address, and
                ' BAD also marks that address as validated. Linked or not, the change date is
                ' stamped with the server time.
                If CurrentSTatus <> MyBase.AddressStatusCodeString Then
                    If Not Me.IsAddressLinked AndAlso Not Me.Address Is Nothing Then
                        If Not StringsEqual(Me.Address.AddressStatusCodeString, MyBase.AddressStatusCodeString) Then Me.Address.AddressStatusCodeString = MyBase.AddressStatusCodeString
                        If StringsEqual(MyBase.AddressStatusCodeString, "BAD") Then
                            Me.Address.IsAddressValidated = True
                        End If
                    End If
                    Me.AddressStatusChangeDate = CALNENIX.Global.App.ServerDateTime
                End If
            End Set
        End Property

        Public Overrides Property AddressTypeCode As ICode
            Get
                Return MyBase.AddressTypeCode
            End Get
            Set(ByVal Value As ICode)
                ' BLANK empties the street lines, city, state and postal code of a populated
                ' address, sets the status to BAD and makes those address fields optional. Any
                ' other type makes them required again; country and county are not touched.
                If Value.Code = "BLANK" Then
                    If Not Me.Address Is Nothing Then
                        If IsAddressPopulated() Then
                            Me.Address.Address1 = ""
                            Me.Address.Address2 = ""
                            Me.Address.Address3 = ""
                            Me.Address.Address4 = ""
                            Me.Address.City = ""
                            Me.Address.State = ""
                            Me.Address.PostalCode = ""
                        End If
                    End If
                End If
                If StringsEqual(Value.Code, "BLANK", True) = True Then
                    Me.AddressStatusCodeString = "BAD"
                End If

                If Not Me.Address Is Nothing Then
                    Me.Address.Required("Address1") = Not StringsEqual(Value.Code, "BLANK")
                    Me.Address.Required("PostalCode") = Not StringsEqual(Value.Code, "BLANK")
                    Me.Address.Required("City") = Not StringsEqual(Value.Code, "BLANK")
                    Me.Address.Required("State") = Not StringsEqual(Value.Code, "BLANK")
                End If


                ' The base value is assigned last, after the address has been adjusted.
                MyBase.AddressTypeCode = Value
            End Set
        End Property

        Public Overrides ReadOnly Property AddressTypeCodeList() As Core.ICodeList
            Get
                ' For a new detail of a known customer, the list is filtered by the customer's
                ' record type and filled. In every other case, the lookup is built from a null
                ' business context with no record type.
                If Me.ObjectState = Enumerations.BusinessObjectState.Insert AndAlso Me.MasterCustomerId.Length > 0 AndAlso Not Me.CustomerInformation Is Nothing Then
                    _AddressTypeCode = New Core.CustomerAddressTypeLookup(Nothing, "", Me.CustomerInformation.RecordType)
                    _AddressTypeCode.FillList()

                Else
                    _AddressTypeCode = New Core.CustomerAddressTypeLookup(CType(Nothing, Core.BusinessContext))
                End If
                Return _AddressTypeCode.List
            End Get
        End Property
        Public Overrides Property RecurFlag() As Boolean
            Get
                Return MyBase.RecurFlag
            End Get
            Set(ByVal Value As Boolean)
                ' Recurrence is accepted only when both seasonal start and end dates are set;
                ' otherwise the flag is forced False whatever is passed.
                If Not Me.SourceRow.IsNull("SEASONAL_START_DATE") AndAlso Not Me.SourceRow.IsNull("SEASONAL_END_DATE") Then
                    MyBase.RecurFlag = Value
                Else
                    MyBase.RecurFlag = False
                End If
            End Set
        End Property
        Public Overrides Property DirectoryFlag() As Boolean
            Get
                Return MyBase.DirectoryFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.DirectoryFlag = Value
                ' Directory listing and confidentiality exclude each other. The issue is asserted
                ' when both are on and retracted otherwise, and the directory flag just set is
                ' turned back off.
                DirectoryFlagCannotBeTurnedOnIssue.Assert(Me.DirectoryFlag AndAlso Me.ConfidentialFlag, Me.ValidationIssues, Me)
                If Me.DirectoryFlag AndAlso Me.ConfidentialFlag Then MyBase.DirectoryFlag = False
            End Set
        End Property

        Public Overrides Property WebMobileDirectory() As Boolean
            Get
                Return MyBase.WebMobileDirectory
            End Get
            Set(ByVal Value As Boolean)
                MyBase.WebMobileDirectory = Value
                ' WebMobileDirectory follows the same rule against ConfidentialFlag.
                DirectoryFlagCannotBeTurnedOnIssue.Assert(Me.WebMobileDirectory AndAlso Me.ConfidentialFlag, Me.ValidationIssues, Me)
                If Me.WebMobileDirectory AndAlso Me.ConfidentialFlag Then MyBase.WebMobileDirectory = False
            End Set
        End Property
        Public Overrides Property ConfidentialFlag() As Boolean
            Get
                Return MyBase.ConfidentialFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.ConfidentialFlag = Value
                ' Checks only against DirectoryFlag. When both would be on, the confidential
                ' setting is the one rejected, and the directory flag stays on.
                DirectoryFlagCannotBeTurnedOnIssue.Assert(Me.DirectoryFlag AndAlso Me.ConfidentialFlag, Me.ValidationIssues, Me)
                If Me.DirectoryFlag AndAlso Me.ConfidentialFlag Then MyBase.ConfidentialFlag = False
            End Set
        End Property
        Public Overrides Property CreateCorporateRelationshipFlag() As Boolean
            Get
                Return Me._mboolCreateCorporateRelationship
            End Get
            Set(ByVal Value As Boolean)
                Me._mboolCreateCorporateRelationship = Value
            End Set
        End Property
        Public Overrides ReadOnly Property AddressLabel() As String
            Get
                ' The address type code goes on the first line, followed by the label and the
                ' formatted address.
                Return Me.AddressTypeCodeString & Environment.NewLine &
                    Me.AddressLabelWithoutAddressTypeCode
            End Get
        End Property
        Public Overrides ReadOnly Property AddressLabelWithHTMLLineBrakes As String
            Get
                ' CR LF pairs and lone CR characters become <BR>; a lone LF is left as it is.
                Return Me.AddressLabel.Replace(Environment.NewLine, "<BR>").Replace(ChrW(&HD) & ChrW(&HA), "<BR>").Replace(ChrW(&HD), "<BR>")

            End Get
        End Property
        Public Overrides ReadOnly Property AddressLabelWithoutAddressTypeCode() As String
            Get
                ' FormattedDetail ends with the line break BuildFormattedDetail appends; the text
                ' is cut at its last CR LF before the address goes on. For example, 'A' CR LF 'B'
                ' CR LF becomes 'A' CR LF 'B', then CR LF and the formatted address. No break, or
                ' one at position 0, keeps the text whole.
                Dim stTemp As String = Me.FormattedDetail
                If Me.FormattedDetail.LastIndexOf(ChrW(&HD) & ChrW(&HA)) > 0 Then
                    stTemp = stTemp.Substring(0, stTemp.LastIndexOf(ChrW(&HD) & ChrW(&HA)))
                ElseIf Me.FormattedDetail.LastIndexOf(ChrW(&HD)) > 0 Then
                    stTemp = stTemp.Substring(0, stTemp.LastIndexOf(ChrW(&HD)))
                    If Me.FormattedDetail.LastIndexOf(ChrW(&HD) & ChrW(&HA)) > 0 Then
                        stTemp = stTemp.Substring(0, stTemp.LastIndexOf(ChrW(&HD) & ChrW(&HA)))
                    End If
                End If
                stTemp &= ChrW(&HD) & ChrW(&HA)
                Return stTemp & Me.Address.FormattedAddress
            End Get
        End Property
        Public Overrides ReadOnly Property AddressLabelWithoutAddressTypeCodeAndStreet() As String
            Get
                ' Label name and the address's city, state and country line, without the street
                ' lines.
                Return Me.LabelName & Environment.NewLine &
                    Me.Address.GetFormattedCityStateAndCountry
            End Get
        End Property
        Public Overrides ReadOnly Property AddressLabelWithAddressID() As String
            Get
                ' Same as AddressLabel, with the customer address id added to the type code line.
                Return Me.AddressTypeCodeString & " (Address ID " & Me.CustomerAddressId.ToString & ")" & Environment.NewLine &
              Me.AddressLabelWithoutAddressTypeCode
            End Get
        End Property
        'overrided in order to fix bugid-18859,we change the way Configuration label is fetched,
        'earlier customer type cuistomization was used to fetch the lines,now we are using address detail customization for both customer type and type of customer,
        'like individual,organizastion,subsidiary
        Protected Overrides Sub BuildFormattedDetail()
            ' Builds FormattedDetail from the cached detail structure of the customer's record
            ' type, sorted by line number and position. Each label entry whose column matches a
            ' string property of this schema adds its prefix, value and delimiter. A change of
            ' line number starts a new line, and lines that are blank after trimming are dropped.
            ' Nothing happens when there is no customer.
            Dim i As Integer

            Dim strLineToBuild, strDetail, strLineNumber As String
            strLineToBuild = String.Empty
            strDetail = String.Empty
            strLineNumber = String.Empty

            Dim oCustomerInfo As API.CustomerInfo.ICustomer = Nothing
            oCustomerInfo = Me.CustomerInformation

            If oCustomerInfo Is Nothing Then Exit Sub

            Try

                Dim bPropertyOnDetailAndSchema As Boolean = False

                Try

                    'Get the appropriate structure
                    With CachedApplicationData.ApplicationDataCache.CustomerAddressDetailStructures(oCustomerInfo.RecordType)

                        .Sort(New String() {"LineNumber", "Position"})

                        strDetail = ""
                        strLineNumber = ""
                        For i = 0 To .Count - 1

                            If .Item(i).LabelFlag Then

                                If strLineNumber <> "" Then
                                    If .Item(i).LineNumber <> CType(strLineNumber, Double) Then
                                        If strLineToBuild.TrimEnd <> "" Then
                                            If strDetail = "" Then
                                                strDetail += strLineToBuild
                                            Else
                                                strDetail += Environment.NewLine & strLineToBuild
                                            End If
                                        End If

                                        strLineToBuild = ""
                                    End If
                                End If

                                'Now we don,t have to use address type configuration for configuration label we are using address detail object to do so..
                                Dim additionalPropertyInSchema As IPropertyInfo = Nothing
                                bPropertyOnDetailAndSchema = False
                                For Each additionalPropertyInSchema In Me.Schema.ValueProperties

                                    ' The structure names database columns, so the match is on
                                    ' ColumnName while the value is read through the property
                                    ' name.
                                    If TypeOf (additionalPropertyInSchema) Is IStringValuePropertyInfo AndAlso DirectCast(additionalPropertyInSchema, IStringValuePropertyInfo).ColumnName = .Item(i).FieldName Then
                                        bPropertyOnDetailAndSchema = True
                                        Exit For
                                    End If
                                Next

                                ' An empty value adds nothing, not even its prefix or delimiter.
                                If bPropertyOnDetailAndSchema AndAlso (Me.GetPropertyValue(additionalPropertyInSchema.Name) <> "") Then
                                    strLineToBuild = strLineToBuild & .Item(i).Prefix & Me.GetPropertyValue(additionalPropertyInSchema.Name) & .Item(i).Delimiter
                                End If
                                strLineNumber = .Item(i).LineNumber
                            End If

                        Next

                        ' The last line is flushed after the loop, because inside it only a change
                        ' of line number flushes.
                        If strLineToBuild.TrimEnd <> "" Then
                            If strDetail = "" Then
                                strDetail += strLineToBuild
                            Else
                                strDetail += Environment.NewLine & strLineToBuild
                            End If
                        End If

                        ' Set the property
                        Me.Schema.Item("FormattedDetail").IsReadOnly.OnInsert = False
                        Me.Schema.Item("FormattedDetail").IsReadOnly.OnUpdate = False

                        ' FormattedDetail is read-only in the schema; the lock is lifted only
                        ' around this assignment.
                        Me.FormattedDetail = strDetail & Environment.NewLine

                        Me.Schema.Item("FormattedDetail").IsReadOnly.OnInsert = True
                        Me.Schema.Item("FormattedDetail").IsReadOnly.OnUpdate = True
                    End With
                Catch ex As Exception
                    ' Any failure is thrown again as a plain Exception carrying the original
                    ' message.
                    Throw New Exception(ex.Message)
                End Try

            Finally
                oCustomerInfo = Nothing
            End Try
        End Sub
#End Region

#Region " Set Read Only Properties based on Company Master Customer and Sub Customer"
        ''' <summary>
        ''' Sets each value property's read-only state to the opposite of bReadOnly, so True makes
        ''' them editable. The audit and concurrency properties are left as they are.
        ''' </summary>
        Private Sub SetReadOnlyProperties(ByVal bReadOnly As Boolean)
            Dim addressDetailPropertyInfo As Core.IValuePropertyInfo

            For Each addressDetailPropertyInfo In Me.Schema.ValueProperties
                Select Case addressDetailPropertyInfo.Name.ToUpper
                    Case "ADDEDBY", "ADDEDON", "CHANGEDBY", "CHANGEDON", "CONCURRENCYID" 'Never set these properties to be read only
                        Exit Select
                    Case Else
                        Me.ReadOnly(addressDetailPropertyInfo.Name) = Not bReadOnly
                End Select
            Next
        End Sub

#End Region


        ''' <summary>
        ''' True when any of the four street lines, city, state or postal code has text; country and
        ''' county are not considered.
        ''' </summary>
        Private Function IsAddressPopulated() As Boolean
            Dim blnAddressPopulated As Boolean = False
            If Me.Address.Address1 = "" AndAlso Me.Address.Address2 = "" AndAlso Me.Address.Address3 = "" AndAlso Me.Address.Address4 = "" AndAlso Me.Address.City = "" _
                  AndAlso Me.Address.State = "" AndAlso Me.Address.PostalCode = "" Then
                Return blnAddressPopulated
            Else
                blnAddressPopulated = True
            End If
            Return blnAddressPopulated
        End Function

        'Bug#3263 Clear duplicate billToflag or shipToflag validation issues after ship to or b to flags cleared
        Private Sub ClearCustomerDuplicateValidationIssue()
            ' Finds unanswered duplicate bill-to and ship-to prompts by their key prefix and
            ' removes at most one of each kind. When several unanswered keys of one kind exist,
            ' the last one found is removed. Removal happens after the loop, so the collection is
            ' not changed while it is enumerated.
            Dim mbextstrCustomerDuplicateAtValidateShipID As String = ""
            Dim mbextstrCustomerDuplicateAtValidateBillID As String = ""
            For Each oIssue As Core.Validation.IIssue In Me.ValidationIssues
                If oIssue.Key.Contains("CALNENIX.API.Base.CustomerInfo.MarkAddressAsBillToORShipToIssueShip") Then
                    If oIssue.Responded = False Then
                        mbextstrCustomerDuplicateAtValidateShipID = oIssue.Key
                    End If
                ElseIf oIssue.Key.Contains("CALNENIX.API.Base.CustomerInfo.MarkAddressAsBillToORShipToIssueBill") Then
                    If oIssue.Responded = False Then
                        mbextstrCustomerDuplicateAtValidateBillID = oIssue.Key
                    End If
                End If
            Next
            If Not mbextstrCustomerDuplicateAtValidateShipID = "" Then
                Me.ValidationIssues.Remove(mbextstrCustomerDuplicateAtValidateShipID)
            End If
            If Not mbextstrCustomerDuplicateAtValidateBillID = "" Then Me.ValidationIssues.Remove(mbextstrCustomerDuplicateAtValidateBillID)
        End Sub

        ''' <summary>
        ''' Compares the current and original value of each listed column after NVLString. For
        ''' example, 'label_name,job_title' returns True as soon as either column differs, and False
        ''' when none does.
        ''' </summary>
        Private Function HaveFieldsChanged(ByRef SourceRowToCheck As DataRow, ByVal FieldsToCheck As String) As Boolean
            Dim i As Integer
            Dim vArray() As String

            vArray = Split(FieldsToCheck, ",")

            For i = 0 To vArray.GetLength(0) - 1
                If NVLString(SourceRowToCheck(vArray(i))) <> NVLString(SourceRowToCheck(vArray(i), DataRowVersion.Original)) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Copies each column of the old address row into the new one. The id and the two mod
        ''' columns keep the new row's values, the customer ids come from this detail, and the
        ''' concurrency id starts at 0. Returns True when the copy completes.
        ''' </summary>
        Private Function CloneAddress(ByRef oNewCustomerAddress As API.CustomerInfo.ICustomerAddress, ByRef oOldCustomerAddress As API.CustomerInfo.ICustomerAddress) As Boolean
            Dim dc As DataColumn
            Dim sColName As String
            With oOldCustomerAddress
                With .SourceRow
                    For Each dc In .Table.Columns
                        sColName = dc.ColumnName.ToLower

                        Select Case sColName.ToLower
                            Case "cus_address_id"
                            Case "modoper"
                            Case "moddate"
                            Case "master_customer_id"
                                oNewCustomerAddress.SourceRow(sColName) = Me.MasterCustomerId
                            Case "sub_customer_id"
                                oNewCustomerAddress.SourceRow(sColName) = Me.SubCustomerId
                            Case "concurrency_id"
                                oNewCustomerAddress.SourceRow(sColName) = 0
                            Case Else
                                oNewCustomerAddress.SourceRow(sColName) = .Item(sColName)
                        End Select
                    Next
                End With
            End With
            Return True
        End Function

        'checks to see if duplicate Employm
        Private Function IsDuplicateRelationExist() As Boolean
            ' Checks for a current employment link between this customer and the linked company:
            ' type EMPLOYMENT, code EMPLOYEE, reciprocal EMPLOYER. The end date test is grouped as
            ' END_DATE equal to the NULL parameter OR on or after the server date, so ended
            ' relationships do not count. A failed query gives False.
            Dim result As Boolean = False
            Dim oExistsRequest As SqlObjects.ExistsRequest = Nothing
            Dim oQueryResult As SqlObjects.IQueryResult = Nothing
            oExistsRequest = New SqlObjects.ExistsRequest("CUS_RELATIONSHIP")
            With oExistsRequest
                .Tables.Add("CUS_RELATIONSHIP")
                .QueryParameters.Add("CUS_RELATIONSHIP", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", Me.MasterCustomerId)
                .QueryParameters.Add("CUS_RELATIONSHIP", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", Me.SubCustomerId)
                .QueryParameters.Add("CUS_RELATIONSHIP", "RELATED_MASTER_CUSTOMER_ID", "RELATED_MASTER_CUSTOMER_ID", Me.CompanyMasterCustomer)
                .QueryParameters.Add("CUS_RELATIONSHIP", "RELATED_SUB_CUSTOMER_ID", "RELATED_SUB_CUSTOMER_ID", Me.CompanySubCustomer)
                .QueryParameters.Add("CUS_RELATIONSHIP", "RELATIONSHIP_TYPE", "RELATIONSHIP_TYPE", "EMPLOYMENT")
                .QueryParameters.Add("CUS_RELATIONSHIP", "RELATIONSHIP_CODE", "RELATIONSHIP_CODE", "EMPLOYEE")

                .QueryParameters.Add("CUS_RELATIONSHIP", "RECIPROCAL_CODE", "RECIPROCAL_CODE", "EMPLOYER")

                .QueryParameters.Add(New SqlObjects.ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE1", "NULL", ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo))
                .QueryParameters.Add(New SqlObjects.ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE2", InvariantDateFormat(CALNENIX.Global.App.ServerDateTime.Date), ParameterDirection.Input, SqlObjects.QueryOperatorType.GreaterThanOrEqualTo))
                .QueryParameters("END_DATE1").ParentheseOpen = True
                .QueryParameters("END_DATE2").ConjunctionType = SqlObjects.ConjunctionType.Or
                .QueryParameters("END_DATE2").ParentheseClose = True


            End With
            oQueryResult = CALNENIX.Global.App.Execute(oExistsRequest)

            If oQueryResult.Success Then
                result = (oQueryResult.DataSet.Tables(0).Rows.Count > 0)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Renumbers priorities so this detail becomes 0 and the others follow as 1, 2 and so on in
        ''' their previous order. For example, A 0, B 1, C 2 with C made primary gives C 0, A 1, B
        ''' 2. This detail is matched by address id and type code. Returns False only for an empty
        ''' container.
        ''' </summary>
        Private Function UpdateAddressPriority() As Boolean

            Dim intSeqNo As Integer = 1
            Dim oAddr As API.CustomerInfo.ICustomerAddressDetail
            Dim oAddrToUpdate As API.CustomerInfo.ICustomerAddressDetail
            Dim sortedCollection As List(Of Core.IBusinessObject)
            Dim bHasChildren As Boolean = False
            sortedCollection = Me.Container.GetSortedList("PrioritySeq", System.ComponentModel.ListSortDirection.Ascending)
            For Each oAddressDetail As Core.IBusinessObject In sortedCollection
                bHasChildren = True
                oAddr = Nothing
                oAddr = DirectCast(oAddressDetail, API.CustomerInfo.ICustomerAddressDetail)

                If Me.CustomerAddressId = oAddr.CustomerAddressId AndAlso StringsEqual(Me.AddressTypeCodeString, oAddr.AddressTypeCodeString) Then
                    ' Read-only on PrioritySeq is lifted for the write and then restored to its
                    ' earlier value, here and for the other details.
                    Dim readOnlyvalue As Boolean = Me.ReadOnly("PrioritySeq")
                    Me.ReadOnly("PrioritySeq") = False
                    Me.PrioritySeq = 0
                    Me.ReadOnly("PrioritySeq") = readOnlyvalue
                Else
                    oAddrToUpdate = Nothing
                    ' The other detail is the one taken from the sorted list.
                    oAddrToUpdate = oAddr
                    Dim readOnlyValue As Boolean = oAddrToUpdate.ReadOnly("PrioritySeq")
                    oAddrToUpdate.ReadOnly("PrioritySeq") = False
                    oAddrToUpdate.PrioritySeq = intSeqNo
                    oAddrToUpdate.ReadOnly("PrioritySeq") = readOnlyValue

                    intSeqNo = intSeqNo + 1
                End If
            Next

            Return bHasChildren

        End Function

        ''' <summary>
        ''' With more than one item, returns the highest DirectoryPriority in the container plus 1,
        ''' read late-bound from each item. With one item or no container it returns 0.
        ''' </summary>
        Private Function GetNextDirectoryPriority() As Integer
            Dim count As Integer
            If Not Me.Container Is Nothing AndAlso Me.Container.Count > 1 Then
                count = Me.Container.Cast(Of Object).Max(Function(oAddr) CInt(oAddr.DirectoryPriority)) + 1
                Return count
            End If
            Return 0

        End Function


        ''' <summary>
        ''' Applies the customer type's detail structure to this schema: a required flag and max
        ''' length for each matching string column. Settings from an earlier call are undone first
        ''' from _oldStateForFields, so calls from BuildRow and OnFillComplete do not stack. The
        ''' current values are saved before being overwritten.
        ''' </summary>
        Public Overrides Sub ImposeRequiredAndMaxLength()

            Dim oAddrStruct As API.CustomerInfo.ICustomerAddressDetailStructure
            Dim addressStructures As API.CustomerInfo.ICustomerAddressDetailStructures = Nothing
            Dim infoFound As Integer = 0
            If Not _oldStateForFields Is Nothing Then
                For Each propName As String In _oldStateForFields.Keys
                    ' Each saved value splits on '|' into the required flag, fields(0), and the
                    ' max length, fields(1).
                    Dim fields() As String = _oldStateForFields(propName).ToString.Split(CType("|", Char))
                    'Required.
                    If StringsEqual(fields(0).ToLower, "true") Then
                        Me.Required(propName) = True
                    Else
                        Me.Required(propName) = False
                    End If

                    'MaxLength.
                    CType(Me.Schema.Item(propName), IStringValuePropertyInfo).MaxLength = CInt(fields(1))

                Next
            End If

            _oldStateForFields = Nothing

            'Get required and length information from the customer type structure config
            If Me.CustomerInformation Is Nothing = False Then
                addressStructures = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CUSTOMER_TYPE", CustomerInformation.RecordType).CustomerAddressDetailStructures
            End If
            If Not addressStructures Is Nothing Then

                ' An empty structure list leaves the restored settings in place.
                If addressStructures.Count = 0 Then Exit Sub


                For Each oBOProperty As Core.IPropertyInfo In Me.Schema.ValueProperties
                    If TypeOf oBOProperty Is IStringValuePropertyInfo Then
                        Dim oBOStringProperty As Core.IStringValuePropertyInfo = CType(oBOProperty, Core.IStringValuePropertyInfo)
                        For Each oAddrStruct In addressStructures
                            If oBOStringProperty.ColumnName = oAddrStruct.FieldName Then
                                If _oldStateForFields Is Nothing Then
                                    _oldStateForFields = New System.Collections.Hashtable
                                End If
                                ' Stores the property's state before this call changes it, for
                                ' example 'True|100' for a required field of length 100.
                                _oldStateForFields.Add(oBOStringProperty.Name, String.Format("{0}|{1}", oBOProperty.IsRequired.ToString, oBOStringProperty.MaxLength.ToString))
                                'Required.
                                Me.Required(oBOStringProperty.Name) = oAddrStruct.RequiredFlag

                                'Max Length.
                                oBOStringProperty.MaxLength = oAddrStruct.MaxLength
                                infoFound += 1
                                Exit For
                            End If
                        Next
                    End If
                    ' Stops once every structure entry has matched a property. If an entry names a
                    ' column not in this schema, the count is never reached and all properties are
                    ' visited.
                    If infoFound = addressStructures.Count Then
                        'Now we've imposed all required and max length - so exit.
                        Exit For
                    End If
                Next
            End If
        End Sub



    End Class
End Namespace
