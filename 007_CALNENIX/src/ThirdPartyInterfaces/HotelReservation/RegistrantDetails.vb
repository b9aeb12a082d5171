' Carries every field the field-by-field CreateBridge needs, so a form can fill one object and
' pass it whole.
Namespace ThirdPartyInterfaces.HotelReservation

  ''' <summary>
  ''' The hotel enrollment form's data in one object, for IBridgeCreation.CreateBridge.
  ''' </summary>
  <Serializable>
  Public Class RegistrantDetails
    ''' <summary>
    ''' OrgID and OrgUnitID choose which organization's collections the hotel row is saved into.
    ''' </summary>
    Public Property OrgID As String
    Public Property OrgUnitID As String
    Public Property MeetingEventID As String
    Public Property FirstName As String
    Public Property MiddleName As String
    Public Property LastName As String
    Public Property Address1 As String
    Public Property Address2 As String
    Public Property City As String
    Public Property State As String
    Public Property PostalCode As String
    Public Property CountryCode As String
    Public Property Phone As String
    Public Property Fax As String
    Public Property EMail As String
    Public Property JobTitle As String
    Public Property Employer As String
    ''' <summary>
    ''' RegistrantTypeCode is sent to the host as RegistrantType and is also stored on the hotel
    ''' row.
    ''' </summary>
    Public Property RegistrantTypeCode As String
    Public Property OrderNumber As String
    ''' <summary>
    ''' OrderNumber and OrderLineNumber key the saved hotel row to its order line and are also
    ''' posted to the host.
    ''' </summary>
    Public Property OrderLineNumber As Integer
  End Class

End Namespace
