' Extends the generated customer address-history record with formatted text for the new and old
' addresses, and with a way to copy the old values back onto the owning address detail. Both
' formatted-address properties call BuildFormattedAddress with a country code and a NEW or OLD
' prefix. That prefix selects which set of columns is read. BuildFormattedAddress walks the cached
' address layout rows in line and position order and joins the matching field values into
' newline-separated lines.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    <Serializable()> _
    Partial Public Class CustomerAddressHistory
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddressHistory

#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary> 
        ''' Public constructor that uses a container to create the object 
        ''' </summary> 
        ''' <param name="Container">Containing object collection</param> 
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)

            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Overrides"

        ''' <summary>
        ''' The history key comes from App.NextNumber, keyed on the history table and its id column,
        ''' and is assigned after the base row has been initialised.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            'Initialize all of the properties, as required.

            MyBase.BuildRow()
            Me.CustomerAddressHistoryId = App.NextNumber("CUS_ADDRESS_HISTORY", "CUS_ADDRESS_HISTORY_ID")
        End Sub
        Public Overrides ReadOnly Property NewFormattedAddress() As String
            Get
                ' Returns an empty string when there is no new country code. Otherwise the new
                ' address label is prefixed, with no separator, to the layout built from the NEW
                ' columns.
                If Not (Me.NewCountryCode.Length > 0) Then
                    Return String.Empty
                End If

                Return Me.NewAddressLabel + BuildFormattedAddress(Me.NewCountryCode, "NEW")
            End Get
        End Property

        Public Overrides ReadOnly Property OldFormattedAddress() As String
            Get
                If Not (Me.OldCountryCode.Length > 0) Then
                    Return String.Empty
                End If

                Return Me.OldAddressLabel + BuildFormattedAddress(Me.OldCountryCode, "OLD")
            End Get
        End Property

        ''' <summary>
        ''' When the parent is an ICustomerAddressDetail, this copies the old name and contact lines
        ''' onto it and the old postal fields onto its Address. It returns True in every case,
        ''' including when the parent is missing or of another type and nothing changes.
        ''' </summary>
        Public Overrides Function RevertAddressToOldAddress() As Boolean
            Dim oCADetail As ICustomerAddressDetail = Nothing

            If Not (Me.ParentObject Is Nothing) AndAlso TypeOf (Me.ParentObject) Is ICustomerAddressDetail Then
                oCADetail = CType(Me.ParentObject, ICustomerAddressDetail)
                With oCADetail
                    .CompanyName = Me.OldCompanyName
                    .LabelName = Me.OldLabelName
                    .AttentionLine = Me.OldAttentionLine
                    .PersonalLine = Me.OldPesonalLine
                    .JobTitle = Me.OldJobTitle
                    .MailStop = Me.OldMailStop

                    With .Address
                        .Address1 = Me.OldAddress1
                        .Address2 = Me.OldAddress2
                        .Address3 = Me.OldAddress3
                        .Address4 = Me.OldAddress4
                        .AddressStatusCode = Me.OldAddressStatusCode
                        .City = Me.OldCity
                        .State = Me.OldState
                        .PostalCode = Me.OldPostalCode
                        ' The code is set before the description is read back from CountryCode, so
                        ' the description follows the restored country.
                        .CountryCode.Code = Me.OldCountryCode
                        .CountryDescription = .CountryCode.Description
                        .County = Me.OldCounty
                    End With
                End With
            End If

            Return True
        End Function
#End Region

#Region "Private Methods"

        Public Function BuildFormattedAddress(ByVal strCountry As String, _
                                              ByVal strAddrStatus As String) As String

            Dim strLastLineNumber As String = String.Empty
            Dim strLine As String = String.Empty
            Dim strFormattedAddress As String = String.Empty
            Dim strDelim As String = String.Empty

            Dim dv As DataView = Nothing
            Dim coAddressStructures As ICustomerAddressStructures = Nothing
            Dim strLocalCountry As String = String.Empty

            Try
                strLocalCountry = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString()

                ' Bug 20819. Retrieve the correct collection by country.
                coAddressStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructures(strCountry)

                ' If the country has no layout rows of its own, the rows for all countries are
                ' used instead.
                If coAddressStructures Is Nothing OrElse coAddressStructures.Count = 0 Then
                    coAddressStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructuresAll
                End If

                With coAddressStructures
                    ' Sorting by LineNumber then Position is what lets a change of LineNumber mark
                    ' the end of a line below.
                    .Sort("LineNumber", "Position")

                    strLastLineNumber = ""
                    strLine = ""
                    For i As Integer = 0 To coAddressStructures.Count - 1
                        Dim dr As ICustomerAddressStructure = coAddressStructures.Item(i)

                        If dr.LabelFlag Then

                            ' A new LineNumber closes the pending line. The line is appended only
                            ' if it is non-blank, with a newline after the first line. Then a
                            ' trailing copy of the last remembered delimiter is cut. The first row
                            ' never counts as a change because strLastLineNumber starts empty.
                            If Not strLastLineNumber = "" AndAlso Val(strLastLineNumber) <> dr.LineNumber Then
                                If Not strLine.TrimEnd = "" Then
                                    If strFormattedAddress = "" Then
                                        strFormattedAddress &= strLine
                                    Else
                                        strFormattedAddress &= Environment.NewLine & strLine
                                    End If

                                    If Strings.Right(strFormattedAddress, Strings.Len(strDelim)) = strDelim Then
                                        strFormattedAddress = Strings.Left(strFormattedAddress, Strings.Len(strFormattedAddress) - Strings.Len(strDelim))
                                    End If
                                End If
                                strLine = ""
                            End If

                            Dim selPropInfo As IPropertyInfo = Nothing
                            Dim blnIsValid As Boolean = False

                            ' Matches the string column whose name after its first underscore
                            ' equals FieldName and which starts with the prefix, so NEW_CITY
                            ' matches CITY for NEW. A name with no underscore is compared whole,
                            ' since IndexOf returns -1.
                            For Each selPropInfo In Me.Schema.ValueProperties
                                Dim strColName As String = ""
                                If TypeOf selPropInfo Is IStringValuePropertyInfo Then

                                    strColName = DirectCast(selPropInfo, IStringValuePropertyInfo).ColumnName
                                    If strColName.Substring(strColName.IndexOf("_") + 1) = dr.FieldName AndAlso _
                                       strColName.StartsWith(strAddrStatus.ToUpper) Then
                                        blnIsValid = True
                                        Exit For
                                    End If
                                End If
                            Next

                            If blnIsValid Then
                                If dr.FieldName = "COUNTRY_CODE" Then
                                    ' The country code is printed only for addresses outside the
                                    ' organisation's default country.
                                    If strLocalCountry <> strCountry Then
                                        strLine &= strCountry
                                    End If
                                Else
                                    strLine &= Me.GetPropertyValue(selPropInfo.Name)
                                End If

                                ' A delimiter follows only a non-blank value, and strDelim keeps
                                ' the last non-empty delimiter for the trimming steps.
                                If Not Me.GetPropertyValue(selPropInfo.Name).Trim = "" Then
                                    strLine &= dr.Delimiter

                                    If Not dr.Delimiter = "" Then strDelim = dr.Delimiter
                                End If

                            End If
                        End If
                        ' This is set for every layout row, including rows without LabelFlag, so a
                        ' skipped row can still end a line.
                        strLastLineNumber = dr.LineNumber
                    Next

                    ' With an empty strDelim the comparison matches an empty suffix and nothing is
                    ' cut.
                    If Strings.Right(strFormattedAddress, Strings.Len(strDelim)) = strDelim Then
                        strFormattedAddress = Strings.Left(strFormattedAddress, Strings.Len(strFormattedAddress) - Strings.Len(strDelim))
                    End If

                    If Strings.Right(strFormattedAddress, Strings.Len(strDelim)) = strDelim Then
                        strFormattedAddress = Strings.Left(strFormattedAddress, Strings.Len(strFormattedAddress) - Strings.Len(strDelim))
                    End If
                    ' The last line is flushed here because no later LineNumber change would do
                    ' it.
                    If Not strLine.TrimEnd = "" Then
                        If strFormattedAddress = "" Then
                            strFormattedAddress &= strLine
                        Else
                            strFormattedAddress &= Environment.NewLine & strLine
                        End If
                    End If

                    Return strFormattedAddress
                End With
            Catch ex As Exception
                ' Failures reach the caller as a plain Exception carrying only the original
                ' message.
                Throw New Exception(ex.Message)
            Finally
                If Not dv Is Nothing Then
                    dv.Dispose()
                    dv = Nothing
                End If
                coAddressStructures = Nothing
            End Try
        End Function
#End Region

    End Class

End Namespace
