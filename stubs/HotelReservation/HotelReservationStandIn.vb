' Stand-in for the hotel reservation (housing) system that registrants are bridged to: answers the
' host URL's operations on a loopback HTTP port.
Imports System.Collections.Specialized
Imports System.Text

Namespace CALNENIX.Stubs
  ''' <summary>
  ''' Any path; the operation is the field OP. OP=CreateBridge needs PartnerID, EventID, LastName and
  ''' OrderNumber and answers BridgeID: the same id again for the same event, order and line (each
  ''' registrant of it kept by last name), else a new one "&lt;EventID&gt;-&lt;n&gt;"; a missing field is
  ''' answered Status "F" with a StatusDescription. OP=GetForRedirectResWeb with BridgeID and LastName
  ''' shows that registrant's booking page, 404 when the pair is unknown. Bridges last for the process.
  ''' </summary>
  Public Class HotelReservationStandIn
    Inherits StandInHttpService

    Private ReadOnly _Bridges As New Dictionary(Of String, NameValueCollection)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(port As Integer)
      MyBase.New(port)
    End Sub

    Protected Overrides Function Answer(path As String, fields As NameValueCollection) As StandInReply
      Select Case fields("OP")
        Case "CreateBridge"
          Dim reply As New NameValueCollection
          Dim missing As String = {"PartnerID", "EventID", "LastName", "OrderNumber"}.FirstOrDefault(Function(name) String.IsNullOrWhiteSpace(fields(name)))
          If missing IsNot Nothing Then
            reply("Status") = "F"
            reply("StatusDescription") = missing & " is required."
            Return FormReply(reply)
          End If
          Dim key As String = fields("EventID") & "|" & fields("OrderNumber") & "|" & fields("OrderLineNumber")
          SyncLock _Bridges
            Dim existing As NameValueCollection = _Bridges.Values.FirstOrDefault(Function(b) b("Key") = key)
            reply("BridgeID") = If(existing?("BridgeID"), fields("EventID") & "-" & (_Bridges.Count + 1))
            Dim registrant As New NameValueCollection(fields)
            registrant("Key") = key
            registrant("BridgeID") = reply("BridgeID")
            _Bridges(reply("BridgeID") & "|" & fields("LastName")) = registrant
          End SyncLock
          reply("Status") = ""
          Return FormReply(reply)
        Case "GetForRedirectResWeb"
          Dim registrant As NameValueCollection = Nothing
          SyncLock _Bridges
            If Not _Bridges.TryGetValue(fields("BridgeID") & "|" & fields("LastName"), registrant) Then
              Return StandInReply.NotFound("Bridge " & fields("BridgeID"))
            End If
          End SyncLock
          Dim page As String = String.Format("<html><body><h1>Hotel reservation</h1><p>Event {0}: {1} {2}, order {3}/{4}</p></body></html>",
            Web.HttpUtility.HtmlEncode(registrant("EventID")), Web.HttpUtility.HtmlEncode(registrant("FirstName")), Web.HttpUtility.HtmlEncode(registrant("LastName")),
            Web.HttpUtility.HtmlEncode(registrant("OrderNumber")), Web.HttpUtility.HtmlEncode(registrant("OrderLineNumber")))
          Return New StandInReply(200, "text/html", Encoding.UTF8.GetBytes(page))
      End Select
      Return StandInReply.NotFound("Operation " & fields("OP"))
    End Function
  End Class
End Namespace
