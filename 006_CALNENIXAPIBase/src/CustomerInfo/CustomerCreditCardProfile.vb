' Works out expiry and edit rules for a stored credit card profile. It compares dates against the
' application server clock and reads settings from the payment handler's interface parameters. The
' two configuration-driven answers are computed on first read and kept in nullable fields for the
' life of the instance, so later changes to the handler or the profile date are not reflected.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common


Namespace CustomerInfo
<Serializable()> Public Class CustomerCreditCardProfile
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerCreditCardProfile


#Region " Constructors "
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region " Properties "


    ''' <summary>
    ''' Only the calendar dates are compared, so a card whose expiration date is today still counts
    ''' as valid until the server date moves past it.
    ''' </summary>
    Public Overrides ReadOnly Property IsCardExpired() As Boolean
        Get
            Return (CCExpirationDate.Date < App.ServerDateTime.Date)
        End Get
    End Property

    ''' <summary>
    ''' Nothing means the answer has not been worked out yet. Once it is set, the getter returns the
    ''' cached value without reading the parameters again.
    ''' </summary>
    Private _IsProfileExpired As Boolean?
    Public Overrides ReadOnly Property IsProfileExpired() As Boolean
        Get

            ' Only one specific payment handler code has a time-limited profile; for any other
            ' handler the profile never expires. The handler string is upper-cased first, so the
            ' match does not depend on its stored case.
            If Not _IsProfileExpired.HasValue Then
                Dim nDays As Long
                If Utilities.StringsEqual(Me.PaymentHandlerString.ToUpper, "VERISIGN") Then

                    Dim strValidPeriod As String = InterfaceParameters.GetParamValue(PaymentHandlerString, "CREDIT_CARD_PROFILE_VALID_PERIOD")
                    If Utilities.StringsEqual(strValidPeriod.ToUpper, "ALWAYS") Then
                        _IsProfileExpired = False
                    Else
                        ' A CREDIT_CARD_PROFILE_VALID_PERIOD that is not a whole number falls back
                        ' to one day. For example, "30" expires the profile 30 days after
                        ' ProfileDate, while "abc" expires it one day after. The comparison uses
                        ' full date and time, not just the date.
                        If Not Integer.TryParse(strValidPeriod, nDays) Then nDays = 1
                        _IsProfileExpired = Me.ProfileDate.AddDays(nDays) < App.ServerDateTime
                    End If

                Else
                    _IsProfileExpired = False
                End If
            End If
            Return _IsProfileExpired
        End Get
    End Property

    ''' <summary>
    ''' Cached after the first read. Change is allowed only when the handler's
    ''' ALLOW_EXPIRATION_DATE_CHANGE parameter equals "Y".
    ''' </summary>
    Private _IsExpirationDateChangeAllowed As Boolean?
    Public Overrides ReadOnly Property IsExpirationDateChangeAllowed() As Boolean
        Get
            If Not _IsExpirationDateChangeAllowed.HasValue Then
                _IsExpirationDateChangeAllowed = Utilities.StringsEqual(
                    InterfaceParameters.GetParamValue(PaymentHandlerString, "ALLOW_EXPIRATION_DATE_CHANGE"), "Y")
            End If
            Return _IsExpirationDateChangeAllowed
        End Get
    End Property

#End Region

End Class

End Namespace
