' Gives card payment clients write-only setters that copy cardholder, card, amount and reference
' values straight into the inherited request message, oRequestMessage. Each setter writes one
' message field and does nothing else: there are no checks, trimming or formatting, so values must
' already be in the form the message expects. Concrete subclasses choose the request type, which
' must derive from PaymentRequest and have a parameterless constructor. Because none of the
' properties has a getter, a value can be read back only from the message itself.
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' A payment client for a card transaction: the cardholder, card, amount and reference setters
    ''' that CCProcessingInterface fills for ManualAuthorization and CustomerProfile.
    ''' </summary>
    Public MustInherit Class CardPaymentClient(Of TRequest As {PaymentRequest, New})
        Inherits PaymentClient(Of TRequest)

        ''' <summary>
        ''' Cardholder name parts go into separate message fields, first name here and last name
        ''' below.
        ''' </summary>
        Public WriteOnly Property CustomerFirstName() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerFirstName = value
            End Set
        End Property

        Public WriteOnly Property CustomerLastName() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerLastName = value
            End Set
        End Property

        ''' <summary>
        ''' Maps to the message's CustomerStreetLine1, whose name differs from this property's name.
        ''' </summary>
        Public WriteOnly Property CustomerStreetAddressLine1() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine1 = value
            End Set
        End Property

        ''' <summary>
        ''' Maps to the message's CustomerStreetLine2, the second street line.
        ''' </summary>
        Public WriteOnly Property CustomerStreetAddressLine2() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine2 = value
            End Set
        End Property

        Public WriteOnly Property CustomerCity() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCity = value
            End Set
        End Property

        Public WriteOnly Property CustomerState() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerState = value
            End Set
        End Property

        Public WriteOnly Property CustomerPostalCode() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPostalCode = value
            End Set
        End Property

        ''' <summary>
        ''' The country is passed as given, with no conversion to any code format here.
        ''' </summary>
        Public WriteOnly Property CustomerCountry() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCountry = value
            End Set
        End Property

        Public WriteOnly Property CustomerEMail() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerEMail = value
            End Set
        End Property

        Public WriteOnly Property CustomerPhone() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPhone = value
            End Set
        End Property

        ''' <summary>
        ''' The IP address is copied as text with no format check.
        ''' </summary>
        Public WriteOnly Property CustomerIPAddress() As String
            Set(ByVal value As String)
                oRequestMessage.CustomerIPAddress = value
            End Set
        End Property

        ''' <summary>
        ''' The card number is stored as given, with no masking, spacing removal or digit check
        ''' here.
        ''' </summary>
        Public WriteOnly Property CreditCardNumber() As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Expiry month and year are text, so any leading zero or two- or four-digit year is kept
        ''' exactly as the caller supplies it.
        ''' </summary>
        Public WriteOnly Property CreditCardExpMonth() As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpMonth = value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpYear() As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpYear = value
            End Set
        End Property

        ''' <summary>
        ''' The CVV is copied as given, like the other card fields.
        ''' </summary>
        Public WriteOnly Property CreditCardCVV() As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardCVV = value
            End Set
        End Property

        ''' <summary>
        ''' Maps to the message's TransactionCurrency.
        ''' </summary>
        Public WriteOnly Property CreditCardTransactionCurrency() As String
            Set(ByVal value As String)
                oRequestMessage.TransactionCurrency = value
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps the amount's cents exact, and the value maps to the message's
        ''' TransactionAmount.
        ''' </summary>
        Public WriteOnly Property CreditCardTransactionAmount() As Decimal
            Set(ByVal value As Decimal)
                oRequestMessage.TransactionAmount = value
            End Set
        End Property

        ''' <summary>
        ''' This and the next two setters copy their values into the message fields of the same
        ''' names.
        ''' </summary>
        Public WriteOnly Property CalnenixReferenceCode() As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixReferenceCode = value
            End Set
        End Property

        Public WriteOnly Property CalnenixCustomerIDReference() As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixCustomerIDReference = value
            End Set
        End Property

        Public WriteOnly Property CalnenixOrderNoReference() As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixOrderNoReference = value
            End Set
        End Property

    End Class

End Namespace
