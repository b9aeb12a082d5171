Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace Areas
  ''' <summary>
  ''' The customer job as the back office runs it: a collection from Global, a new individual with
  ''' an address and an e-mail, validated and saved, then found again by a filter.
  ''' </summary>
  Public Class CustomerTests
    ''' <summary>
    ''' A collection of customers of the start's organization and unit, as Global gives it.
    ''' </summary>
    Friend Shared Function GetCustomers() As ICustomers
      Core.DataAccessTests.Connect()
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "Customers"), ICustomers)
    End Function

    ''' <summary>
    ''' Adds an individual named Ada and the new master id, with a home address and, unless
    ''' Nothing, a home e-mail.
    ''' </summary>
    Friend Shared Function AddIndividual(customers As ICustomers, email As String) As ICustomer
      Dim customer As ICustomer = customers.AddNew()
      customer.RecordType = "I"
      Dim detail As ICustomerAddressDetail = customer.CreateDefaultAddress()
      customer.FirstName = "Ada"
      customer.LastName = "Job" & customer.MasterCustomerId
      detail.Address.Address1 = "1 Main Street"
      detail.Address.City = "Springfield"
      detail.Address.PostalCode = "12345"
      If email IsNot Nothing Then
        Dim communication As ICustomerCommunication = customer.Communications.AddNew()
        communication.CommTypeCodeString = "EMAIL"
        communication.CommLocationCode = communication.CommLocationCode.List("HOME").ToCodeObject()
        communication.FormattedPhoneAddress = email
      End If
      Return customer
    End Function

    Friend Shared Sub AssertSaved(collection As IBusinessObjectCollection)
      Assert.True(collection.Save(), String.Join(" ", collection.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message)))
    End Sub

    <Fact>
    Public Sub NewCustomerWithAddressAndEmailSavesAndFillsBack()
      Dim customers As ICustomers = GetCustomers()
      Dim customer As ICustomer = AddIndividual(customers, "ada@example.org")
      customer.Validate()
      Assert.Empty(customer.ValidationIssues)
      AssertSaved(customers)

      Dim found As ICustomers = GetCustomers()
      found.Filter.Add("LastName", customer.LastName)
      found.Fill()
      Dim saved As ICustomer = Assert.Single(found.Cast(Of ICustomer)())
      Assert.Equal("Ada " & customer.LastName, saved.LabelName)
      ' A new customer's label name follows onto its address.
      Dim address As ICustomerAddressDetail = Assert.Single(saved.AddressDetails.Cast(Of ICustomerAddressDetail)())
      Assert.Equal(saved.LabelName, address.LabelName)
      Assert.Equal("Springfield", address.Address.City)
      ' Its formatted address follows the seeded country's address structure; the formatted-address
      ' view labels it under the formatted detail (the label name).
      Dim views As ICustomerFormattedAddressViewList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerFormattedAddressViewList"), ICustomerFormattedAddressViewList)
      views.Filter.Add("CustomerAddressId", address.CustomerAddressId.ToString())
      views.Fill()
      Dim lines As String = "1 Main Street" & Environment.NewLine & "Springfield, 12345"
      Assert.Equal({lines, saved.LabelName & Environment.NewLine & lines}, {address.Address.FormattedAddress, Assert.Single(views.Cast(Of ICustomerFormattedAddressView)()).AddressLabel})
      Assert.Equal("ada@example.org", Assert.Single(saved.Communications.Cast(Of ICustomerCommunication)()).FormattedPhoneAddress)
      Assert.Equal({"FAMILY", "FORMAL", "INFORMAL"}, saved.Salutations.Cast(Of ICustomerSalutation)().Select(Function(s) s.SalutationTypeCode.Code).OrderBy(Function(c) c))
    End Sub

    ''' <summary>
    ''' A saved customer's address edited through its address detail is saved with the customer.
    ''' </summary>
    <Fact>
    Public Sub SavedCustomersAddressEditedThroughItsDetailIsSaved()
      Dim customers As ICustomers = GetCustomers()
      Dim customer As ICustomer = AddIndividual(customers, Nothing)
      AssertSaved(customers)
      Dim found As ICustomers = GetCustomers()
      found.Filter.Add("MasterCustomerId", customer.MasterCustomerId)
      found.Fill()
      Dim address As ICustomerAddress = found(0).AddressDetails(0).Address
      address.City = "Salem"
      AssertSaved(found)

      Dim request As New SelectRequest("CUS_ADDRESS")
      request.Tables.Add("CUS_ADDRESS").ResultColumns.Add("CITY")
      request.Parameters.Add("CUS_ADDRESS", "CUS_ADDRESS_ID", "CUS_ADDRESS_ID", address.CustomerAddressId)
      Assert.Equal("Salem", CStr([Global].App.Execute(New QueryRequest(request)).DataSet.Tables(0).Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' Three home addresses in order; the last one made primary comes first, and the others keep
    ''' their order behind it.
    ''' </summary>
    <Fact>
    Public Sub AddressMadePrimaryKeepsTheOthersInTheirOrder()
      Dim customers As ICustomers = GetCustomers()
      Dim customer As ICustomer = AddIndividual(customers, Nothing)
      For Each city As String In {"Salem", "Shelbyville"}
        Dim detail As ICustomerAddressDetail = customer.CreateDefaultAddress()
        detail.LabelName = customer.LabelName
        detail.PrioritySeq = customer.AddressDetails.Count - 1
        detail.Address.Address1 = "2 Side Street"
        detail.Address.City = city
        detail.Address.PostalCode = "12345"
      Next
      AssertSaved(customers)
      Dim details As ICustomerAddressDetail() = customer.AddressDetails.Cast(Of ICustomerAddressDetail)().ToArray()
      Assert.True(details.Single(Function(d) d.Address.City = "Shelbyville").MakeAddressPrimary())
      Assert.Equal({"Shelbyville", "Springfield", "Salem"}, details.OrderBy(Function(d) d.PrioritySeq).Select(Function(d) d.Address.City))
    End Sub

    ''' <summary>
    ''' A new individual without a last name and a company without a name are refused, each with
    ''' the message of its record type.
    ''' </summary>
    <Fact>
    Public Sub CustomerWithoutANameIsRefusedWithItsRecordTypesMessage()
      Dim customers As ICustomers = GetCustomers()
      Dim individual As ICustomer = AddIndividual(customers, Nothing)
      individual.LastName = ""
      Dim company As ICustomer = customers.AddNew()
      company.RecordType = "C"
      Assert.False(customers.Save())
      individual.Validate()
      company.Validate()
      Assert.Contains("The Individual requires a value for Last Name.", individual.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message))
      Assert.Contains("The Company requires a value for Name.", company.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message))
    End Sub

    ''' <summary>
    ''' A customer key is checked against that very customer, whatever its id looks like: an active
    ''' one passes, an inactive one raises the inactive issue, an all-digit id no customer has is
    ''' refused.
    ''' </summary>
    <Fact>
    Public Sub CustomerKeyIsCheckedAgainstThatCustomer()
      Core.DataAccessTests.Connect()
      Dim issues = Function(master As String) As String()
                     Dim directories As ICustomerDirectories = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerDirectories"), ICustomerDirectories)
                     Dim directory As ICustomerDirectory = directories.AddNew()
                     directory.MasterCustomerId = master
                     directory.SubCustomerId = 0
                     directory.Validate()
                     Return AccountingTests.IssueKinds(directory)
                   End Function
      Assert.Empty(issues("ORDERCUST001"))
      Assert.Empty(issues("000000000902"))
      Assert.Equal({"InActiveCustomerIssue"}, issues("ORDERCUST002"))
      Assert.Equal({"InvalidPropertyValue"}, issues("999999999999"))
    End Sub

    ''' <summary>
    ''' Each new customer with an address shows in the primary-info view (a view over the customer
    ''' and its primary address), with its own name and address.
    ''' </summary>
    <Fact>
    Public Sub NewCustomersShowInThePrimaryInfoViewWithTheirAddresses()
      Dim customers As ICustomers = GetCustomers()
      Dim ada As ICustomer = AddIndividual(customers, Nothing)
      Dim bob As ICustomer = AddIndividual(customers, Nothing)
      bob.FirstName = "Bob"
      bob.PrimaryAddress.Address.City = "Shelbyville"
      AssertSaved(customers)

      For Each customer As ICustomer In {ada, bob}
        Dim views As ICustomerPrimaryInfoViewList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerPrimaryInfoViewList"), ICustomerPrimaryInfoViewList)
        views.Filter.Add("MasterCustomerId", customer.MasterCustomerId)
        views.Fill()
        Dim view As ICustomerPrimaryInfoView = Assert.Single(views.Cast(Of ICustomerPrimaryInfoView)())
        Assert.Equal(customer.LabelName, view.CustomerLabelName)
        Assert.Equal(customer.PrimaryAddress.Address.City, view.City)
      Next
    End Sub

    ''' <summary>
    ''' An individual employed by a company: the relationship saves with the company's reciprocal row
    ''' (codes crossed, each row naming the other as reciprocal), found from both customers; a
    ''' relationship without a code is refused.
    ''' </summary>
    <Fact>
    Public Sub EmploymentRelationshipSavesWithTheCompanysReciprocalRow()
      Dim customers As ICustomers = GetCustomers()
      Dim person As ICustomer = AddIndividual(customers, Nothing)
      Dim company As ICustomer = customers.AddNew()
      company.RecordType = "C"
      company.LastName = "Acme" & company.MasterCustomerId
      company.LabelName = company.LastName
      AssertSaved(customers)
      Assert.NotNull(person.CreateRelationship(company.MasterCustomerId, 0, "EMPLOYMENT", "EMPLOYEE", "EMPLOYER"))
      AssertSaved(customers)

      Dim own As ICustomerRelationship = Assert.Single(Relationships(person.MasterCustomerId))
      Dim other As ICustomerRelationship = Assert.Single(Relationships(company.MasterCustomerId))
      Assert.Equal({company.MasterCustomerId, "EMPLOYEE", "EMPLOYER"}, {own.RelatedMasterCustomerId, own.RelationshipCodeString, own.ReciprocalCodeString})
      Assert.Equal({person.MasterCustomerId, "EMPLOYER", "EMPLOYEE", person.LastFirstName}, {other.RelatedMasterCustomerId, other.RelationshipCodeString, other.ReciprocalCodeString, other.RelatedName})
      Assert.Equal({other.CustomerRelationshipId, own.CustomerRelationshipId}, {own.ReciprocalId, other.ReciprocalId})
      Assert.Null(company.CreateRelationship(person.MasterCustomerId, 0, "EMPLOYMENT", "", "EMPLOYEE"))
      Assert.NotEmpty(company.ValidationIssues)
    End Sub

    ''' <summary>
    ''' An individual whose primary employer has a work e-mail: the corporate communications hold
    ''' the employer's e-mail.
    ''' </summary>
    <Fact>
    Public Sub CorporateCommunicationsHoldThePrimaryEmployersOwn()
      Dim customers As ICustomers = GetCustomers()
      Dim person As ICustomer = AddIndividual(customers, Nothing)
      Dim company As ICustomer = customers.AddNew()
      company.RecordType = "C"
      company.LastName = "Acme" & company.MasterCustomerId
      company.LabelName = company.LastName
      Dim work As ICustomerCommunication = company.Communications.AddNew()
      work.CommTypeCodeString = "EMAIL"
      work.CommLocationCode = work.CommLocationCode.List("WORK").ToCodeObject()
      work.FormattedPhoneAddress = "info@acme.example.org"
      AssertSaved(customers)
      person.CreateRelationship(company.MasterCustomerId, 0, "EMPLOYMENT", "EMPLOYEE", "EMPLOYER").PrimaryEmployerFlag = True
      AssertSaved(customers)
      Assert.Equal("info@acme.example.org", Assert.Single(Find(person.MasterCustomerId).CommunicationsCorporate.Cast(Of ICustomerCommunication)()).FormattedPhoneAddress)
    End Sub

    Private Shared Function Find(master As String) As ICustomer
      Dim found As ICustomers = GetCustomers()
      found.Filter.Add("MasterCustomerId", master)
      found.Fill()
      Return Assert.Single(found.Cast(Of ICustomer)())
    End Function

    Private Shared Function Relationships(master As String) As ICustomerRelationship()
      Dim found As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerRelationships")
      found.Filter.Add("MasterCustomerId", master)
      found.Fill()
      Return found.Cast(Of ICustomerRelationship)().ToArray()
    End Function

    ''' <summary>
    ''' Two duplicates merged: the duplicate's e-mail of another location and its address move to the
    ''' retained customer (the address after the retained one's), one of a location the retained
    ''' customer has goes, the two are related as merged, and the duplicate is marked DUPL.
    ''' </summary>
    <Fact>
    Public Sub DuplicateCustomerMergesIntoTheRetainedOne()
      Dim customers As ICustomers = GetCustomers()
      Dim kept As ICustomer = AddIndividual(customers, "kept@example.org")
      Dim dup As ICustomer = AddIndividual(customers, "dup@example.org")
      Dim work As ICustomerCommunication = dup.Communications.AddNew()
      work.CommTypeCodeString = "EMAIL"
      work.CommLocationCode = work.CommLocationCode.List("WORK").ToCodeObject()
      work.FormattedPhoneAddress = "dup@work.example.org"
      AssertSaved(customers)
      Assert.True(kept.MergeDuplicateCustomer(dup.MasterCustomerId, dup.SubCustomerId, dup.LastFirstName, "TEST"), String.Join(" ", kept.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message)))

      Dim retained As ICustomer = Find(kept.MasterCustomerId)
      Dim merged As ICustomer = Find(dup.MasterCustomerId)
      Assert.Equal({"DUPL", kept.MasterCustomerId}, {merged.CustomerStatusCode.Code, merged.MergedToMasterCustomer})
      Assert.Equal({"dup@work.example.org", "kept@example.org"}, retained.Communications.Cast(Of ICustomerCommunication)().Select(Function(c) c.FormattedPhoneAddress).OrderBy(Function(a) a))
      Assert.Equal({0, 1}, retained.AddressDetails.Cast(Of ICustomerAddressDetail)().Select(Function(a) a.PrioritySeq).OrderBy(Function(q) q))
      Assert.Empty(merged.Communications)
      Dim link As ICustomerRelationship = Assert.Single(Relationships(kept.MasterCustomerId))
      Assert.Equal({"DUPLICATE", "MERGED_TO", dup.MasterCustomerId}, {link.RelationshipTypeString, link.RelationshipCodeString, link.RelatedMasterCustomerId})
    End Sub

    ''' <summary>
    ''' A customer's saved cards with no card of record (two Visa profiles, each paying a line of an
    ''' order): the list fills with both cards, and its fill rule gives each row the order line's card
    ''' info of its profile.
    ''' </summary>
    <Fact>
    Public Sub SavedCardsShowTheOrderLinesCardInfo()
      Dim customers As ICustomers = GetCustomers()
      Dim customer As ICustomer = AddIndividual(customers, Nothing)
      For Each number As String In {"4111111111111111", "4012888888881881"}
        Dim profile As ICustomerCreditCardProfile = customer.CustomerCreditCardProfiles.AddNew()
        profile.ProfileReference = "P" & number
        profile.ProfileDate = Date.Today
        profile.MerchantId = "M1"
        profile.CCReference = number
        profile.PartialCCAccountNumber = number.Substring(12)
        profile.CCExpirationDate = Date.Today.AddYears(3)
        profile.CCName = "Ada"
        profile.CardType = "VISA"
      Next
      AssertSaved(customers)
      Dim orders As API.OrderInfo.IOrderMasters = OrderTests.NewOrders()
      Dim order As API.OrderInfo.IOrderMaster = OrderTests.NewOrder(orders, 90001, 1)
      OrderTests.AddLine(order, 90001, 1)
      AssertSaved(orders)
      Dim infos As API.OrderInfo.IOrderDetailCCInfoList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderDetailCCInfoList"), API.OrderInfo.IOrderDetailCCInfoList)
      For i As Integer = 0 To 1
        Dim info As API.OrderInfo.IOrderDetailCCInfo = infos.AddNew()
        info.OrderNumber = order.OrderNumber
        info.OrderLineNumber = order.Details(i).OrderLineNumber
        info.CustomerCreditCardProfileId = customer.CustomerCreditCardProfiles(i).CustomerCreditCardProfileId
        info.ReceiptTypeCodeString = "VISA"
      Next
      AssertSaved(infos)

      Dim cards As ICustomerOrderCreditCardDetailViewList = Find(customer.MasterCustomerId).SavedCreditCards
      Assert.Equal(customer.CustomerCreditCardProfiles.Cast(Of ICustomerCreditCardProfile)().Select(Function(p) p.CustomerCreditCardProfileId), cards.Cast(Of ICustomerOrderCreditCardDetailView)().Select(Function(r) r.CustomerCreditCardProfileId).Distinct().OrderBy(Function(id) id))
      For Each row As ICustomerOrderCreditCardDetailView In cards
        Assert.Equal({order.OrderNumber, CStr(row.CustomerCreditCardProfileId)}, {row.OrderDetailCCInfo.OrderNumber, CStr(row.OrderDetailCCInfo.CustomerCreditCardProfileId)})
      Next
    End Sub

    ''' <summary>
    ''' A customer's bank account saves; the same routing and account number entered again for that
    ''' customer in another list is refused as a duplicate of the saved row.
    ''' </summary>
    <Fact>
    Public Sub BankAccountSavesAndItsDuplicateIsRefused()
      Dim customers As ICustomers = GetCustomers()
      Dim customer As ICustomer = AddIndividual(customers, Nothing)
      AssertSaved(customers)
      Dim addAccount = Function(accounts As ICustomerEftInfoList) As ICustomerEftInfo
                         Dim account As ICustomerEftInfo = CType(accounts.AddNew(), ICustomerEftInfo)
                         account.RoutingNumber = "123456780"
                         account.BankAccountNumber = "12345678"
                         account.AccountDescription = "Checking"
                         account.BankName = "First Bank"
                         For Each code As ICode In {account.AccountTypeCode, account.BankAccountStatusCode, account.PrenoteStatusCode}
                           code.ValidateCode = False
                           code.Code = "Y"
                         Next
                         Return account
                       End Function
      addAccount(customer.CustomerEFTInfo)
      AssertSaved(customer.CustomerEFTInfo)

      Dim again As ICustomerEftInfoList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerEftInfoList"), ICustomerEftInfoList)
      Dim copy As ICustomerEftInfo = addAccount(again)
      copy.MasterCustomerId = customer.MasterCustomerId
      copy.SubCustomerId = customer.SubCustomerId
      Assert.False(again.Save())
      Assert.Equal({"DuplicateBankAccountInformationIssue"}, AccountingTests.IssueKinds(copy))
    End Sub

    ''' <summary>
    ''' A bank account's end date set to yesterday: answered No (do not use), its status is
    ''' DO_NOT_USE; answered Yes, CLOSED.
    ''' </summary>
    <Fact>
    Public Sub EndedBankAccountTakesTheStatusOfTheAnswer()
      Core.DataAccessTests.Connect()
      Dim accounts As ICustomerEftInfoList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerEftInfoList"), ICustomerEftInfoList)
      Dim ended = Function(answer As StandardResponseEnum) As String
                    Dim account As ICustomerEftInfo = CType(accounts.AddNew(), ICustomerEftInfo)
                    [Global].App.AutoResponses.Add(accounts.ItemType, GetType(API.Base.CustomerInfo.CustomerEFTEndDateIssue), answer)
                    Try
                      account.EndDate = Date.Today.AddDays(-1)
                    Finally
                      [Global].App.AutoResponses.Remove(accounts.ItemType, GetType(API.Base.CustomerInfo.CustomerEFTEndDateIssue))
                    End Try
                    Return account.BankAccountStatusCodeString
                  End Function
      Assert.Equal({"DO_NOT_USE", "CLOSED"}, {ended(StandardResponseEnum.No), ended(StandardResponseEnum.Yes)})
    End Sub

    ''' <summary>
    ''' Volunteer service periods: one from day 1 to day 5 entered after one from day 10 to day 11
    ''' does not overlap it, while one starting on day 3 overlaps the period from day 1 to day 5.
    ''' </summary>
    <Fact>
    Public Sub VolunteerServicePeriodsOverlapOnlyWhenTheirDatesDo()
      Core.DataAccessTests.Connect()
      Dim histories As ICustomerVolunteerServiceHistories = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerVolunteerServiceHistories"), ICustomerVolunteerServiceHistories)
      Dim day As Date = Date.Today
      Dim later As ICustomerVolunteerServiceHistory = histories.AddNew()
      later.ServiceStartDate = day.AddDays(10)
      later.ServiceEndDate = day.AddDays(11)
      Dim earlier As ICustomerVolunteerServiceHistory = histories.AddNew()
      earlier.ServiceStartDate = day.AddDays(1)
      earlier.ServiceEndDate = day.AddDays(5)
      Assert.Empty(AccountingTests.IssueKinds(earlier))
      Dim inside As ICustomerVolunteerServiceHistory = histories.AddNew()
      inside.ServiceStartDate = day.AddDays(3)
      Assert.Equal({"OverlappingVolunteerServiceDateIssue"}, AccountingTests.IssueKinds(inside))
    End Sub

    ''' <summary>
    ''' A volunteer given a manager: the manager relationship is made, and the call says so.
    ''' </summary>
    <Fact>
    Public Sub VolunteerManagerRelationshipIsMadeAndReported()
      Dim customers As ICustomers = GetCustomers()
      Dim person As ICustomer = AddIndividual(customers, Nothing)
      Dim manager As ICustomer = AddIndividual(customers, Nothing)
      person.OrganizationId = "CALNENIX"
      person.OrganizationUnitId = "CALNENIX"
      AssertSaved(customers)
      Dim volunteers As ICustomerVolunteers = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerVolunteers"), ICustomerVolunteers)
      Dim record As ICustomerVolunteer = volunteers.AddNew()
      record.MasterCustomerId = person.MasterCustomerId
      record.SubCustomerId = 0
      For Each code As ICode In {record.VolunteerStatusCode, record.VolunteerTypeCode}
        code.ValidateCode = False
        code.Code = "PENDING"
      Next
      AssertSaved(volunteers)
      Dim volunteer As ICustomer = Find(person.MasterCustomerId)
      Assert.True(volunteer.Volunteers.CreateVolunteerManagerRelationship(manager.MasterCustomerId, 0))
      Assert.Equal(manager.MasterCustomerId, Assert.Single(volunteer.Relationships.Cast(Of ICustomerRelationship)()).RelatedMasterCustomerId)
    End Sub

    ''' <summary>Employee segment controls of two sub customers of one master are no duplicates.</summary>
    <Fact>
    Public Sub EmployeeSegmentsOfTwoSubCustomersAreNoDuplicates()
      Core.DataAccessTests.Connect()
      Dim controls As ICustomerSegmentControls = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerSegmentControls"), ICustomerSegmentControls)
      For Each subId As String In {"0", "1"}
        Dim control As ICustomerSegmentControl = CType(controls.AddNew(), ICustomerSegmentControl)
        control.SegmentRuleCode.ValidateCode = False
        control.SegmentRuleCode.Code = "EMPLOYEE"
        control.SegmentQualifier1 = "000000000902"
        control.SegmentQualifier2 = subId
      Next
      controls.Validate()
      Assert.DoesNotContain(controls.ValidationIssues.Cast(Of IIssue)(), Function(i) TypeOf i Is API.Base.CustomerInfo.DuplicateSegmentControlExistsIssue)
    End Sub

    ''' <summary>
    ''' The saved pending volunteer (db/seed.sql) made active and validated twice before a save
    ''' opens one service history record.
    ''' </summary>
    <Fact>
    Public Sub VolunteerActivatedAndValidatedTwiceOpensOneServiceRecord()
      Core.DataAccessTests.Connect()
      Dim volunteers As ICustomerVolunteers = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerVolunteers"), ICustomerVolunteers)
      volunteers.Filter.Add("MasterCustomerId", "000000000902")
      volunteers.Fill()
      Dim volunteer As ICustomerVolunteer = Assert.Single(volunteers.Cast(Of ICustomerVolunteer)())
      volunteer.VolunteerStatusCode.ValidateCode = False
      volunteer.VolunteerStatusCode.Code = "ACTIVE"
      volunteer.Validate()
      volunteer.Validate()
      Assert.Single(volunteer.ServiceHistories.Cast(Of ICustomerVolunteerServiceHistory)())
    End Sub

    ''' <summary>Filled by a customer's id and sub id, the demographics are read for that customer.</summary>
    <Fact>
    Public Sub DemographicsAreFilledByTheirCustomer()
      Core.DataAccessTests.Connect()
      Dim found As API.Generated.CustomerInfo.CustomerDemographics = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerDemographics"), API.Generated.CustomerInfo.CustomerDemographics)
      found.Fill("000000000902", "0")
      Assert.Equal("MASTER_CUSTOMER_ID='000000000902' and SUB_CUSTOMER_ID=0", found.DatabaseWhereClause)
    End Sub

    ''' <summary>A column set up for auditing without a flag is saved as not audited, N.</summary>
    <Fact>
    Public Sub NewAuditSetupIsSavedAsNotAudited()
      Core.DataAccessTests.Connect()
      Dim setups As ICustomerAuditSetupList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerAuditSetupList"), ICustomerAuditSetupList)
      Dim setup As ICustomerAuditSetup = setups.AddNew()
      setup.TableName = "CUSTOMER"
      setup.ColumnName = "LAST_NAME" & Date.Now.Ticks Mod 100000
      AssertSaved(setups)
      Dim found As ICustomerAuditSetupList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerAuditSetupList"), ICustomerAuditSetupList)
      found.Filter.Add("ColumnName", setup.ColumnName)
      found.Fill()
      Assert.Equal("N", found.Item(0).AuditThisColumn)
    End Sub

    ''' <summary>
    ''' db/seed.sql's saved job assignment (900001) of Grace Hopper, requested, is filled and moved
    ''' to ASSIGNED, a move a requested assignment may make.
    ''' </summary>
    <Fact>
    Public Sub SavedRequestedJobAssignmentIsMovedToAssigned()
      Core.DataAccessTests.Connect()
      Dim assignments As ICustomerVolunteerJobAssignments = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerVolunteerJobAssignments"), ICustomerVolunteerJobAssignments)
      assignments.Filter.Add("VolCustomerJobAssignmentId", "900001")
      assignments.Fill()
      Dim assignment As ICustomerVolunteerJobAssignment = CType(Assert.Single(assignments), ICustomerVolunteerJobAssignment)
      assignment.AssignmentStatusCode = assignment.AssignmentStatusCode.List("ASSIGNED").ToCodeObject()
      Assert.Equal("ASSIGNED", assignment.AssignmentStatusCode.Code)
      Assert.Empty(AccountingTests.IssueKinds(assignment))
    End Sub
  End Class
End Namespace
