' Sends a registrant's details to the hotel reservation host and, when the host answers with a
' bridge id, saves that id with the details as a new order-line hotel row. Three of the
' CreateBridge overloads end in the field-by-field overload, which posts and saves: one loads a
' customer and an address, and one unpacks a RegistrantDetails. The order-line overload instead
' hands off to a method of the order line itself. The host URL, partner id and version are read
' from the PASSKEY interface parameters on every call. GetRegistrantTypeCode stands apart and
' picks the registrant type code from an order line.
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ThirdPartyInterfaces.HotelReservation
  ''' <summary>
  ''' Registers a meeting registrant with the hotel reservation system and keeps the bridge id it
  ''' answers as a row of the order line's hotel reservations (OrderDetailHotels). The system is
  ''' reached at the PASSKEY interface parameter PRODUCTION_HOST_URL when HOST_SERVER_TYPE is
  ''' PRODUCTION, else TEST_HOST_URL, with OP=CreateBridge, PartnerID, Version and the registrant's
  ''' fields; an answer with Status "F" creates no bridge and gives False.
  ''' </summary>
  Public Class BridgeCreation
    Implements IBridgeCreation

    ''' <summary>Bridges the order line's ship-to customer (see the order line's CreateHotelReservationBridgeForShipCustomer).</summary>
    Public Function CreateBridge(ByVal OrgID As String, ByVal OrgUnitID As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean Implements IBridgeCreation.CreateBridge
      ' The order line is found by OrderNumber and OrderLineNumber, with the line number passed to
      ' the filter as text.
      Dim details As IBusinessObjectCollection = [Global].GetCollection(OrgID, OrgUnitID, NamespaceEnum.OrderInfo, "OrderDetails")
      details.Filter.Add("OrderNumber", OrderNumber)
      details.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      details.Fill()
      ' No matching order line means no bridge, and False is returned.
      If details.Count = 0 Then Return False
      ' Typed as Object, so the call below is late-bound and resolved at run time.
      Dim detail As Object = details(0)
      Return detail.CreateHotelReservationBridgeForShipCustomer()
    End Function

    ''' <summary>Bridges the customer with the given address.</summary>
    Public Function CreateBridge(ByVal OrgID As String, ByVal OrgUnitID As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CustomerAddressId As Long,
                                 ByVal MeetingEventID As String, ByVal RegistrantTypeCode As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean Implements IBridgeCreation.CreateBridge
      ' The customer is found by master and sub id; the address is loaded separately below by
      ' CustomerAddressId alone.
      Dim customers As IBusinessObjectCollection = [Global].GetCollection(OrgID, OrgUnitID, NamespaceEnum.CustomerInfo, "Customers")
      customers.Filter.Add("MasterCustomerId", MasterCustomerId)
      customers.Filter.Add("SubCustomerId", CStr(SubCustomerId))
      customers.Fill()
      Dim addresses As IBusinessObjectCollection = [Global].GetCollection(OrgID, OrgUnitID, NamespaceEnum.CustomerInfo, "CustomerAddresses")
      addresses.Filter.Add("CustomerAddressId", CStr(CustomerAddressId))
      addresses.Fill()
      ' If either lookup finds nothing, False is returned before anything is posted to the host.
      If customers.Count = 0 OrElse addresses.Count = 0 Then Return False
      Dim customer As Object = customers(0)
      Dim address As Object = addresses(0)
      Dim employer As String = String.Empty
      ' Employer stays empty when the customer has no primary employer; otherwise it takes that
      ' employer's LabelName.
      If customer.PrimaryEmployer IsNot Nothing Then employer = customer.PrimaryEmployer.LabelName
      ' Passes the customer's name, phone, fax, email and job title, together with the address
      ' fields, to the field overload. The address's CountryCodeString is used as CountryCode.
      Return CreateBridge(OrgID, OrgUnitID, MeetingEventID, customer.FirstName, customer.MiddleName, customer.LastName, address.Address1, address.Address2, address.City, address.State,
                          address.PostalCode, address.CountryCodeString, customer.PrimaryPhone, customer.PrimaryFax, customer.PrimaryEmailAddress, customer.PrimaryJobTitle, employer,
                          RegistrantTypeCode, OrderNumber, OrderLineNumber)
    End Function

    Public Function CreateBridge(ByVal OrgID As String, ByVal OrgUnitID As String, ByVal MeetingEventID As String, ByVal FirstName As String, ByVal MiddleName As String, ByVal LastName As String,
                                 ByVal Address1 As String, ByVal Address2 As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal CountryCode As String,
                                 ByVal Phone As String, ByVal Fax As String, ByVal EMail As String, ByVal JobTitle As String, ByVal Employer As String,
                                 ByVal RegistrantTypeCode As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean Implements IBridgeCreation.CreateBridge
      ' Only a HOST_SERVER_TYPE equal to PRODUCTION selects the production URL. Any other value,
      ' including none, selects TEST_HOST_URL.
      Dim host As String = If([Global].InterfaceParameters.GetParamValue("PASSKEY", "HOST_SERVER_TYPE") = "PRODUCTION",
                              [Global].InterfaceParameters.GetParamValue("PASSKEY", "PRODUCTION_HOST_URL"), [Global].InterfaceParameters.GetParamValue("PASSKEY", "TEST_HOST_URL"))
      ' A missing or empty URL stops the call with an exception rather than returning False.
      If String.IsNullOrEmpty(host) Then Throw New InvalidOperationException("No hotel reservation host URL is configured (PASSKEY).")
      ' The form fields carry the registrant and order line exactly as given, and the host's reply
      ' is read back as name-value pairs.
      Dim answer As NameValueCollection = Server.ResourceStorage.FormPost.Send(host, New NameValueCollection From {
        {"OP", "CreateBridge"}, {"PartnerID", [Global].InterfaceParameters.GetParamValue("PASSKEY", "PARTNER_ID")}, {"Version", [Global].InterfaceParameters.GetParamValue("PASSKEY", "VERSION")},
        {"EventID", MeetingEventID}, {"FirstName", FirstName}, {"MiddleName", MiddleName}, {"LastName", LastName}, {"Address1", Address1}, {"Address2", Address2},
        {"City", City}, {"State", State}, {"PostalCode", PostalCode}, {"CountryCode", CountryCode}, {"Phone", Phone}, {"Fax", Fax}, {"EMail", EMail},
        {"JobTitle", JobTitle}, {"Employer", Employer}, {"RegistrantType", RegistrantTypeCode}, {"OrderNumber", OrderNumber}, {"OrderLineNumber", CStr(OrderLineNumber)}})
      ' Status F or an empty or missing BridgeID both give False, and no row is written. Any other
      ' status that comes with a bridge id counts as success.
      If answer("Status") = "F" OrElse String.IsNullOrEmpty(answer("BridgeID")) Then Return False

      ' The new hotel row copies the registrant's fields next to the bridge id and is keyed by
      ' order number and line number.
      Dim hotels As IBusinessObjectCollection = [Global].GetCollection(OrgID, OrgUnitID, NamespaceEnum.OrderInfo, "OrderDetailHotels")
      Dim hotel As Object = hotels.AddNew()
      hotel.OrderNumber = OrderNumber
      hotel.OrderLineNumber = OrderLineNumber
      hotel.HotelReservationBridgeId = answer("BridgeID")
      hotel.FirstName = FirstName
      hotel.MiddleName = MiddleName
      hotel.LastName = LastName
      hotel.Address1 = Address1
      hotel.Address2 = Address2
      hotel.City = City
      hotel.State = State
      hotel.PostalCode = PostalCode
      hotel.CountryCode = CountryCode
      hotel.Phone = Phone
      hotel.Fax = Fax
      hotel.EmailAddress = EMail
      hotel.JobTitle = JobTitle
      hotel.Employer = Employer
      hotel.RegistrantTypeCode = RegistrantTypeCode
      ' The result of the save becomes the method's result, so a failed save gives False even
      ' though the host has already answered with a bridge id.
      Return hotels.Save()
    End Function

    ''' <summary>
    ''' Spreads the form object's properties into the field overload in the same order.
    ''' </summary>
    Public Function CreateBridge(ByVal RegistrantDetails As RegistrantDetails) As Boolean Implements IBridgeCreation.CreateBridge
      With RegistrantDetails
        Return CreateBridge(.OrgID, .OrgUnitID, .MeetingEventID, .FirstName, .MiddleName, .LastName, .Address1, .Address2, .City, .State, .PostalCode, .CountryCode,
                            .Phone, .Fax, .EMail, .JobTitle, .Employer, .RegistrantTypeCode, .OrderNumber, .OrderLineNumber)
      End With
    End Function

    ''' <summary>
    ''' The value, on the order line, of the property the meeting's RegistrantTypeSource names, or
    ''' when that gives none, of the one its DefaultRegistrantTypeSource names ("" when neither
    ''' does); a code property gives its code.
    ''' </summary>
    Public Function GetRegistrantTypeCode(ByVal MeetingProduct As BusinessObject, ByVal OrderDetail As IBusinessObject) As String Implements IBridgeCreation.GetRegistrantTypeCode
      ' The meeting's RegistrantTypeSource is tried first, and DefaultRegistrantTypeSource only
      ' when the first gives no value.
      For Each source As String In {"RegistrantTypeSource", "DefaultRegistrantTypeSource"}
        ' Each source holds the name of an order-line property; a missing or empty name skips to
        ' the next source.
        Dim propertyName As String = CStr(If(MeetingProduct.GetPropertyValue(source), ""))
        If propertyName.Length = 0 Then Continue For
        Dim value As Object = OrderDetail.GetPropertyValue(propertyName)
        ' Code-list values are reduced to their Code text before they are tested.
        If TypeOf value Is ICode Then value = value.Code
        ' An empty or Nothing value also falls through. For example, a RegistrantTypeSource naming
        ' a property that is empty on this line lets the default source decide.
        If value IsNot Nothing AndAlso CStr(value).Length > 0 Then Return CStr(value)
      Next
      Return String.Empty
    End Function
  End Class
End Namespace
