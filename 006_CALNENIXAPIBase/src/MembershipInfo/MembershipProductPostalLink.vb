' Extends the generated membership product postal link object with product key checks and postal
' range validation. Setting ProductId only takes effect while the object is in the Initialized
' state. It marks the cached Product child for refill, then asks IsKeyValid whether a product
' resolves, falling back to 0 if none does. Validate runs the base checks and then
' ValidatePostalCode, which drops its earlier issue and adds at most one new one. For USA rows the
' range is checked for format, numeric order and, when a state is set, against the
' ApplicationPostalCodes table.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Server.Core

Namespace MembershipInfo
    <Serializable> _
    Public Class MembershipProductPostalLink
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipProductPostalLink

#Region " Constructors "
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Sub New()
            MyBase.New()
        End Sub
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
#End Region

#Region " Properties "
        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                ' In any other object state the assignment is silently ignored.
                If Me.ObjectState = BusinessObjectState.Initialized Then
                    ' The id is stored before the refresh so that the Product child, refilled on
                    ' its next request, follows the new id.
                    MyBase.ProductId = value
                    RefreshChildObject("Product")
                    ' CStr only renders the id for the issue text, for example 42 becomes "42".
                    If IsKeyValid(CStr(ProductId)) = False Then
                        MyBase.ProductId = 0
                    End If
                End If
            End Set
        End Property
#End Region

#Region " Methods "

        Public Overrides Sub Validate()
            MyBase.Validate()
            ValidatePostalCode()
        End Sub

        'Removes any loaded child object so that when that child object is requested again a fresh copy will be filled based 
        'on current relationships 
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Me.Children(ChildObjectName) IsNot Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
            End If
        End Sub

        ''' <summary>
        ''' The issue is asserted with True when Product is Nothing and with False otherwise; the
        ''' failing case reports the passed value, the passing case the current ProductId.
        ''' </summary>
        Private Function IsKeyValid(ByVal ProductValue As String) As Boolean
            If Product Is Nothing Then
                InvalidProductIssue.Assert(True, Me, ProductValue)
                Return False
            Else
                InvalidProductIssue.Assert(False, Me, CStr(ProductId))
                Return True
            End If
        End Function

        Private Sub ValidatePostalCode()
            ' The old postal issue is removed first so that validating again does not keep a stale
            ' message.
            Dim key As String = InvalidPostalCodeIssue.GetKey(Me)
            If Me.ValidationIssues.Contains(key) Then
                Me.ValidationIssues.Remove(key)
            End If
            Dim ZipCode As Long

            With Me
                ' A state with no range at all is accepted for every country.
                If .State.Code.Length > 0 AndAlso .PostalCodeTo.Length = 0 AndAlso .PostalCodeFrom.Length = 0 Then
                    Return
                End If
                ' A one-sided range is rejected for every country; after this point both codes are
                ' either empty or filled.
                If .PostalCodeTo.Length > 0 AndAlso .PostalCodeFrom.Length = 0 Then
                    Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, "Postal from  must be entered"))
                    Return
                ElseIf .PostalCodeTo.Length = 0 AndAlso .PostalCodeFrom.Length > 0 Then
                    Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, "Postal To must be entered"))
                    Return
                End If
                ' Only USA rows get the remaining checks; other countries accept any pair of
                ' filled codes.
                If Utilities.StringsEqual(.CountryCodeString, "USA") Then


                    ' Reached when no state and no codes are given, which is accepted.
                    If .State.Code.Length = 0 AndAlso .PostalCodeTo.Length = 0 AndAlso .PostalCodeFrom.Length = 0 Then
                        Return
                    End If


                    ' The pattern allows exactly five digits with an optional dash and four
                    ' digits, so "12345-6789" passes and "1234" or "12345-67" fail.
                    If Not IsPostalCodeFormatValid(.PostalCodeTo) Then
                        Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, "Postal high code entered is not a valid format for " & .CountryCodeString))
                        Return
                    End If
                    If Not IsPostalCodeFormatValid(.PostalCodeFrom) Then
                        Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, "Postal low code entered is not a valid format for " & .CountryCodeString))
                        Return
                    End If

                    'Verify both codes are proper zip
                    If .PostalCodeTo.Length > 0 AndAlso Not Long.TryParse(.PostalCodeTo.Substring(0, 5), ZipCode) Then
                        Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, .PostalCodeTo & " is invalid for United states."))
                        Return
                    End If

                    If .PostalCodeFrom.Length > 0 AndAlso Not Long.TryParse(.PostalCodeFrom.Substring(0, 5), ZipCode) Then
                        Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, .PostalCodeFrom & " is invalid for United states."))
                        Return
                    End If

                    ' Only the five-digit prefixes are compared, so from "10010-1234" and to
                    ' "10005" fails because 10005 < 10010, while equal prefixes pass.
                    If .PostalCodeFrom.Length > 0 AndAlso .PostalCodeTo.Length > 0 AndAlso CLng(.PostalCodeTo.Substring(0, 5)) < CLng(.PostalCodeFrom.Substring(0, 5)) Then
                        Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, "Postal to cannot be less than postal low."))
                        Return
                    End If

                    ' Each check returns after adding its issue, so only the first failure is
                    ' reported.
                    If .State.Code.Length > 0 AndAlso Not IsPostalCodeValidForState(.State.Code, .PostalCodeFrom, .PostalCodeTo) Then
                        Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, "Postal code range " & .PostalCodeFrom & "-" & .PostalCodeTo & " is invalid for the state " & .State.Code))
                        Return
                    End If

                End If
            End With
        End Sub

        Private Function IsPostalCodeFormatValid(ByVal PostalCode As String) As Boolean

            If Regex.IsMatch(PostalCode, "\A\d{5}(-\d{4})?\z") = False Then
                Return False
            End If

            Return True
        End Function

        Private Function IsPostalCodeValidForState(ByVal State As String, ByVal ZipCodeFrom As String, ByVal ZipCodeTo As String) As Boolean

            Dim col As IApplicationPostalCodes
            ' The bounds are passed as entered, including any four-digit suffix, and filter
            ' PostalCode on both sides plus StateCode.
            col = CType(GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes"), IApplicationPostalCodes)
            col.FillMode = CollectionFillModeEnum.Reader
            col.Filter.Add("PostalCode", QueryOperatorEnum.GreaterThanOrEqual, ZipCodeFrom)
            col.Filter.Add("PostalCode", QueryOperatorEnum.LessThanOrEqual, ZipCodeTo)
            col.Filter.Add("StateCode", State)
            col.Fill()
            ' One matching code is enough; the method does not prove that every code in the range
            ' belongs to the state.
            If col.Count = 0 Then
                Return False
            End If

            Return True

        End Function

#End Region

    End Class
End Namespace
