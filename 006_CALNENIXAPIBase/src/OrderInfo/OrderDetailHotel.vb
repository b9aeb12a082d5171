' Builds hotel booking links for an order line from PASSKEY interface parameters.
' HotelReservationURL sends guests without a reservation number to a bridge page and guests with
' one to their reservation page. Both builders pick a production or test base URL from
' HOST_SERVER_TYPE, append query parameters to that base, and include the escaped last name.
' HotelReservationFor gives the guest's display name.
Imports CALNENIX.API.Core

Namespace OrderInfo

    <Serializable()> _
    Public Class OrderDetailHotel
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetailHotel


#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

        Public Sub New()
            MyBase.New()
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub 'New

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Properties"
        Public Overrides ReadOnly Property HotelReservationURL As String
            Get
                ' A Nothing or empty HotelReservationId chooses the bridge page; any other value,
                ' even whitespace, chooses the reservation page.
                If String.IsNullOrEmpty(Me.HotelReservationId) Then
                    'The order does not have a reservation number. So give them the bridge page
                    Return GetBridgeURL()
                Else
                    'The order has a reservation number, so give them the link to view their reservation
                    Return GetReservationURL()
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property HotelReservationFor As String
            Get
                ' A Nothing name part formats as empty, so a missing first name yields a leading
                ' space, as in " Lee".
                Return String.Format("{0} {1}", Me.FirstName, Me.LastName)
            End Get
        End Property


#End Region

#Region "Functions"

        Private Function GetBridgeURL() As String
            Dim url As New System.Text.StringBuilder
            ' Only the exact value PRODUCTION selects the production host; any other value,
            ' including an empty or missing parameter, falls back to the test host.
            If [Global].InterfaceParameters.GetParamValue("PASSKEY", "HOST_SERVER_TYPE") = "PRODUCTION" Then
                url.Append([Global].InterfaceParameters.GetParamValue("PASSKEY", "PRODUCTION_HOST_URL"))
            Else
                url.Append([Global].InterfaceParameters.GetParamValue("PASSKEY", "TEST_HOST_URL"))
            End If

            ' If the configured base already carries a query string, the new parameters are joined
            ' with & so the existing ones are kept; otherwise ? starts the query.
            If url.ToString.Contains("?") Then
                url.Append("&")
            Else
                url.Append("?")
            End If

            url.Append("PartnerID=")
            url.Append([Global].InterfaceParameters.GetParamValue("PASSKEY", "PARTNER_ID"))
            url.Append("&Version=")
            url.Append([Global].InterfaceParameters.GetParamValue("PASSKEY", "VERSION"))
            url.Append("&Mode=S&OP=GetForRedirectResWeb&Destination=2")
            url.Append("&LastName=")
            ' Escaping keeps characters such as spaces or & in a surname from splitting the query,
            ' and a Nothing surname becomes an empty value.
            url.Append(Uri.EscapeDataString(If(Me.LastName, String.Empty)))
            url.Append("&BridgeID=")
            url.Append(Me.HotelReservationBridgeId)

            Return url.ToString()
        End Function

        Private Function GetReservationURL() As String
            Dim url As New System.Text.StringBuilder
            If [Global].InterfaceParameters.GetParamValue("PASSKEY", "HOST_SERVER_TYPE") = "PRODUCTION" Then
                url.Append([Global].InterfaceParameters.GetParamValue("PASSKEY", "PRODUCTION_RESERVATION_URL"))
            Else
                url.Append([Global].InterfaceParameters.GetParamValue("PASSKEY", "TEST_RESERVATION_URL"))
            End If

            If url.ToString.Contains("?") Then
                url.Append("&")
            Else
                url.Append("?")
            End If

            url.Append("eventID=")
            ' The event ID comes from the ordered product's meeting product, so this path needs
            ' OrderDetail.Product.MeetingProduct to be reachable.
            url.Append(Me.OrderDetail.Product.MeetingProduct.HotelReservationEventID)
            url.Append("&LastName=")
            url.Append(Uri.EscapeDataString(If(Me.LastName, String.Empty)))
            url.Append("&resAckNum=")
            url.Append(Me.HotelReservationId)

            Return url.ToString()
        End Function
#End Region

    End Class

End Namespace
