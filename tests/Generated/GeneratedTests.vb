Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated.CustomerInfo

Namespace Generated
  ''' <summary>
  ''' Rules part 003's generated Customers and Customer hold through their own code: the collection
  ''' built as the program builds it, its table's shape read from the CI database.
  ''' </summary>
  Public Class GeneratedTests
    Private ReadOnly _Customers As Customers

    Public Sub New()
      Core.DataAccessTests.Connect()
      _Customers = New Customers("CALNENIX", "CALNENIX")
    End Sub

    <Fact>
    Public Sub SchemaKeysTheCustomerAndNumbersANewOneToTheParameterLength()
      Assert.Equal({"MASTER_CUSTOMER_ID1", "SUB_CUSTOMER_ID2"}, _Customers.Schema.PrimaryKey.Cast(Of IValuePropertyInfo)().Select(Function(p) p.ColumnName & p.KeyPosition))
      ' The master id is numbered upfront and padded to CUSTOMER_ID_LENGTH of db/seed.sql.
      Dim customer As ICustomer = _Customers.AddNew()
      Assert.Matches("^[0-9]{12}$", customer.MasterCustomerId)
      Assert.Equal(0, customer.SubCustomerId)
      customer.MasterCustomerId = "4711"
      Assert.Equal("000000004711", customer.MasterCustomerId)
      customer.MasterCustomerId = "ab12"
      Assert.Equal("AB12", customer.MasterCustomerId)
    End Sub

    <Fact>
    Public Sub RequiredRecordTypeKeepsANewCustomerFromBeingSaved()
      Dim customer As ICustomer = _Customers.AddNew()
      customer.LastName = "Required"
      Assert.False(_Customers.Save())
      Dim issue As BusinessObjectPropertyMissingIssue = Assert.IsType(Of BusinessObjectPropertyMissingIssue)(Assert.Single(customer.ValidationIssues))
      Assert.Equal("RecordType", issue.PropertyName)
      customer.RecordType = "I"
      customer.Validate()
      Assert.Empty(customer.ValidationIssues)
    End Sub

    <Fact>
    Public Sub NamedFillFindsTheSavedCustomerByItsKeys()
      Dim customer As ICustomer = _Customers.AddNew()
      customer.MasterCustomerId = "K" & customer.MasterCustomerId.Substring(1)
      customer.RecordType = "I"
      customer.LastName = "Keyed"
      Assert.True(_Customers.Save())

      ' The filter is SQL Server's, which finds a key written in another case.
      Dim found As New Customers("CALNENIX", "CALNENIX")
      found.Fill(customer.MasterCustomerId.ToLowerInvariant(), 0)
      Assert.Equal("MASTER_CUSTOMER_ID='" & customer.MasterCustomerId.ToLowerInvariant() & "' and SUB_CUSTOMER_ID=0", found.DatabaseWhereClause)
      Dim saved As ICustomer = CType(Assert.Single(found), ICustomer)
      Assert.Equal("Keyed", saved.LastName)
      ' The insert leaves ADDDATE to the database.
      Assert.Equal(Date.Today, saved.AddedOn.Date)
      ' Removing it fetches its children for the delete; none of them may list it again.
      found.Remove(found.Item(0))
      Assert.True(found.Save())
      Dim gone As New Customers("CALNENIX", "CALNENIX")
      gone.Fill(customer.MasterCustomerId, 0)
      Assert.Empty(gone)
    End Sub

    <Fact>
    Public Sub CodePropertyListsTheCodesOfItsSubsystemAndType()
      Dim customer As ICustomer = _Customers.AddNew()
      Assert.Equal({"INDIV=Individual", "COMPANY=Company"}, customer.CustomerClassCode.List.Cast(Of ICodeEntry)().Select(Function(e) e.Code & "=" & e.Description))
      ' A new customer starts on its type's primary code.
      Assert.Equal("INDIV", customer.CustomerClassCode.Code)
      Assert.Equal("ACTIVE", customer.CustomerStatusCode.Code)
      customer.CustomerClassCode = New Code("company")
      Assert.Equal("Company", customer.CustomerClassCode.Description)
      customer.CustomerStatusCodeString = "INACTIVE"
      Assert.Equal("Inactive", customer.CustomerStatusCode.Description)
      customer.CustomerClassCode = New Code("XX")
      Assert.NotEqual("XX", customer.CustomerClassCode.Code)
    End Sub

    <Fact>
    Public Sub DeletingAnAddressDoesNotFollowItsReferencesBackToTheCustomer()
      Dim customer As ICustomer = _Customers.AddNew()
      customer.RecordType = "I"
      customer.LastName = "Addressed"
      Dim address As ICustomerAddress = customer.Addresses.AddNew()
      address.CustomerAddressId = App.NextNumber("CUS_ADDRESS", "CUS_ADDRESS_ID")
      address.Address1 = "1 Main Street"
      address.CountryCodeString = "USA"
      address.AddressStatusCodeString = "GOOD"
      Assert.True(_Customers.Save())

      ' The delete takes the address's own lists; its lists back up to its customer and out to its
      ' country are references, which a delete leaves alone.
      Dim found As New Customers("CALNENIX", "CALNENIX")
      ' A fill control entry narrows the customer's addresses; the list is still read when asked for.
      found.FillControl("Addresses").Filter.Add("CountryCode", "USA")
      found.Fill(customer.MasterCustomerId, 0)
      Dim addressList As ICustomerAddresses = CType(found(0), ICustomer).Addresses
      Assert.Equal(address.CustomerAddressId, CType(Assert.Single(addressList), ICustomerAddress).CustomerAddressId)
      Assert.True(Task.Run(Sub()
                             addressList.Remove(addressList(0))
                             Assert.True(found.Save())
                           End Sub).Wait(5000))
      Dim addresses As New CustomerAddresses("CALNENIX", "CALNENIX")
      addresses.Fill(address.CustomerAddressId)
      Assert.Empty(addresses)
      Dim kept As New Customers("CALNENIX", "CALNENIX")
      kept.Fill(customer.MasterCustomerId, 0)
      Assert.Single(kept)
    End Sub
  End Class
End Namespace
