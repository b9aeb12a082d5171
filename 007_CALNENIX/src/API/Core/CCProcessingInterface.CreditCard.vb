' Holds the card and billing details for one payment request as a CreditCard nested in
' CCProcessingInterface and exposed through ICreditCard. Each string property returns String.Empty
' while its field is Nothing, so readers of the interface get no Nothing strings. The two dates
' and the issuer number are value types that keep their defaults until set. The full constructor
' fills every field except the three Original* ones, which are set only through their properties.
Option Strict On
Option Explicit On

Imports System.Xml.Serialization


Namespace API.Core

  ''' <summary>
  ''' Interface to Payment Processing Service.
  ''' </summary>
  Partial Public Class CCProcessingInterface
    Implements ICCProcessingInterface


    ''' <summary>
    ''' Nested in the partial CCProcessingInterface, so callers create it as
    ''' CCProcessingInterface.CreditCard.
    ''' </summary>
    Public Class CreditCard
      Implements ICCProcessingInterface.ICreditCard

      ''' <summary>
      ''' The string fields stay Nothing until assigned; the property getters, not these fields,
      ''' turn that into String.Empty.
      ''' </summary>
      Private _CardNumber As String
      Private _CVV2Number As String
      Private _NameOnCard As String
      Private _Address As String
      Private _City As String
      Private _State As String
      Private _Zip As String
      Private _CountryCode As String
      ''' <summary>
      ''' No constructor sets these three fields; they are filled only through the OriginalCCAuth
      ''' properties.
      ''' </summary>
      Private _OriginalCCAuthReference As String
      Private _OriginalCCAuthToken As String
      Private _OriginalCCAuthRequestType As String
      ''' <summary>
      ''' Value-type fields: with the empty constructor, ExpirationDate and StartDate read as
      ''' DateTime.MinValue and IssuerNumber reads as 0.
      ''' </summary>
      Private _ExpirationDate As DateTime
      Private _StartDate As DateTime
      Private _IssuerNumber As Integer

      ''' <summary>
      ''' Leaves every field at its default; the caller fills the card through the properties.
      ''' </summary>
      Public Sub New()

      End Sub

      ''' <summary>
      ''' The expiration date arrives as text and is parsed, while the start date is already a
      ''' DateTime; every other argument is stored as given with no checks.
      ''' </summary>
      Public Sub New(ByVal CardNumber As String, ByVal ExpirationDate As String, ByVal CVV2Number As String, _
                                                               ByVal NameOnCard As String, ByVal Address As String, _
                                                               ByVal City As String, ByVal State As String, ByVal Zip As String, _
                                                               ByVal CountryCode As String, ByVal IssuerNumber As Integer, ByVal StartDate As DateTime)
        _CardNumber = CardNumber
        ' CDate parses with the thread's culture, so the same digits can be read month-first or
        ' day-first. Text it cannot parse raises InvalidCastException, which leaves every field
        ' after this one unset.
        _ExpirationDate = CDate(ExpirationDate)
        _CVV2Number = CVV2Number
        _NameOnCard = NameOnCard
        _Address = Address
        _City = City
        _State = State
        _Zip = Zip
        _CountryCode = CountryCode
        _IssuerNumber = IssuerNumber
        _StartDate = StartDate
      End Sub

      Public Property Address() As String Implements ICCProcessingInterface.ICreditCard.Address
        Get
          ' Nothing is reported as String.Empty. The same substitution is repeated in every string
          ' getter, so setting a property to Nothing and reading it back yields "".
          If _Address Is Nothing Then
            Return String.Empty
          Else
            Return _Address
          End If
        End Get
        Set(ByVal Value As String)
          _Address = Value
        End Set
      End Property

      Public Property CardNumber() As String Implements ICCProcessingInterface.ICreditCard.CardNumber
        Get
          If _CardNumber Is Nothing Then
            Return String.Empty
          Else
            Return _CardNumber
          End If
        End Get
        Set(ByVal Value As String)
          _CardNumber = Value
        End Set
      End Property

      Public Property City() As String Implements ICCProcessingInterface.ICreditCard.City
        Get
          If _City Is Nothing Then
            Return String.Empty
          Else
            Return _City
          End If
        End Get
        Set(ByVal Value As String)
          _City = Value
        End Set
      End Property

      Public Property CountryCode() As String Implements ICCProcessingInterface.ICreditCard.CountryCode
        Get
          If _CountryCode Is Nothing Then
            Return String.Empty
          Else
            Return _CountryCode
          End If
        End Get
        Set(ByVal Value As String)
          _CountryCode = Value
        End Set
      End Property

      Public Property CVV2Number() As String Implements ICCProcessingInterface.ICreditCard.CVV2Number
        Get
          If _CVV2Number Is Nothing Then
            Return String.Empty
          Else
            Return _CVV2Number
          End If
        End Get
        Set(ByVal Value As String)
          _CVV2Number = Value
        End Set
      End Property

      ''' <summary>
      ''' Returned as stored; no range or ordering check against StartDate is made here.
      ''' </summary>
      Public Property ExpirationDate() As DateTime Implements ICCProcessingInterface.ICreditCard.ExpirationDate
        Get
          Return _ExpirationDate
        End Get
        Set(ByVal Value As DateTime)
          _ExpirationDate = Value
        End Set
      End Property

      ''' <summary>
      ''' Zero when never set, since Integer has no Nothing state.
      ''' </summary>
      Public Property IssuerNumber() As Integer Implements ICCProcessingInterface.ICreditCard.IssuerNumber
        Get
          Return _IssuerNumber
        End Get
        Set(ByVal Value As Integer)
          _IssuerNumber = Value
        End Set
      End Property

      Public Property NameOnCard() As String Implements ICCProcessingInterface.ICreditCard.NameOnCard
        Get
          If _NameOnCard Is Nothing Then
            Return String.Empty
          Else
            Return _NameOnCard
          End If
        End Get
        Set(ByVal Value As String)
          _NameOnCard = Value
        End Set
      End Property

      ''' <summary>
      ''' Like the other string getters, an unset reference reads as String.Empty, so callers cannot
      ''' tell unset from empty.
      ''' </summary>
      Public Property OriginalCCAuthReference() As String Implements ICCProcessingInterface.ICreditCard.OriginalCCAuthReference
        Get
          If _OriginalCCAuthReference Is Nothing Then
            Return String.Empty
          Else
            Return _OriginalCCAuthReference
          End If
        End Get
        Set(ByVal Value As String)
          _OriginalCCAuthReference = Value
        End Set
      End Property

      Public Property OriginalCCAuthRequestType() As String Implements ICCProcessingInterface.ICreditCard.OriginalCCAuthRequestType
        Get
          If _OriginalCCAuthRequestType Is Nothing Then
            Return String.Empty
          Else
            Return _OriginalCCAuthRequestType
          End If
        End Get
        Set(ByVal Value As String)
          _OriginalCCAuthRequestType = Value
        End Set
      End Property

      Public Property OriginalCCAuthToken() As String Implements ICCProcessingInterface.ICreditCard.OriginalCCAuthToken
        Get
          If _OriginalCCAuthToken Is Nothing Then
            Return String.Empty
          Else
            Return _OriginalCCAuthToken
          End If
        End Get
        Set(ByVal Value As String)
          _OriginalCCAuthToken = Value
        End Set
      End Property

      Public Property StartDate() As DateTime Implements ICCProcessingInterface.ICreditCard.StartDate
        Get
          Return _StartDate
        End Get
        Set(ByVal Value As DateTime)
          _StartDate = Value
        End Set
      End Property

      Public Property State() As String Implements ICCProcessingInterface.ICreditCard.State
        Get
          If _State Is Nothing Then
            Return String.Empty
          Else
            Return _State
          End If
        End Get
        Set(ByVal Value As String)
          _State = Value
        End Set
      End Property

      ''' <summary>
      ''' Zip is kept as text, so leading zeros in the stored value are preserved.
      ''' </summary>
      Public Property Zip() As String Implements ICCProcessingInterface.ICreditCard.Zip
        Get
          If _Zip Is Nothing Then
            Return String.Empty
          Else
            Return _Zip
          End If
        End Get
        Set(ByVal Value As String)
          _Zip = Value
        End Set
      End Property

    End Class

  End Class

End Namespace
