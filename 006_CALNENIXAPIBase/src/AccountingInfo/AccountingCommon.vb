' Shared accounting helpers for payment entry. One decides whether a credit card billing address
' field must be filled in. The other maps a card to the type value a payment handler expects. Both
' read configuration from the application data cache: per-country address structures, and the CCP
' CREDIT_CARD_TYPE application codes, whose option columns hold handler type values, start-digit
' lists and length lists. The card type lookup relies on two private checkers that parse
' comma-separated lists of single values or dash ranges.
Namespace AccountingInfo
<Serializable()>
Public Class AccountingCommon

    ''' <summary>
    ''' The answer depends on the property name. The country code field is always required, and
    ''' state and postal code are not required outside USA and CAN. Every other case falls to the
    ''' country's cached address structure, where a missing entry means not required. An empty
    ''' country code makes every remaining field required; for example, CCCity with an empty country
    ''' returns True.
    ''' </summary>
    Shared Function IsAddressPartRequired(PropertyName As String, CCCountryCode As String) As Boolean

        Dim AddressStructure As CALNENIX.API.CustomerInfo.ICustomerAddressStructure
        Dim AddressStructures As CALNENIX.API.CustomerInfo.ICustomerAddressStructures = Nothing
        AddressStructure = Nothing

        If CALNENIX.Common.Utilities.StringsEqual(PropertyName, "CCCountryCode") Then
            Return (True)
        End If

        If CALNENIX.Common.Utilities.StringInArr(CCCountryCode, "USA", "CAN") = False Then
            If CALNENIX.Common.Utilities.StringsEqual(PropertyName, "CCState") OrElse CALNENIX.Common.Utilities.StringsEqual(PropertyName, "CCPostalCode") Then
                Return (False)
            End If
        End If

        If CCCountryCode.Length > 0 Then
            AddressStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructures(CCCountryCode)

            ' Property names not listed here leave AddressStructure as Nothing, so they come out
            ' as not required.
            Select Case PropertyName
                Case "CCAddress1"
                    AddressStructure = AddressStructures.FindObject("FieldName", "ADDRESS_1")
                Case "CCCity"
                    AddressStructure = AddressStructures.FindObject("FieldName", "CITY")
                Case "CCState"
                    AddressStructure = AddressStructures.FindObject("FieldName", "STATE")
                Case "CCPostalCode"
                    AddressStructure = AddressStructures.FindObject("FieldName", "POSTAL_CODE")
            End Select

            If AddressStructure Is Nothing Then
                IsAddressPartRequired = False
            ElseIf AddressStructure.RequiredFlag Then
                IsAddressPartRequired = True
            Else
                IsAddressPartRequired = False
            End If
            Return (IsAddressPartRequired)
        Else
            Return (True)
        End If

    End Function

    ''' <summary>
    ''' Determine credit card type based on credit card number, credit card type handler, and credit card type code
    ''' </summary>
    Shared Function GetCreditCardType(CreditCardNumber As String, PaymentHandler As String, CreditCardTypeCode As String) As String

        Dim AppCode As CALNENIX.API.ApplicationInfo.IApplicationCode = Nothing
        Dim AppCode1 As CALNENIX.API.ApplicationInfo.IApplicationCode
        Dim CardType As String = String.Empty


        ' Only these three handlers are handled; any other handler gets an empty string.
        ' CyberSource and JetPay take the type from Option1, and Vantiv takes it from Option5.
        If CALNENIX.Common.Utilities.StringInArr(PaymentHandler.ToUpper, "CYBERSOURCE", "VANTIV", "JETPAY") Then
            If String.IsNullOrEmpty(CreditCardNumber) = False Then
                For Each AppCode1 In CachedApplicationData.ApplicationDataCache.ApplicationCodes("CCP", "CREDIT_CARD_TYPE")
                    ' Codes with no value in the handler's own column are skipped, so they can
                    ' neither match by number nor serve as the type-code fallback.
                    If CALNENIX.Common.Utilities.StringInArr(PaymentHandler.ToUpper, "CYBERSOURCE", "JETPAY") AndAlso String.IsNullOrEmpty(AppCode1.Option1) = False Then
                    ElseIf PaymentHandler.ToUpper = "VANTIV" AndAlso String.IsNullOrEmpty(AppCode1.Option5) = False Then
                    Else
                        Continue For
                    End If


                    ' A code matching the caller's type code is remembered without leaving the
                    ' loop, so a later number match replaces it. If no number matches, the last
                    ' code matching the type code is used.
                    If String.IsNullOrEmpty(CreditCardTypeCode) = False Then
                        If AppCode1.Code = CreditCardTypeCode Then
                            AppCode = AppCode1
                        End If
                    End If

                    ' Option2 holds the start-digit list and Option3 the length list. A code
                    ' qualifies only when both are set and the number passes both checks, and the
                    ' first qualifying code wins.
                    If String.IsNullOrEmpty(AppCode1.Option2) = False AndAlso
                     String.IsNullOrEmpty(AppCode1.Option3) = False AndAlso
                            CheckCCLength(AppCode1.Option3, CreditCardNumber.Length) = True AndAlso
                            CheckStartDigits(AppCode1.Option2, CreditCardNumber) = True Then
                        AppCode = AppCode1
                        Exit For

                        End If
                Next
            Else
                ' Without a card number, the type code is looked up directly. This path does not
                ' check that the handler's column is filled, so CardType is whatever that column
                ' holds.
                If String.IsNullOrEmpty(CreditCardTypeCode) = False Then
                    AppCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CCP", "CREDIT_CARD_TYPE", CreditCardTypeCode)
                End If

            End If

            If AppCode Is Nothing = False Then
                If CALNENIX.Common.Utilities.StringInArr(PaymentHandler.ToUpper, "CYBERSOURCE", "JETPAY") Then
                    CardType = AppCode.Option1
                Else
                    CardType = AppCode.Option5
                End If

            End If

        End If

        Return (CardType)

    End Function

    ''' <summary>
    ''' Tests whether the card number starts with any entry of a comma-separated list such as
    ''' "34,37" or "51-55". A range compares a prefix as long as its longer bound, and a single
    ''' value compares a prefix as long as itself. For "51-55" and a card starting 5412, the
    ''' two-digit prefix 54 lies in 51..55, so the result is True.
    ''' </summary>
    Private Shared Function CheckStartDigits(CCStartDigits As String, pstrCCNo As String) As Boolean

        Dim dblBegin As Long
        Dim dblEnd As Long
        Dim intPos As Integer
        Dim strTemp As String
        Dim intLength As Integer
        Dim rgSingles As String() = CCStartDigits.Split(","c)
        Dim i As Integer
        Dim numElements As Integer = rgSingles.Length - 1

        If numElements < 0 Then
            Return (False)
        End If

        For i = 0 To numElements
            If rgSingles(i).Trim() = "" Then Continue For
            intPos = rgSingles(i).Trim().IndexOf("-")
            If intPos > 0 Then
                strTemp = (rgSingles(i).Trim().Substring(0, intPos))

                intLength = strTemp.Length
                dblBegin = Integer.Parse(strTemp)

                intPos = rgSingles(i).Trim().LastIndexOf("-")
                strTemp = rgSingles(i).Trim().Substring(intPos + 1)

                If strTemp.Length > intLength Then
                    intLength = strTemp.Length
                End If

                dblEnd = CType(strTemp, Integer)

            ElseIf CALNENIX.Common.Functions.IsNumeric(rgSingles(i).Trim()) Then
                intLength = rgSingles(i).Trim().Length
                dblBegin = Math.Abs(CType(rgSingles(i).Trim(), Integer))
                dblEnd = Math.Abs(CType(rgSingles(i).Trim(), Integer))
            End If

            ' A non-numeric prefix is not a match for this entry, and the loop moves on to the
            ' next one.
            strTemp = pstrCCNo.Substring(0, intLength).Trim()

            If CALNENIX.Common.Functions.IsNumeric(strTemp) Then
                Dim lngTemp As Long = CType(strTemp, Long)
                If lngTemp >= dblBegin And lngTemp <= dblEnd Then
                    Return True
                End If
            End If
        Next i

        Return False

    End Function

    ''' <summary>
    ''' Checks a card number length against a comma-separated list of lengths or ranges taken from
    ''' the code's Option3, and an empty list imposes no restriction. For "13-16,19", a length of 16
    ''' falls in the first range and returns True at once, while 17 misses both and returns False.
    ''' </summary>
    Private Shared Function CheckCCLength(CCLength As String, pintCCLength As Integer) As Boolean


        Dim rgSingles As String()
        Dim intI As Integer
        Dim intPos As Integer
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim blnTemp As Boolean
        Dim intNumElements As Integer

        If CCLength = "" Then
            Return True
        End If

        rgSingles = CCLength.Split(","c)
        intNumElements = rgSingles.Length - 1

        If intNumElements < 0 Then
            Return False
        End If

        For intI = 0 To intNumElements
            ' Blank entries leave blnTemp unchanged, so a list made only of blanks returns False.
            If rgSingles(intI).Trim() = "" Then Continue For
            intPos = rgSingles(intI).Trim().IndexOf("-")

            If intPos > 0 Then
                intStart = CType(rgSingles(intI).Trim().Substring(0, intPos), Integer)
                intPos = rgSingles(intI).Trim().LastIndexOf("-")
                intEnd = CType(rgSingles(intI).Trim().Substring(intPos + 1), Integer)

            ElseIf CALNENIX.Common.Functions.IsNumeric(rgSingles(intI).Trim()) Then
                intStart = Math.Abs(CType(rgSingles(intI).Trim(), Integer))
                intEnd = Math.Abs(CType(rgSingles(intI).Trim(), Integer))
            End If

            If pintCCLength >= intStart And pintCCLength <= intEnd Then
                blnTemp = True
                Exit For
            Else
                blnTemp = False
            End If
        Next intI


        Return blnTemp

    End Function

End Class
End Namespace
