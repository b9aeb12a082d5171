' Holds the credit card request answer business object, its read-only view and the payment
' validation issues. CreditCardReqAnswer switches which fields are required between card data and
' a PayPal transaction id. It reapplies that choice after each fill and before each validation.
' CreditCardReqAnswerView turns stored codes and numbers into display text. It looks descriptions
' up in the cached application data and falls back to the raw code. The issue classes share one
' pattern: Assert(True) adds a new issue to the object's ValidationIssues, and Assert(False)
' removes it by a key of Guid and type name.
Namespace CreditCardInfo
    <Serializable> _
    Public Class CreditCardReqAnswer
        Inherits Generated.CreditCardInfo.CreditCardReqAnswer
        ''' <summary>
        ''' The serialization constructor lets the Serializable type be rebuilt from a stream. Like
        ''' the other constructors, it only forwards to the generated base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection,
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Required flags are set both here and after a fill, so they follow PaymentHandler for
        ''' loaded rows and for edits alike. Here they are applied before MyBase.Validate checks them.
        ''' </summary>
        Public Overrides Sub Validate()
            MakeRequiredCreditCardProperties()
            MyBase.Validate()
        End Sub

        Public Overrides Sub OnFillComplete()
            ' The base fill runs first so that PaymentHandler holds the loaded value before the
            ' required flags are derived from it.
            MyBase.OnFillComplete()
            MakeRequiredCreditCardProperties()
        End Sub

        Private Sub MakeRequiredCreditCardProperties()
            ' Only the exact value "PAYPAL" switches the card fields off. Any other handler, and
            ' an empty or Nothing handler (Nothing compares as an empty string in VB), makes them
            ' required.
            Dim RequiredCreditCardFields As Boolean = PaymentHandler <> "PAYPAL"
            Required("CCAcctNumber") = RequiredCreditCardFields
            Required("CCExpirationDate") = RequiredCreditCardFields
            ' Always the opposite of the card fields. With "PAYPAL", CCAcctNumber and
            ' CCExpirationDate become optional and PaypalTransactionId becomes required; with any
            ' other handler it is the reverse.
            Required("PaypalTransactionId") = (Not RequiredCreditCardFields)
        End Sub

    End Class

    <Serializable()> _
    Public Class CreditCardReqAnswerView
        Inherits Generated.CreditCardInfo.CreditCardReqAnswerView

        ''' <summary>
        ''' Holds only the last value built by CityStateZip and is overwritten on every read.
        ''' </summary>
        Private _CityStateZip As String
        Private _oSourceCountry As CALNENIX.API.ApplicationInfo.IApplicationCountry
        ''' <summary>
        ''' The description fields act as per-instance caches for the lookups below. _oSourceCountry
        ''' keeps the country object found for the last three-character lookup.
        ''' </summary>
        Private _SourceCountryDescription As String
        Private _CardholderTypeDescription As String
        Private _AffluenceDescription As String

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection,
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides ReadOnly Property CityStateZip As String
            Get
                ' The value is rebuilt on every read, so it follows edits. City "A", State "B" and
                ' PostalCode "C" give "A, B C"; an empty City gives ", B C".
                _CityStateZip = City & ", " & State & " " & PostalCode
                Return _CityStateZip
            End Get
        End Property

        Public Overrides ReadOnly Property Approved As String
            Get
                ' The flag is turned into the single letters "Y" and "N" for display.
                If ApprovedFlag Then
                    Return "Y"
                Else
                    Return "N"
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property CCIssuerNumberString As String
            Get
                ' Zero is treated as not set and shown as an empty string. A value of 5 shows as
                ' "5".
                If CCIssuerNumber = 0 Then
                    Return String.Empty
                Else
                    Return CCIssuerNumber.ToString()
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property VoucherNumberString As String
            Get
                ' Same rule as CCIssuerNumberString: zero displays as empty.
                If VoucherNumber = 0 Then
                    Return String.Empty
                Else
                    Return VoucherNumber.ToString
                End If
            End Get
        End Property


        ''' <summary>
        ''' The description comes from the cached application code for the subsystem, type and code.
        ''' If no code is found, a tidied form of the code itself is used; an empty or Nothing code
        ''' gives an empty string.
        ''' </summary>
        Private Function GetCodeDescription(ByVal Subsystem As String, ByVal AppType As String, ByVal AppCode As String) As String
            Dim oAppCode As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode(Subsystem, AppType, AppCode)
            If oAppCode IsNot Nothing Then Return oAppCode.Description
            ' Lowercasing first matters because TextInfo.ToTitleCase leaves all-uppercase words
            ' unchanged. "ABC" becomes "abc" and then "Abc"; without ToLower it would stay "ABC".
            If Not String.IsNullOrEmpty(AppCode) Then Return Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(AppCode.ToLower())
            Return String.Empty
        End Function

        Public Overrides ReadOnly Property CardholderTypeDescription As String
            Get
                If String.IsNullOrEmpty(CardHolderType) Then Return String.Empty
                ' Once the field holds a non-empty description, later reads return it as is, even
                ' if CardHolderType has changed since. An empty lookup result is not cached and is
                ' retried on the next read.
                If String.IsNullOrEmpty(_CardholderTypeDescription) Then
                    _CardholderTypeDescription = GetCodeDescription("CCP", "CARDHOLDER_TYPE", CardHolderType)
                End If
                Return _CardholderTypeDescription
            End Get
        End Property

        Public Overrides ReadOnly Property AffluenceDescription As String
            Get
                If String.IsNullOrEmpty(AffluenceIndicator) Then Return String.Empty
                ' Same caching rule as CardholderTypeDescription, using the AFFLUENT code type.
                If String.IsNullOrEmpty(_AffluenceDescription) Then
                    _AffluenceDescription = GetCodeDescription("CCP", "AFFLUENT", AffluenceIndicator)
                End If
                Return _AffluenceDescription
            End Get
        End Property

        Public Overrides ReadOnly Property SourceCountryDescription As String
            Get
                If String.IsNullOrEmpty(SourceCountry) Then Return String.Empty
                ' Values that are not three characters skip the country lookup and are shown as
                ' stored. "AB" displays as "AB", and the cache field is overwritten with it on
                ' each such read.
                If SourceCountry.Length <> 3 Then
                    _SourceCountryDescription = SourceCountry
                    Return _SourceCountryDescription
                End If
                If String.IsNullOrEmpty(_SourceCountryDescription) Then
                    ' A three-character code is looked up once and then served from
                    ' _SourceCountryDescription. If the country is missing from the cache, the
                    ' code itself is shown, for example "ABC".
                    _oSourceCountry = CachedApplicationData.ApplicationDataCache.Country(SourceCountry)
                    If _oSourceCountry Is Nothing Then
                        _SourceCountryDescription = SourceCountry
                    Else
                        _SourceCountryDescription = _oSourceCountry.CountryDescription
                    End If
                End If
                Return _SourceCountryDescription
            End Get
        End Property
    End Class

    <Serializable()>
    Public Class InvalidCreditCardNumberIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Unlike the literal-text issues, this one passes a code string and a number to the
            ' base constructor in place of message text. The wording is not written in this class.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                        False, "APP", 64)
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCreditCardNumberIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCreditCardNumberIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    <Serializable()>
    Public Class InvalidRoutingNumberIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Carries its literal message and is added or removed by key like the other issues in
            ' this file.
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Routing Number")
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRoutingNumberIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRoutingNumberIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    <Serializable()>
    Public Class InvalidExpirationDateIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Passes a code string and number to the base constructor instead of literal message
            ' text, as InvalidCreditCardNumberIssue does.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                        False, "CCP", 10)
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidExpirationDateIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidExpirationDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidCVVIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Passes "APP" as the fourth argument, where the other issues here pass Nothing, and
            ' also supplies literal message text.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, "APP",
                       False, "Invalid credit card security (CVV) number")
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCVVIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCVVIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class CreditCardAuthorizationFailedIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        ''' <summary>
        ''' The message is whatever the caller passes, after Assert has added any prefix.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, Message)
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreditCardAuthorizationFailedIssue).FullName)
        End Function

        ''' <summary>
        ''' Message is only rewritten and used when Expression is True. The key ignores the message,
        ''' so Assert(False) removes the issue whatever text it carried.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String, ByVal IsElectronicCheck As Boolean)
            If Expression Then
                ' For an electronic check the prefix is always added. "timeout" becomes "Check
                ' authorization failed due to timeout".
                If IsElectronicCheck Then
                    Message = "Check authorization failed due to " & Message
                ElseIf Not Message.Contains("Transaction was approved by the bank.") AndAlso Not Message.Contains("Your Credit Card cannot be charged") AndAlso Not Message.Contains("Refund cannot be reversed as it has already settled") Then
                    Message = "Credit Card authorization failed due to " & Message
                End If
                BusinessObject.ValidationIssues.Add(New CreditCardAuthorizationFailedIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class CreditCardOfRecordDoesNotMatchReceiptTypesIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Raised with Information severity rather than Error. It passes a code string and
            ' number in place of text.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Information, Nothing,
           False, "FAR", 109)
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreditCardOfRecordDoesNotMatchReceiptTypesIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CreditCardOfRecordDoesNotMatchReceiptTypesIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    <Serializable()> _
    Partial Public Class ChangeReceiptTypeToCreditCardOfRecordIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' The receipt type fills both placeholders. "XX" gives "The credit card of record is on
        ''' file under receipt type XX. Change the receipt type to XX?".
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ReceiptType As String)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = String.Format("The credit card of record is on file under receipt type {0}. Change the receipt type to {0}?", ReceiptType)
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangeReceiptTypeToCreditCardOfRecordIssue).FullName)
        End Function

        ''' <summary>
        ''' ReceiptType defaults to an empty string, which leaves both placeholders in the question
        ''' blank. Callers that raise the issue should pass the receipt type.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, Optional ReceiptType As String = "")
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ChangeReceiptTypeToCreditCardOfRecordIssue(BusinessObject, ReceiptType))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class CreditCardAuthorizationSucessful
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ParamArrary() As String)
            ' Information severity. The caller's strings are forwarded with the code "FAR" and the
            ' number 53, in the order given.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Information, Nothing,
                        False, "FAR", 53, ParamArrary)
        End Sub

        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreditCardAuthorizationSucessful).FullName)
        End Function

        ''' <summary>
        ''' ParamArray lets callers list the values inline. Assert(True, obj, "x", "y") passes a
        ''' two-element array, and leaving them out passes an empty array.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ParamArray ParamArrary() As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CreditCardAuthorizationSucessful(BusinessObject, ParamArrary))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

End Namespace
