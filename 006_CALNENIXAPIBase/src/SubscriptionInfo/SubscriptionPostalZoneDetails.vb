' Validates a collection of postal zone detail records, focusing on destination postal ranges in
' the USA. Validate runs the base checks and then ValidatePostalCodes, which acts only when the
' dataset has pending changes. It gathers the distinct country, location and ship-via combinations
' from created or updated records, then walks every record for each combination. USA destinations
' on that combination must be numeric, ZIP-formatted, ordered, in the record's state and not
' overlapping another USA range. Each failure adds one InvalidPostalCodeIssue.
Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Common

Namespace SubscriptionInfo

    <Serializable()> _
    Public Class SubscriptionPostalZoneDetails
        Inherits Generated.SubscriptionInfo.SubscriptionPostalZoneDetails

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

        Private ZoneMaster As ISubscriptionPostalZoneMaster

#Region "Override Methods"
        ''' <summary>
        ''' Validates all the subscription postal zone
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            MyBase.Validate()
            ValidatePostalCodes()
            Return Me.IsValid
        End Function
#End Region

#Region "Private Methods"
        Private Sub ValidatePostalCodes()
            Dim datasetHasChanges As Boolean = Dataset.HasChanges()
            Dim listShipping As New ArrayList
            ' With no pending changes, nothing is checked and no postal issues are added or
            ' removed.
            If Not datasetHasChanges Then Return

            For Each bo As ISubscriptionPostalZoneDetail In Me
                With bo
                    If Not .ShipCountryCodeString.Length > 0 Then Return
                    If Not .ShipLocationCodeString.Length > 0 Then Return
                    If Not .ShipViaCodeString.Length > 0 Then Return
                    ' Only new or edited records decide which shipping combinations get checked.
                    ' Unchanged records are still examined in the second pass when they share a
                    ' combination.
                    If (.ObjectState = Enumerations.BusinessObjectState.Created) OrElse (.ObjectState = Enumerations.BusinessObjectState.Updated) Then
                        ' The comma-joined key, for example USA,NJ,MAIL, is added once, so each
                        ' combination gets a single pass below.
                        If listShipping.Count <> 0 AndAlso listShipping.Contains(.ShipCountryCodeString & "," & .ShipLocationCodeString & "," & .ShipViaCodeString) Then
                            Continue For
                        End If
                        listShipping.Add(.ShipCountryCodeString & "," & .ShipLocationCodeString & "," & .ShipViaCodeString)
                    End If
                End With
            Next
            If listShipping.Count = 0 Then Return

            For sequence As Integer = 0 To listShipping.Count - 1 Step 1
                ' The key is split back on commas into ship country, location and ship-via, in
                ' that order, for the comparisons below.
                Dim splitString As String() = Split(CStr(listShipping(sequence)), ",")
                For Each bo As ISubscriptionPostalZoneDetail In Me
                    ' Any earlier postal entry for the record is removed on the first
                    ' combination's pass only, so later passes keep the issues found before.
                    Dim key As String = InvalidPostalCodeIssue.GetKey(bo)
                    If sequence = 0 AndAlso ValidationIssues.Contains(key) Then ValidationIssues.Remove(key)
                    With bo
                        ' This check runs for every record, whatever its country or combination:
                        ' entering only one end of the range is rejected. For example, high 08999
                        ' with an empty low gives "Postal low must be entered".
                        If .DestPostalHigh.Length > 0 AndAlso .DestPostalLow.Length = 0 Then
                            ValidationIssues.Add(New InvalidPostalCodeIssue(bo, "Postal low must be entered"))
                            Return
                        ElseIf .DestPostalHigh.Length = 0 AndAlso .DestPostalLow.Length > 0 Then
                            ValidationIssues.Add(New InvalidPostalCodeIssue(bo, "Postal high must be entered"))
                            Return
                        End If

                        ' The range checks apply only to USA destinations whose ship country,
                        ' location and ship-via equal this pass's combination.
                        If .DestCountryCodeString = "USA" AndAlso _
                            Utilities.StringsEqual(.ShipCountryCodeString, splitString(0)) AndAlso _
                            Utilities.StringsEqual(.ShipLocationCodeString, splitString(1)) AndAlso _
                            Utilities.StringsEqual(.ShipViaCodeString, splitString(2)) Then

                            Dim number As Long
                            ' Both ends must parse as Long before the numeric order check below
                            ' converts them.
                            If ((.DestPostalLow.Length > 0) AndAlso (Not Long.TryParse(.DestPostalLow, number))) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, String.Concat(.DestPostalLow, " is invalid for United states.")))
                                Return
                            End If

                            If ((.DestPostalHigh.Length > 0) AndAlso (Not Long.TryParse(.DestPostalHigh, number))) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, String.Concat(.DestPostalHigh, " is invalid for United states.")))
                                Return
                            End If

                            If Not IsPostalCodeFormatValid(.DestCountryCodeString, .DestPostalHigh) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, String.Concat("Postal high code entered is not a valid format for ", .DestCountryCodeString)))
                                Return
                            End If

                            If Not IsPostalCodeFormatValid(.DestCountryCodeString, .DestPostalLow) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, String.Concat("Postal low code entered is not a valid format for ", .DestCountryCodeString)))
                                Return
                            End If

                            ' The ends are compared as numbers, so high 10100 against low 10200 is
                            ' rejected. Unlike the other checks, this one leaves only the inner
                            ' loop and goes on to the next combination.
                            If (.DestPostalHigh.Length > 0) AndAlso (.DestPostalLow.Length > 0) AndAlso (CType(.DestPostalHigh, Long) < CType(.DestPostalLow, Long)) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, "Postal high cannot be less than postal low."))
                                Exit For
                            End If

                            ' IsPostalCodeValidForState accepts any code when the record has no
                            ' state, so these two checks only bite when StateCodeString is set.
                            If Not IsPostalCodeValidForState(.DestPostalLow, .StateCodeString) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, String.Concat("Postal code  ", .DestPostalLow, " does not belng to the state ", .StateCodeString)))
                                Return
                            End If

                            If Not IsPostalCodeValidForState(.DestPostalHigh, .StateCodeString) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, String.Concat("Postal code  ", .DestPostalHigh, " does not belng to the state ", .StateCodeString)))
                                Return
                            End If

                            ' UniqueKey lets the overlap search skip the record being checked.
                            If Not IsPostalCodeValid(.UniqueKey, .DestPostalHigh, .DestPostalLow) Then
                                ValidationIssues.Add(New InvalidPostalCodeIssue(bo, String.Concat("Postal code overlaps for ", .DestPostalLow, " - ", .DestPostalHigh)))
                                Return
                            End If
                        End If
                    End With
                Next
            Next
        End Sub

        Private Function IsPostalCodeFormatValid(ByVal CountryCode As String, ByVal PostalCode As String) As Boolean
            Dim isValid As Boolean = True
            ' Countries other than the three listed are accepted without a format check.
            Select Case CountryCode
                Case "USA"
                    ' Five digits with an optional hyphen and four more, anchored at both ends.
                    ' For example, 12345 and 12345-6789 match, but 1234 does not.
                    If Not Regex.IsMatch(PostalCode, "\A\d{5}(-\d{4})?\z") Then isValid = False
                Case "CAN"
                    ' Letter, digit, letter, a space, then digit, letter, digit, each letter
                    ' limited to the listed sets and anchored at the end only.
                    If Not Regex.IsMatch(PostalCode, "[ABCEGHJKLMNPRSTVXY]\d[ABCEGHJKLMNPRSTVWXYZ] \d[ABCEGHJKLMNPRSTVWXYZ]\d$") Then isValid = False
                Case "UK"
                    If Not Regex.IsMatch(PostalCode, "[A-Z]{1,2}\d[A-Z\d]? \d[ABD-HJLNP-UW-Z]{2}") Then isValid = False
            End Select
            Return isValid
        End Function

        Private Function IsPostalCodeValidForState(ByVal ZipCode As String, ByVal State As String) As Boolean
            Dim IsValid As Boolean = True
            ' An empty state skips the lookup and counts as valid. Otherwise the code is valid
            ' only if the application postal code table has an exact row for that code and state.
            If State.Length > 0 Then
                Dim PostalCodes As IApplicationPostalCodes = DirectCast(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes"), IApplicationPostalCodes)
                PostalCodes.FillMode = Enumerations.CollectionFillModeEnum.ExactMatch
                PostalCodes.Filter.Add("PostalCode", ZipCode)
                PostalCodes.Filter.Add("State", State)
                PostalCodes.Fill()
                If PostalCodes.Count = 0 Then IsValid = False
            End If
            Return IsValid
        End Function

        Private Function IsPostalCodeValid(ByVal UniqueKey As String, ByVal PostalHigh As String, ByVal PostalLow As String) As Boolean
            Dim IsValid As Boolean = True
            Dim detailsRecord As ISubscriptionPostalZoneDetail
            Dim DestPostalLow As String = PostalLow
            Dim DestPostalHigh As String = PostalHigh
            ' Every other USA record is compared, whatever its shipping combination.
            For Each detailsRecord In Me
                With detailsRecord
                    If Not (Utilities.StringsEqual(.UniqueKey, UniqueKey)) AndAlso .DestCountryCodeString = "USA" Then
                        ' The four branches catch another range that lies inside this one, starts
                        ' inside and runs past its high, encloses it, or ends inside it. For
                        ' example, an existing 10000-10999 against a new 10500-11500 is caught by
                        ' the last branch. Comparisons are on strings, so they order like numbers
                        ' only for codes of equal length.
                        If .DestPostalLow >= DestPostalLow AndAlso .DestPostalHigh <= DestPostalHigh Then
                            IsValid = False
                            Exit For
                        ElseIf .DestPostalLow >= DestPostalLow AndAlso .DestPostalLow <= DestPostalHigh AndAlso .DestPostalHigh >= DestPostalHigh Then
                            IsValid = False
                            Exit For
                        ElseIf .DestPostalLow <= DestPostalLow AndAlso .DestPostalHigh >= DestPostalHigh Then
                            IsValid = False
                            Exit For
                        ElseIf .DestPostalLow <= DestPostalLow AndAlso .DestPostalHigh <= DestPostalHigh AndAlso .DestPostalHigh >= DestPostalLow Then
                            IsValid = False
                            Exit For
                        End If
                    End If
                End With
            Next
            Return IsValid
        End Function

#End Region

    End Class
End Namespace
