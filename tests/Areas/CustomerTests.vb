Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' The customer job as the back office runs it: a collection from Global, a new individual with
  ''' an address and an e-mail, validated and saved, then found again by a filter.
  ''' </summary>
  Public Class CustomerTests
    <Fact>
    Public Sub NewCustomerWithAddressAndEmailSavesAndFillsBack()
      Core.DataAccessTests.Connect()
      Dim customers As ICustomers = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "Customers"), ICustomers)
      Dim customer As ICustomer = customers.AddNew()
      Dim lastName As String = "Job" & customer.MasterCustomerId
      customer.RecordType = "I"
      Dim detail As ICustomerAddressDetail = customer.CreateDefaultAddress()
      customer.FirstName = "Ada"
      customer.LastName = lastName
      detail.Address.Address1 = "1 Main Street"
      detail.Address.City = "Springfield"
      detail.Address.PostalCode = "12345"
      Dim email As ICustomerCommunication = customer.Communications.AddNew()
      email.CommTypeCodeString = "EMAIL"
      email.CommLocationCode = email.CommLocationCode.List("HOME").ToCodeObject()
      email.FormattedPhoneAddress = "ada@example.org"
      customer.Validate()
      Assert.Empty(customer.ValidationIssues)
      Assert.True(customers.Save(), String.Join(" ", customers.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message)))

      Dim found As ICustomers = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "Customers"), ICustomers)
      found.Filter.Add("LastName", lastName)
      found.Fill()
      Dim saved As ICustomer = Assert.Single(found.Cast(Of ICustomer)())
      Assert.Equal("Ada " & lastName, saved.LabelName)
      ' A new customer's label name follows onto its address.
      Dim address As ICustomerAddressDetail = Assert.Single(saved.AddressDetails.Cast(Of ICustomerAddressDetail)())
      Assert.Equal(saved.LabelName, address.LabelName)
      Assert.Equal("Springfield", address.Address.City)
      Assert.Equal("ada@example.org", Assert.Single(saved.Communications.Cast(Of ICustomerCommunication)()).FormattedPhoneAddress)
      Assert.Equal({"FAMILY", "FORMAL", "INFORMAL"}, saved.Salutations.Cast(Of ICustomerSalutation)().Select(Function(s) s.SalutationTypeCode.Code).OrderBy(Function(c) c))
    End Sub
  End Class
End Namespace
