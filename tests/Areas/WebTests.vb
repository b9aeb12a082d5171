Imports Xunit
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' A customer's web login made in the back office: a new web user given a customer without an
  ''' e-mail takes the customer id as user id and a random first password, and once saved keeps that
  ''' user id when its sub customer changes; a user id another customer holds is refused.
  ''' </summary>
  Public Class WebTests
    Private Shared Function GetWebUsers() As IWebUsers
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.WebInfo, "WebUsers"), IWebUsers)
    End Function

    <Fact>
    Public Sub NewWebUserTakesTheCustomerIdAndKeepsItsUserIdUnique()
      Dim customers As ICustomers = CustomerTests.GetCustomers()
      Dim customer As ICustomer = CustomerTests.AddIndividual(customers, Nothing)
      Dim other As ICustomer = CustomerTests.AddIndividual(customers, Nothing)
      CustomerTests.AssertSaved(customers)

      Dim webUsers As IWebUsers = GetWebUsers()
      Dim webUser As IWebUser = webUsers.AddNew()
      webUser.MasterCustomerId = customer.MasterCustomerId
      Assert.Equal(customer.MasterCustomerId, webUser.UserId)
      Assert.Matches("^[A-Za-z][A-Za-z0-9_@#$%&]{2}[0-9][A-Za-z0-9_@#$%&]{2}[_@#$%&][A-Za-z0-9_@#$%&]$", webUser.Password)
      CustomerTests.AssertSaved(webUsers)

      Dim found As IWebUsers = GetWebUsers()
      found.Filter.Add("UserId", customer.MasterCustomerId)
      found.Fill()
      Dim saved As IWebUser = Assert.Single(found.Cast(Of IWebUser)())
      Assert.Equal(customer.MasterCustomerId, saved.MasterCustomerId)
      saved.SubCustomerId = 1
      Assert.Equal(customer.MasterCustomerId, saved.UserId)

      Dim otherUser As IWebUser = GetWebUsers().AddNew()
      otherUser.MasterCustomerId = other.MasterCustomerId
      otherUser.UserId = customer.MasterCustomerId
      Assert.Equal(other.MasterCustomerId, otherUser.UserId)
    End Sub

    ''' <summary>
    ''' The organization's base currency, US dollars, is shown with its two decimals.
    ''' </summary>
    <Fact>
    Public Sub BaseCurrencyPrecisionIsTheCurrencys()
      Core.DataAccessTests.Connect()
      Assert.Equal(2, New Global.CALNENIX.API.Base.WebInfo.MultiCurrency("CALNENIX", "CALNENIX").BaseCurrencyPrecision)
    End Sub

    ''' <summary>
    ''' A renewal price option taken off its list has no donations, and setting its donation
    ''' selections answers that it succeeded, as setting its chapter and SIG selections does.
    ''' </summary>
    <Fact>
    Public Sub DonationSelectionsOfAnOptionWithoutDonationsSucceed()
      Core.DataAccessTests.Connect()
      Dim prices As IWebMembershipRenewalProdPriceViewList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.WebInfo, "WebMembershipRenewalProdPriceViewList"), IWebMembershipRenewalProdPriceViewList)
      prices.Filter.Add("ProductId", "90010")
      prices.Fill()
      Dim priceOption As IWebMembershipRenewalProdPriceView = prices(0)
      prices.Remove(priceOption)
      Assert.True(priceOption.SetDonationSelections(New ArrayList()))
    End Sub
  End Class
End Namespace
