' Stand-in for the address-quality (CDQP) service: address validation, geocoding, user-defined
' validation and duplicate matching, answered on a loopback HTTP port from the input alone.
Imports System.Collections.Specialized
Imports System.Text.RegularExpressions

Namespace CALNENIX.Stubs
  ''' <summary>
  ''' Paths: /validate, /geocode, /userdefined and /duplicates, each taking the request's fields
  ''' (FirmName, AddressLine1..4, City, State, PostalCode, Country, OutputCasing; for
  ''' /userdefined UserNeedColumnNames; for /duplicates the customer's ids, names, EmailAddress and
  ''' RecordType) and answering the response's fields. An empty Status means success; otherwise
  ''' Status is "F", StatusCode names the first fault and StatusDescription tells it.
  ''' Validation: AddressLine1, City and PostalCode are required, State too (two letters) for USA
  ''' and CAN; the postal code must have the country's format (see PostalFormats; other countries
  ''' take any). Country codes US/USA, CA/CAN, GB/UK/GBR become USA, CAN, GBR; an empty one is USA.
  ''' The address comes back with spaces collapsed and cased by OutputCasing (U upper, L lower,
  ''' else each word capitalised), the postal code in the country's standard form, and for USA the
  ''' POSTNET bar code digits (ZIP digits and their check digit).
  ''' Geocoding is by a documented table, not a map: the ten US ZIP regions (first digit) each have
  ''' one centre point (ZipRegionCentres); so only US addresses with a valid ZIP are geocoded.
  ''' Duplicate matching compares against the customers this service was sent before (kept for the
  ''' life of the process, by MasterCustomerId and SubCustomerId): same record type and normalised
  ''' last name and postal code (score 90, 100 when first name and address line 1 also agree), or
  ''' the same e-mail address (score 80).
  ''' </summary>
  Public Class AddressQualityStandIn
    Inherits StandInHttpService

    Private Shared ReadOnly PostalFormats As New Dictionary(Of String, String) From {
      {"USA", "^(\d{5})(?:-?(\d{4}))?$"}, {"CAN", "^([A-Z]\d[A-Z]) ?(\d[A-Z]\d)$"},
      {"GBR", "^([A-Z]{1,2}\d[A-Z\d]?) ?(\d[A-Z]{2})$"}, {"DEU", "^(\d{5})$"}, {"FRA", "^(\d{5})$"}, {"AUS", "^(\d{4})$"}}
    Private Shared ReadOnly CountryAliases As New Dictionary(Of String, String) From {
      {"", "USA"}, {"US", "USA"}, {"CA", "CAN"}, {"GB", "GBR"}, {"UK", "GBR"}}
    ''' <summary>Latitude and longitude of the centre of each US ZIP region, by the ZIP's first digit.</summary>
    Private Shared ReadOnly ZipRegionCentres As Decimal(,) = {
      {42.4D, -71.4D}, {41.0D, -74.9D}, {38.3D, -78.6D}, {31.2D, -83.6D}, {39.5D, -84.5D},
      {44.5D, -95.5D}, {38.5D, -94.0D}, {32.0D, -97.0D}, {39.5D, -108.5D}, {37.0D, -120.0D}}

    Private ReadOnly _Customers As New Dictionary(Of String, NameValueCollection)

    Public Sub New(port As Integer)
      MyBase.New(port)
    End Sub

    Protected Overrides Function Answer(path As String, fields As NameValueCollection) As StandInReply
      Select Case path.ToLowerInvariant()
        Case "/validate" : Return FormReply(Validate(fields))
        Case "/geocode" : Return FormReply(GeoCode(fields))
        Case "/userdefined" : Return FormReply(UserDefined(fields))
        Case "/duplicates" : Return FormReply(Duplicates(fields))
      End Select
      Return StandInReply.NotFound(path)
    End Function

    Private Shared Function Validate(fields As NameValueCollection) As NameValueCollection
      Dim reply As New NameValueCollection
      Dim country As String = Clean(fields("Country")).ToUpperInvariant()
      If CountryAliases.ContainsKey(country) Then country = CountryAliases(country)
      Dim state As String = Clean(fields("State")).ToUpperInvariant()
      Dim postal As String = Clean(fields("PostalCode")).ToUpperInvariant()
      Dim fault As String = Nothing
      Dim match As Match = Regex.Match(postal, If(PostalFormats.ContainsKey(country), PostalFormats(country), "^.+$"))
      If Clean(fields("AddressLine1")).Length = 0 Then
        fault = "MissingAddressLine1"
      ElseIf Clean(fields("City")).Length = 0 Then
        fault = "MissingCity"
      ElseIf (country = "USA" OrElse country = "CAN") AndAlso Not Regex.IsMatch(state, "^[A-Z]{2}$") Then
        fault = "InvalidState"
      ElseIf Not match.Success Then
        fault = "InvalidPostalCode"
      Else
        postal = String.Join(If(country = "USA", "-", " "), match.Groups.Cast(Of Group)().Skip(1).Where(Function(g) g.Success AndAlso g.Length > 0).Select(Function(g) g.Value))
      End If

      Dim casing As String = Clean(fields("OutputCasing")).ToUpperInvariant()
      For i As Integer = 1 To 4
        reply("AddressLine" & i) = CaseAs(Clean(fields("AddressLine" & i)), casing)
      Next
      reply("City") = CaseAs(Clean(fields("City")), casing)
      reply("StateProvince") = state
      reply("PostalCode") = postal
      reply("Country") = country
      If fault Is Nothing Then
        reply("Status") = ""
        reply("StatusCode") = ""
        reply("ValidatedDate") = DateTime.Now.ToString("s")
        If country = "USA" Then reply("PostalBarCode") = PostnetDigits(postal)
      Else
        reply("Status") = "F"
        reply("StatusCode") = fault
        reply("StatusDescription") = "The address cannot be validated: " & Regex.Replace(fault, "(?<=[a-z])(?=[A-Z\d])", " ").ToLowerInvariant()
        ' The service's suggestion is the cleaned address.
        For i As Integer = 1 To 4
          reply("SystemAddressAddress" & i) = reply("AddressLine" & i)
        Next
        reply("SystemAddressCity") = reply("City")
        reply("SystemAddressProvince") = state
        reply("SystemAddressPostalCode") = postal
      End If
      Return reply
    End Function

    Private Shared Function GeoCode(fields As NameValueCollection) As NameValueCollection
      Dim reply As New NameValueCollection
      Dim zip As Match = Regex.Match(Clean(fields("PostalCode")), "^(\d)\d{4}(?:-?\d{4})?$")
      If Not zip.Success Then
        reply("Status") = "F"
        reply("StatusCode") = "UnableToGeoCodeAddress"
        reply("StatusDescription") = "Only addresses with a US ZIP code can be geocoded."
        Return reply
      End If
      Dim region As Integer = CInt(zip.Groups(1).Value)
      reply("Status") = ""
      reply("StatusCode") = ""
      reply("Latitude") = ZipRegionCentres(region, 0).ToString(Globalization.CultureInfo.InvariantCulture)
      reply("Longitude") = ZipRegionCentres(region, 1).ToString(Globalization.CultureInfo.InvariantCulture)
      Return reply
    End Function

    ''' <summary>
    ''' Validation as /validate, the coordinates as /geocode (0, 0 when there are none), and for
    ''' each name in UserNeedColumnNames (comma-separated) the address part of that name (CITY,
    ''' STATE, POSTAL_CODE, COUNTRY), empty for any other name.
    ''' </summary>
    Private Shared Function UserDefined(fields As NameValueCollection) As NameValueCollection
      Dim reply As NameValueCollection = Validate(fields)
      Dim location As NameValueCollection = GeoCode(fields)
      reply("Latitude") = If(location("Latitude"), "0")
      reply("Longitude") = If(location("Longitude"), "0")
      Dim parts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"CITY", reply("City")}, {"STATE", reply("StateProvince")}, {"POSTAL_CODE", reply("PostalCode")}, {"COUNTRY", reply("Country")}}
      Dim values As New List(Of String)
      For Each name As String In Clean(fields("UserNeedColumnNames")).Split(","c)
        If name.Trim().Length > 0 Then values.Add(If(parts.ContainsKey(name.Trim()), parts(name.Trim()), ""))
      Next
      reply("UserNeededColumnValues") = String.Join(",", values)
      Return reply
    End Function

    Private Function Duplicates(fields As NameValueCollection) As NameValueCollection
      Dim reply As New NameValueCollection
      Dim key As String = Clean(fields("MasterCustomerId")) & "|" & Clean(fields("SubCustomerId"))
      SyncLock _Customers
        For Each pair As KeyValuePair(Of String, NameValueCollection) In _Customers
          If pair.Key = key Then Continue For
          Dim score As Integer = MatchScore(fields, pair.Value)
          If score > 0 Then
            reply.Add("MasterCustomerId", pair.Value("MasterCustomerId"))
            reply.Add("SubCustomerId", pair.Value("SubCustomerId"))
            reply.Add("MatchScore", CStr(score))
            reply.Add("MatchRecordType", pair.Value("RecordType"))
          End If
        Next
        If Clean(fields("MasterCustomerId")).Length > 0 Then _Customers(key) = New NameValueCollection(fields)
      End SyncLock
      Return reply
    End Function

    Private Shared Function MatchScore(a As NameValueCollection, b As NameValueCollection) As Integer
      If Normal(a("RecordType")) <> Normal(b("RecordType")) Then Return 0
      Dim name As String = If(Normal(a("LastName")).Length > 0, "LastName", "FirmName")
      Dim postal As String = Normal(a("PostalCode"))
      If Normal(a(name)).Length > 0 AndAlso Normal(a(name)) = Normal(b(name)) AndAlso postal.Length > 0 AndAlso postal = Normal(b("PostalCode")) Then
        If Normal(a("FirstName")) = Normal(b("FirstName")) AndAlso Normal(a("AddressLine1")) = Normal(b("AddressLine1")) Then Return 100
        Return 90
      End If
      If Normal(a("EmailAddress")).Length > 0 AndAlso Normal(a("EmailAddress")) = Normal(b("EmailAddress")) Then Return 80
      Return 0
    End Function

    ''' <summary>Trimmed, with runs of white space made one space; "" for Nothing.</summary>
    Private Shared Function Clean(value As String) As String
      Return Regex.Replace(If(value, ""), "\s+", " ").Trim()
    End Function

    ''' <summary>Upper case, with only letters, digits, @ and . kept (e-mail addresses compare too), for comparing.</summary>
    Private Shared Function Normal(value As String) As String
      Return Regex.Replace(If(value, "").ToUpperInvariant(), "[^A-Z0-9@.]", "")
    End Function

    Private Shared Function CaseAs(value As String, casing As String) As String
      If casing.StartsWith("U") Then Return value.ToUpperInvariant()
      If casing.StartsWith("L") Then Return value.ToLowerInvariant()
      Return Globalization.CultureInfo.InvariantCulture.TextInfo.ToTitleCase(value.ToLowerInvariant())
    End Function

    ''' <summary>The ZIP's digits followed by the POSTNET check digit, which brings their sum to a multiple of 10.</summary>
    Private Shared Function PostnetDigits(zip As String) As String
      Dim digits As String = zip.Replace("-", "")
      Dim sum As Integer = digits.Sum(Function(c) AscW(c) - AscW("0"c))
      Return digits & CStr((10 - sum Mod 10) Mod 10)
    End Function
  End Class
End Namespace
