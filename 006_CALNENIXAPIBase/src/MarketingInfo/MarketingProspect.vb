' Implements a marketing prospect business object on top of a generated base class. It keeps
' derived display text in step with edits: name setters rebuild the label and search names,
' address setters rebuild the formatted address, and detail setters rebuild the formatted detail,
' all from cached structure tables. Validate checks required codes and, when address data is new
' or changed, runs external address validation whose response is applied once the user or
' auto-respond answers the issue. ConvertProspectToCustomer reloads a prospect by id and copies
' its names, address, phones, fax, e-mail, activities and employer relationship onto a new
' customer through ConvertToCustomer. It then saves that customer with an attached SQL batch that
' repoints list and mail detail rows and deletes the prospect row. Phone text is split into parts
' by GetPhoneFieldsFromFormat and ParsePhoneNumber, which share a running index into the
' digits-only number.
Imports System.Text

Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.Generated

Namespace MarketingInfo
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Class MarketingProspect
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Serializable()> _
    Public Class MarketingProspect
        Inherits Generated.MarketingInfo.MarketingProspect
#Region " Class Level Variables "

        ''' <summary>
        ''' Caches the organization's default country code for the DefaultCountry property. It is
        ''' filled on the first read while it is Nothing or empty and is not reloaded afterwards, so
        ''' this instance keeps the value it first saw.
        ''' </summary>
        Private _DefaultCountry As String

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Deserialization constructor: all values come from the serialized stream and no initial
        ''' codes are assigned here.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Leaves every value to the base class; unlike the container constructor it does not call
        ''' SetInitialPropertyValues.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Only this constructor applies SetInitialPropertyValues, so a prospect created inside a
        ''' collection starts with record type I, status ACTIVE, country USA and staff size zero.
        ''' The row and schema constructors take their values from the row or base defaults instead.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)

            SetInitialPropertyValues()
        End Sub

        ''' <summary>
        ''' Wraps an existing data row, so no initial values are written over what the row already
        ''' holds.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema only; no initial codes are set.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Methods "

        'Set initial values to all required cols
        Private Sub SetInitialPropertyValues()
            ' These assignments go through the overridden setters. RecordType's setter also
            ' rebuilds the label and search names and, for code I, sets CustomerClassCode to
            ' INDIV. CountryCode's setter fills CountryDescription and reformats the address, so
            ' the order here sets the type before the country.
            RecordType = RecordType.List("I").ToCodeObject()
            CustomerStatusCode = CustomerStatusCode.List("ACTIVE").ToCodeObject()
            CountryCode = CountryCode.List("USA").ToCodeObject()
            StaffSize = 0 'MAR.STAFF_SIZE
        End Sub

        'Builds the search name from the given name components, separated by semicolons.
        Private Function ConcatenateSearchNameComponents(ByVal pstrPrefix As String, _
                                                ByVal pstrFirstName As String, _
                                                ByVal pstrMiddleName As String, _
                                                ByVal pstrLastName As String, _
                                                ByVal pstrSuffix As String, _
                                                ByVal pstrCredentials As String) As String

            ' Parts are always written in the order last, first, middle, prefix, suffix,
            ' credentials, with a semicolon after each of the first five even when a part is
            ' empty. Every position therefore stays fixed: last Smith and first Ann with the rest
            ' empty gives SMITH;ANN;;;; after upper-casing. The five separators count toward the
            ' 80-character limit checked by BuildSearchName.
            Dim sbFormalSalutation As New StringBuilder

            sbFormalSalutation.Append(pstrLastName)
            sbFormalSalutation.Append(";")
            sbFormalSalutation.Append(pstrFirstName)
            sbFormalSalutation.Append(";")
            sbFormalSalutation.Append(pstrMiddleName)
            sbFormalSalutation.Append(";")
            sbFormalSalutation.Append(pstrPrefix)
            sbFormalSalutation.Append(";")
            sbFormalSalutation.Append(pstrSuffix)
            sbFormalSalutation.Append(";")
            sbFormalSalutation.Append(pstrCredentials)

            ' The whole string is upper-cased with the current culture, so the stored search name
            ' does not depend on the case the name was typed in.
            Return sbFormalSalutation.ToString.ToUpper
        End Function

        'Joins the non-empty name components with spaces
        Private Function ConcatLabelNameORSalutationComponents(ByVal pstrPrefix As String, _
                                                ByVal pstrFirstName As String, _
                                                ByVal pstrMiddleName As String, _
                                                ByVal pstrLastName As String, _
                                                ByVal pstrSuffix As String, _
                                                Optional ByVal pstrCredentials As String = "") As String

            'Try to build full formal salutation

            Dim sbFormalSalutation As New StringBuilder

            ' Len returns 0 for Nothing as well as for an empty string, so a missing part is
            ' skipped without raising. Each included part except credentials is followed by one
            ' space.
            If Len(pstrPrefix) > 0 Then
                sbFormalSalutation.Append(pstrPrefix)
                sbFormalSalutation.Append(" ")
            End If

            If Len(pstrFirstName) > 0 Then
                sbFormalSalutation.Append(pstrFirstName)
                sbFormalSalutation.Append(" ")
            End If

            If Len(pstrMiddleName) > 0 Then
                sbFormalSalutation.Append(pstrMiddleName)
                sbFormalSalutation.Append(" ")
            End If

            If Len(pstrLastName) > 0 Then
                sbFormalSalutation.Append(pstrLastName)
                sbFormalSalutation.Append(" ")
            End If

            If Len(pstrSuffix) > 0 Then
                sbFormalSalutation.Append(pstrSuffix)
                sbFormalSalutation.Append(" ")
            End If

            ' Credentials are always the last part, so no space is appended after them.
            If Len(pstrCredentials) > 0 Then
                sbFormalSalutation.Append(pstrCredentials)
            End If

            ' When credentials are empty, the text ends with the space added after the last
            ' present part, and this block removes that one character. Replace is given the entire
            ' current text as the search value, so the whole content is swapped for itself minus
            ' its last character: 'Dr John Smith ' becomes 'Dr John Smith'. All-empty input
            ' returns an empty string, and spaces inside a part are left as they are.
            If sbFormalSalutation.Length > 0 Then
                If Right(sbFormalSalutation.ToString, 1) = " " Then
                    sbFormalSalutation.Replace(sbFormalSalutation.ToString, Left(sbFormalSalutation.ToString, Len(sbFormalSalutation.ToString) - 1))
                End If
            End If

            Return sbFormalSalutation.ToString()
        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates the formal Salutation.
        ''' </summary>
        ''' <param name="pstrPrefix">Name Prefix.</param>
        ''' <param name="pstrFirstName">First Name.</param>
        ''' <param name="pstrMiddleName">Middle Name.</param>
        ''' <param name="pstrLastName">Last Name.</param>
        ''' <param name="pstrSuffix">Name Suffix.</param>
        ''' <returns>String</returns>
        ''' -----------------------------------------------------------------------------
        Public Function BuildFormalSalutation( _
                ByRef pstrPrefix As String, _
                ByRef pstrFirstName As String, _
                ByRef pstrMiddleName As String, _
                ByRef pstrLastName As String, _
                ByRef pstrSuffix As String _
                ) As String

            ' The ByRef parameters are only read here, never assigned. Credentials are not passed,
            ' so the optional credentials argument of ConcatLabelNameORSalutationComponents stays
            ' empty in every attempt, including the first full build.
            Dim strLabelName As String

            'Try to build full formal salutation
            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, pstrFirstName, pstrMiddleName, pstrLastName, pstrSuffix)

            'Can we fit this within 80 characters?
            If Len(strLabelName) > 80 Then

                'Try the remaining formalized Salutation cases in their relative order
                For i = 1 To 8

                    ' Credentials are never part of the formal salutation. The first attempt at or
                    ' under 80 characters wins. If none fits, the last-name-only attempt of
                    ' case 8 is returned, even when it is longer than 80.
                    Select Case i
                        ' Worked example: prefix 3, first 10, middle 40, last 25 and suffix 5
                        ' characters give 83 plus four spaces, 87, which is over 80. Case 1 drops
                        ' the suffix and its space, giving 81, still over. Case 2 drops the middle
                        ' name instead, giving 46, and that result is returned.
                        Case 1
                            'Full name without suffix
                            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, _
                                                                pstrFirstName, _
                                                                pstrMiddleName, _
                                                                pstrLastName, "")

                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If

                        ' Case 2 brings the suffix back but drops the middle name, so a long
                        ' middle name is given up before a short suffix is.
                        Case 2
                            'No middle name
                            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, _
                                                                pstrFirstName, _
                                                                "", _
                                                                pstrLastName, _
                                                                pstrSuffix)
                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If

                        Case 3
                            'Prefix with first and last name
                            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, _
                                                                pstrFirstName, _
                                                                "", _
                                                                pstrLastName, _
                                                                "")

                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If

                        ' Cases 4 and 5 drop the first name but restore the middle name, so the
                        ' result can show a middle name without a first name.
                        Case 4
                            'No first name
                            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, _
                                                                "", _
                                                                pstrMiddleName, _
                                                                pstrLastName, pstrSuffix)

                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If

                        Case 5
                            'No first name and no suffix
                            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, _
                                                                "", _
                                                                pstrMiddleName, _
                                                                pstrLastName, "")

                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If


                        ' Cases 6 and 7 keep only the prefix, the last name and, in case 6, the
                        ' suffix.
                        Case 6
                            'Prefix with last name and suffix
                            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, _
                                                                "", "", pstrLastName, pstrSuffix)

                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If


                        Case 7
                            'Prefix with Only Last Name
                            strLabelName = ConcatLabelNameORSalutationComponents(pstrPrefix, _
                                                                "", "", pstrLastName, "")

                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If

                        Case 8
                            'Only Last Name
                            strLabelName = ConcatLabelNameORSalutationComponents("", _
                                                                        "", "", pstrLastName, "")

                            If Len(strLabelName) <= 80 Then
                                Exit For
                            End If

                    End Select

                Next

            End If

            ' When the first full build is within 80 characters the loop never runs, so the suffix
            ' and middle name are kept whenever they fit.
            Return strLabelName

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Validates if CompanyMasterCustomer is a valid Customer
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Private Sub ValidateCompanyCustomer()

            ' The check runs only when ObjectState is neither NewObject nor ExistingObject. The
            ' asserted expression is true exactly when CompanyMasterCustomer is non-empty and
            ' CompanyInfo is Nothing, that is, a company id that does not resolve to a record.
            If Not (ObjectState = BusinessObjectState.NewObject OrElse ObjectState = BusinessObjectState.ExistingObject) Then

                'A company that is assigned must be an existing customer.
                ValidationIssues.Assert(Not (CompanyMasterCustomer.Length = 0 OrElse Not CompanyInfo Is Nothing), New InvalidCustomerIssue(Me))

            End If

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Converts the given prospect to a customer.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Private Sub ConvertToCustomer(ByVal oMktProspect As IMarketingProspect, ByVal oCustomer As API.CustomerInfo.ICustomer)

            Dim CusAddressFirst As API.CustomerInfo.ICustomerAddress = Nothing
            Dim oCusPhoneStructures As API.CustomerInfo.ICustomerPhoneStructures = Nothing
            Dim strLabelCode As String = ""
            Dim strRtn As String
            Dim strOfficePhoneError As String = ""
            Dim strPhCountryCode As String = String.Empty
            Dim mktCountryCode As String

            ' Order matters in this block. Names, codes and the default address are set on the
            ' customer first, then activities are copied. The address detail is filled next, which
            ' needs the default address, and phone structures are loaded before the office, home
            ' and fax numbers, the e-mail and the relationship are added. Any exception from these
            ' steps is caught below and rethrown.
            Try
                With oCustomer
                    ' Use the country code of the marketing prospect for the customer.
                    ' If the marketing prospect has no country code, use the
                    ' organization's default country code
                    mktCountryCode = oMktProspect.CountryCodeString

                    ' When the prospect has no country code, the organization default is used for
                    ' phone parsing and the communication rows. The address itself is still given
                    ' the prospect's own CountryCodeString in AddDataToCusAddressAndDetail.
                    If mktCountryCode.Length = 0 Then
                        mktCountryCode = CachedApplicationData.ApplicationDataCache _
                                       .ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
                    End If

                    .RecordType = oMktProspect.RecordTypeString
                    .SearchName = oMktProspect.SearchName

                    If String.Equals(oMktProspect.RecordTypeString, "I") Then
                        .BillPrimaryAccountFlag = True

                        'The customer label name cannot be empty for an individual,
                        'so it is built here at the time of conversion.
                        strLabelCode = BuildFormalSalutation(oMktProspect.NamePrefixString, oMktProspect.FirstName, oMktProspect.MiddleName, oMktProspect.LastName, oMktProspect.NameSuffixString)
                        .LabelName = strLabelCode
                    Else
                        .LabelName = oMktProspect.LastName
                    End If

                    .CanPlaceOrderFlag = True
                    .NamePrefix = oMktProspect.NamePrefix

                    .FirstName = oMktProspect.FirstName
                    .MiddleName = oMktProspect.MiddleName
                    .LastName = oMktProspect.LastName
                    .NameSuffix = oMktProspect.NameSuffix
                    .NameCredentials = oMktProspect.NameCredentials
                    .FormalSalutation = strLabelCode
                    ' The informal salutation is the first name, or the last name when the first
                    ' name is null or empty.
                    .InformalSalutation = IIf(String.IsNullOrEmpty(oMktProspect.FirstName), oMktProspect.LastName, oMktProspect.FirstName)
                    .CustomerClassCode = oMktProspect.CustomerClassCode
                    .CustomerStatusCode = oMktProspect.CustomerStatusCode 'Active

                    ' The server date is stored as text in the short date pattern, so the stored
                    ' form follows the culture the server runs under.
                    .CustomerStatusDate = Format(App.ServerDateTime.Date, "Short Date") ' Today
                    .AllowFaxFlag = True 'MAR.ALLOW_FAX_FLAG
                    .AllowEmailFlag = True 'MAR.ALLOW_EMAIL_FLAG
                    .AllowPhoneFlag = True 'MAR.ALLOW_PHONE_FLAG
                    .AllowLabelSalesFlag = True 'MAR.ALLOW_LABEL_SALES_FLAG
                    .AllowSolicitationFlag = True 'MAR.ALLOW_SOLICITATION_FLAG            
                    .TaxableFlag = True

                    .JobFunctionCode = oMktProspect.JobFunctionCode
                    .RevenueRangeCode = oMktProspect.RevenueRangeCode
                    .StaffRangeCode = oMktProspect.StaffRangeCode
                    .Ssn = oMktProspect.Ssn
                    ' Because this line follows the earlier True assignment, the prospect's own
                    ' solicitation flag is what the customer keeps, and its removal date is copied
                    ' on the next line.
                    .AllowSolicitationFlag = oMktProspect.AllowSolicitationFlag
                    .SolicitationRemovalDate = oMktProspect.SolicitationRemovalDate

                    ' LastFirstName joins last and first with a bare comma, for example Smith,Ann;
                    ' without a first name it is the last name alone.
                    If oMktProspect.FirstName.Length > 0 Then
                        .LastFirstName = oMktProspect.LastName & "," & oMktProspect.FirstName
                    Else
                        .LastFirstName = oMktProspect.LastName
                    End If

                    .ProspectId = oMktProspect.ProspectId
                    ' ListCode here is this object's own property, not a value read from
                    ' oMktProspect. A blank or whitespace-only value is stored as an empty string;
                    ' any other value is stored untrimmed.
                    If ListCode.Trim = "" Then
                        .ListCode = ""
                    Else
                        .ListCode = ListCode
                    End If
                    ' CreateDefaultAddress must run before AddDataToCusAddressAndDetail, which
                    ' writes straight into AddressDetails item 0 and Addresses item 0 and has no
                    ' path for a customer without them.
                    .CreateDefaultAddress()

                End With

                Dim oProspectActivities As API.MarketingInfo.IMarketingProspectActivities = oMktProspect.MarketProspectActivitiesInfo
                ' The filter uses the converted prospect's ProspectId. The check below reads
                ' MarketProspectActivitiesInfo again rather than this local, which is only
                ' released here.
                oProspectActivities.Filter.Add("ProspectId", oMktProspect.ProspectId)
                oProspectActivities.Fill()
                oProspectActivities = Nothing


                ' Activities are copied only when the fill returned rows. Each one is attached to
                ' the new customer's ids and to the current organization and organization unit
                ' from the business context.
                If Not oMktProspect.MarketProspectActivitiesInfo Is Nothing AndAlso _
                   oMktProspect.MarketProspectActivitiesInfo.Count > 0 Then
                    ConvertProspectActivityToCusActivity(oMktProspect.MarketProspectActivitiesInfo, oCustomer.Activities, oMktProspect, oCustomer.MasterCustomerId, oCustomer.SubCustomerId.ToString, BusinessContext.OrgId, BusinessContext.OrgUnitId)
                End If

                ' Add address related data
                AddDataToCusAddressAndDetail(oCustomer, oMktProspect)
                ' A non-empty country code is looked up in the cached country table. A DBNull
                ' entry gives no phone country code; otherwise its PhoneCountryCode becomes the
                ' starting country part handed to each phone parser below.
                If mktCountryCode.Length > 0 Then
                    If IsDBNull(CachedApplicationData.ApplicationDataCache.Country(mktCountryCode)) Then
                        strPhCountryCode = ""
                    Else

                        strPhCountryCode = CachedApplicationData.ApplicationDataCache.Country(mktCountryCode).PhoneCountryCode
                    End If

                    If Not CusAddressFirst Is Nothing AndAlso CachedApplicationData.ApplicationDataCache.Country(mktCountryCode) IsNot DBNull.Value Then
                        CusAddressFirst.CountryDescription = CachedApplicationData.ApplicationDataCache.Country(mktCountryCode).CountryDescription
                    End If
                Else
                    strPhCountryCode = ""
                End If


                ' One structure collection is loaded here and shared by the office, home and fax
                ' calls, so all three numbers are split with the same layout rows.
                oCusPhoneStructures = GetCollection(NamespaceEnum.CustomerInfo, "CustomerPhoneStructures")

                'Filter the structures by the marketing contact's home country code
                oCusPhoneStructures.Filter.Add("CountryCode", mktCountryCode)
                oCusPhoneStructures.Fill()

                'If no phone structure exists for the country, use the default settings
                If oCusPhoneStructures Is Nothing OrElse oCusPhoneStructures.Count <= 0 Then

                    'Go with default settings
                    oCusPhoneStructures.Filter.Reset()
                    ' After Reset the fill runs without the country filter, so the structures
                    ' loaded are not limited to the prospect's country.
                    oCusPhoneStructures.Fill()
                End If

                'Add Office telephone
                strOfficePhoneError = AddOfficePhoneData(oCustomer, oCusPhoneStructures, oMktProspect, strPhCountryCode, mktCountryCode)

                ' A parser message other than the phone-format notice stops the conversion by
                ' throwing. The format notice lets conversion continue with the row already added
                ' by AddOfficePhoneData. Home and fax follow the same rule.
                If Not String.Equals(strOfficePhoneError, "") AndAlso Not strOfficePhoneError.Contains("Please check the phone number format") Then
                    Throw New Exception(strOfficePhoneError)
                End If

                ' Add home telephone
                strRtn = AddHomePhoneData(oCustomer, oCusPhoneStructures, oMktProspect, strPhCountryCode, mktCountryCode)

                If Not String.Equals(strRtn, "") AndAlso Not strRtn.Contains("Please check the phone number format") Then
                    Throw New Exception(strRtn)
                End If

                ' Add Fax Data
                strRtn = AddFaxData(oCustomer, oCusPhoneStructures, oMktProspect, strPhCountryCode, mktCountryCode)
                If Not String.Equals(strRtn, "") AndAlso Not strRtn.Contains("Please check the phone number format") Then
                    Throw New Exception(strRtn)
                End If


                'Add E-Mail
                AddCusCommunicationData(oCustomer, oMktProspect)

                'Add Relationship record
                AddRelationshipRecord(oCustomer, oMktProspect)


            Catch ex As Exception
                ' Only the message is carried into the new exception, so the original exception
                ' type and stack are not passed on. ConvertProspectToCustomer catches it and
                ' records the message as a conversion issue.
                Throw New Exception(ex.Message)
            Finally
                CusAddressFirst = Nothing
                oCusPhoneStructures = Nothing
            End Try

        End Sub


        '''<summary>
        '''Adds values to the communication row and adds it to the collection
        '''</summary>
        '''<param name="oCusCommunications">Reference to the communications collection</param>
        '''<param name="pstrMasterCustID">Value for the PK property on the new row</param>
        '''<param name="pstrSubCustID">Value for the PK property on the new row</param>
        '''<param name="pstrCommTypeCode">Value for the communication type</param>
        '''<param name="pstrCommLocation">Value for the communication location</param>
        '''<param name="pstrPrimaryFlag">Value for the primary flag</param>
        '''<param name="pstrActiveflag">Value for the active flag</param>
        '''<param name="pstrPhoneCountryCode">Value for the Phone country code</param>
        '''<param name="pstrPhoneAreaCode">Value for the phone Area code</param>
        '''<param name="pstrNumber">Value for the phone number</param>
        '''<param name="pstrPhoneExtension">Value for the Phone Extension</param>
        '''<param name="pstrFormattedPhoneNumber">Value for the Formatted Phone Number</param>
        '''<param name="pstrSearchPhoneAddress">Value for the search Phone Number</param>
        '''<param name="PstrCountryCode">Value for the Country code</param>
        ''' <param name="pstrComments">Value for the Comments</param>
        Private Sub AddCUSCommunicationRow(ByRef oCusCommunications As API.CustomerInfo.ICustomerCommunications, ByVal pstrMasterCustID As String, ByVal pstrSubCustID As String, ByVal pstrCommTypeCode As String, ByVal pstrCommLocation As String, ByVal pstrPrimaryFlag As String, ByVal pstrActiveflag As String, ByVal pstrPhoneCountryCode As String, ByVal pstrPhoneAreaCode As String, ByVal pstrNumber As String, ByVal pstrPhoneExtension As String, ByVal pstrFormattedPhoneNumber As String, ByVal pstrSearchPhoneAddress As String, ByVal PstrCountryCode As String, ByVal pstrComments As String)
            ' When the collection is Nothing, no row is created. Otherwise one communication is
            ' built from the given strings and added at the end.
            Dim oCommunication As API.CustomerInfo.ICustomerCommunication

            If Not oCusCommunications Is Nothing Then
                oCommunication = oCusCommunications.CreateNew
                With oCommunication
                    .MasterCustomerId = pstrMasterCustID
                    .SubCustomerId = pstrSubCustID
                    ' List(code).ToCodeObject turns code text into a code object from that
                    ' property's code list. Callers pass PHONE or FAX as the type and WORK, HOME
                    ' or the configured location.
                    .CommTypeCode = .CommTypeCode.List(pstrCommTypeCode).ToCodeObject()
                    .CommLocationCode = .CommLocationCode.List(pstrCommLocation).ToCodeObject()
                    .PrimaryFlag = pstrPrimaryFlag
                    .ActiveFlag = pstrActiveflag
                    .CountryCode = PstrCountryCode
                    ' Every phone argument is trimmed here, so none may be Nothing. Country and
                    ' area codes are cut to 5 characters and, below, extension and number to 20;
                    ' an area code of 1234567 is stored as 12345.
                    If pstrPhoneCountryCode.Trim.Length > 5 Then
                        .PhoneCountryCode = pstrPhoneCountryCode.Trim.Substring(0, 5)
                    Else
                        .PhoneCountryCode = IIf(String.Equals(pstrPhoneCountryCode.Trim, ""), "", pstrPhoneCountryCode.Trim)
                    End If

                    If pstrPhoneAreaCode.Trim.Length > 5 Then
                        .PhoneAreaCode = pstrPhoneAreaCode.Trim.Substring(0, 5)
                    Else
                        .PhoneAreaCode = IIf(String.Equals(pstrPhoneAreaCode.Trim, ""), "", pstrPhoneAreaCode.Trim)
                    End If

                    If pstrPhoneExtension.Trim.Length > 20 Then
                        .PhoneExtension = pstrPhoneExtension.Trim.Substring(0, 20)
                    Else
                        .PhoneExtension = IIf(String.Equals(pstrPhoneExtension.Trim, ""), "", pstrPhoneExtension.Trim)
                    End If

                    If pstrNumber.Trim.Length > 20 Then
                        .PhoneNumber = pstrNumber.Trim.Substring(0, 20)
                    Else
                        .PhoneNumber = IIf(String.Equals(pstrNumber.Trim, ""), "", pstrNumber.Trim)
                    End If

                    ' Formatted and search values are trimmed but not shortened, unlike the four
                    ' phone parts above.
                    .FormattedPhoneAddress = IIf(String.Equals(pstrFormattedPhoneNumber.Trim, ""), "", pstrFormattedPhoneNumber.Trim)

                    .SearchPhoneAddress = IIf(String.Equals(pstrSearchPhoneAddress.Trim, ""), "", pstrSearchPhoneAddress.Trim)

                    ' PrimaryFlag and ActiveFlag arrive as the text TRUE or FALSE and are
                    ' converted by VB when assigned. The row is then flagged as validated before
                    ' it is added.
                    .IsCommunicationValidated = True

                    .Comments = pstrComments

                End With

                oCusCommunications.Add(oCommunication)
            End If
            oCommunication = Nothing
        End Sub

        ''' <summary>
        ''' Each prospect activity becomes one customer activity for the new customer. The employer
        ''' ids come from the prospect, and the remaining activity fields are copied one for one.
        ''' </summary>
        Private Sub ConvertProspectActivityToCusActivity(ByRef oProspectActivities As API.MarketingInfo.IMarketingProspectActivities, _
                                                    ByRef oCusActivities As API.CustomerInfo.ICustomerActivities, _
                                                    ByRef oProspect As API.MarketingInfo.IMarketingProspect, _
                                                    ByVal pstrMasterCustID As String, _
                                                    ByVal pstrSubCustID As String, _
                                                    ByVal pstrOrgID As String, _
                                                    ByVal pstrOrgUnitID As String)

            Dim oCusActivity As API.CustomerInfo.ICustomerActivity
            Dim oProspectActivity As API.MarketingInfo.IMarketingProspectActivity

            If oProspectActivities.Count > 0 Then
                For Each oProspectActivity In oProspectActivities
                    oCusActivity = oCusActivities.CreateNew()
                    With oCusActivity
                        ' The customer activity reuses the prospect activity's id, and both the
                        ' customer and billing ids point at the new customer.
                        .CustomerActivityId = oProspectActivity.ProspectActivityId
                        .OrganizationId = pstrOrgID
                        .OrganizationUnitId = pstrOrgUnitID
                        .MasterCustomerId = pstrMasterCustID
                        .SubCustomerId = pstrSubCustID
                        .BillMasterCustomerId = pstrMasterCustID
                        .BillSubCustomerId = pstrSubCustID

                        .Subsystem = oProspectActivity.Subsystem
                        .ActivityDate = oProspectActivity.ActivityDate
                        .ActivityCode = oProspectActivity.ActivityCode
                        .ActivitySubcode = oProspectActivity.ActivitySubCode
                        .ActivityText = oProspectActivity.ActivityText
                        ' A non-empty attachment name is folded into the activity text, for
                        ' example text Called with file notes.doc becomes 'Called Attachment:
                        ' notes.doc'; only the name is carried, not the file.
                        If oProspectActivity.AttachedFile <> "" Then
                            .ActivityText = .ActivityText & " Attachment: " & oProspectActivity.AttachedFile
                        End If
                        .EmployerMasterCustomer = oProspect.CompanyMasterCustomer
                        .EmployerSubCustomer = oProspect.CompanySubCustomer
                        ' Topic and subtopic are written through the Code property of the existing
                        ' code objects, not through List(...).ToCodeObject as other codes are.
                        .CallTopicCode.Code = oProspectActivity.Topic
                        .CallTopicSubcode.Code = oProspectActivity.SubTopicString
                        .KeyCode = oProspectActivity.KeyCode
                        .ListCode = oProspectActivity.ListCodeString
                        .ProspectId = oProspectActivity.ProspectId
                        .DetailDisplayFlag = False

                        .PrivateContactFlag = False
                    End With
                    oCusActivities.Add(oCusActivity)
                    oCusActivity = Nothing
                Next

            End If

            oProspectActivity = Nothing

        End Sub

        Private Sub AddDataToCusAddressAndDetail(ByRef oCustomer As API.CustomerInfo.ICustomer, ByVal oMktProspect As IMarketingProspect)

            ' Indexes item 0 directly, so the customer must already have a default address detail.
            ' The address receives the prospect's own country code, not the organization fallback
            ' used for phones.
            With oCustomer.AddressDetails.Item(0).Address
                .MasterCustomerId = oCustomer.MasterCustomerId
                .SubCustomerId = oCustomer.SubCustomerId
                .Address1 = oMktProspect.Address1
                .Address2 = oMktProspect.Address2
                .Address3 = oMktProspect.Address3
                .Address4 = oMktProspect.Address4
                .CountryCode = .CountryCode.List(oMktProspect.CountryCodeString).ToCodeObject()
                .State = oMktProspect.State
                .PostalCode = oMktProspect.PostalCode
                .City = oMktProspect.City
                .County = oMktProspect.County
                .FormattedAddress = oMktProspect.FormattedAddress
                .AddressStatusCode = oMktProspect.AddressStatusCode
                .OneTimeUseFlag = False
                .PostalCarrierRoute = oMktProspect.PostalCarrierRoute
                .PostalDeliveryPoint = oMktProspect.PostalDeliveryPoint
                .PostalOverrideCode = oMktProspect.PostalOverrideCode
                .PostalErrorCode = oMktProspect.PostalErrorCode
                ' The copied address is marked validated and keeps the prospect's carrier route,
                ' delivery point, override and error codes as they stand.
                .IsAddressValidated = True
            End With

            With oCustomer.AddressDetails.Item(0)
                .AddressTypeCode = oMktProspect.AddressTypeCode
                ' The single detail row gets priority 0 and every use flag (AP, ship-to, bill-to,
                ' directory) turned on, with confidential, recurring and one-time flags off.
                .PrioritySeq = 0


                .CompanyName = oMktProspect.CompanyName
                .AttentionLine = oMktProspect.AttentionLine
                .PersonalLine = oMktProspect.PersonalLine
                .JobTitle = oMktProspect.JobTitle
                .MailStop = oMktProspect.MailStop
                .FormattedDetail = oMktProspect.FormattedDetail


                .APFlag = True
                .ShipToFlag = True
                .BillToFlag = True
                .DirectoryFlag = True
                .ConfidentialFlag = False
                .DirectoryPriority = 0
                .AddressStatusCode = oMktProspect.AddressStatusCode
                .RecurFlag = False
                .OneTimeUseFlag = False

            End With

            'Set the default required of the new constituents address fields to be FALSE
            oCustomer.AddressDetails(0).Address.Required("Address1") = False
            oCustomer.AddressDetails(0).Address.Required("Address2") = False
            oCustomer.AddressDetails(0).Address.Required("Address3") = False
            oCustomer.AddressDetails(0).Address.Required("Address4") = False
            oCustomer.AddressDetails(0).Address.Required("City") = False
            oCustomer.AddressDetails(0).Address.Required("State") = False
            oCustomer.AddressDetails(0).Address.Required("PostalCode") = False

            ' After the seven Required flags are cleared, CanAddressFieldsBeMarkedRequired is
            ' switched off. The same settings are then repeated on Addresses item 0.
            oCustomer.AddressDetails(0).Address.CanAddressFieldsBeMarkedRequired = False


            'Set the default required of the new constituents address fields to be FALSE
            oCustomer.Addresses.Item(0).Required("Address1") = False
            oCustomer.Addresses.Item(0).Required("Address2") = False
            oCustomer.Addresses.Item(0).Required("Address3") = False
            oCustomer.Addresses.Item(0).Required("Address4") = False
            oCustomer.Addresses.Item(0).Required("City") = False
            oCustomer.Addresses.Item(0).Required("State") = False
            oCustomer.Addresses.Item(0).Required("PostalCode") = False

            oCustomer.Addresses.Item(0).CanAddressFieldsBeMarkedRequired = False

        End Sub

        Private Function AddOfficePhoneData(ByRef oCustomer As API.CustomerInfo.ICustomer, ByVal oCusPhoneStructures As API.CustomerInfo.ICustomerPhoneStructures, ByVal oMktProspect As IMarketingProspect, ByVal strPhoneCode As String, ByVal strCountryCode As String) As String
            ' Returns an empty string when there is no office phone or parsing was clean. It
            ' returns the format notice when the row was still added, and any other parser message
            ' without adding a row.
            Dim OfficePhoneErrorMsg As String = ""
            Dim strPhCntryCode As String
            Dim strPhAreaCode As String
            Dim strPhNo As String
            Dim strPhExtension As String
            Dim strFrmtPhNo As String
            Dim strSrchPhNo As String
            Dim strComments As String
            Dim strPrimaryFlagValue As String

            ' A missing office phone is not an error: the empty message is returned and no
            ' communication row is created.
            If IsDBNull(oMktProspect.OfficePhone) OrElse oMktProspect.OfficePhone.Length <= 0 Then
                Return OfficePhoneErrorMsg
            End If

            strPhCntryCode = strPhoneCode
            strPhAreaCode = String.Empty
            strPhNo = String.Empty
            strPhExtension = String.Empty
            strFrmtPhNo = String.Empty
            strSrchPhNo = String.Empty
            strComments = String.Empty
            strPrimaryFlagValue = String.Empty

            'The office phone is primary only if there is no home phone
            If String.IsNullOrEmpty(oMktProspect.HomePhone) Then
                ' The office row is primary only when the home phone is null or empty. Home rows
                ' are always added as primary, so with both numbers only the home row is primary.
                strPrimaryFlagValue = "TRUE"
            Else
                strPrimaryFlagValue = "FALSE"
            End If

            'Validate phone number
            GetPhoneFieldsFromFormat(oCusPhoneStructures, oMktProspect.OfficePhone, "", strPhCntryCode, strPhAreaCode, strPhNo, strPhExtension, strFrmtPhNo, strSrchPhNo, OfficePhoneErrorMsg, strComments)

            ' StringsEqual against an empty string tests for no message. Only messages other than
            ' the format notice return before the row is written.
            If Not CALNENIX.Common.Utilities.StringsEqual(OfficePhoneErrorMsg, "") AndAlso Not OfficePhoneErrorMsg.Contains("Please check the phone number format") Then
                Return OfficePhoneErrorMsg
            End If


            ' strCountryCode is the prospect's or organization's country passed from
            ' ConvertToCustomer, while strPhCntryCode holds the parsed or default phone country
            ' part.
            AddCUSCommunicationRow(oCustomer.Communications, oCustomer.MasterCustomerId, oCustomer.SubCustomerId.ToString, "PHONE", "WORK", strPrimaryFlagValue, "TRUE", strPhCntryCode, strPhAreaCode, strPhNo, strPhExtension, strFrmtPhNo, strSrchPhNo, strCountryCode, strComments)

            Return OfficePhoneErrorMsg
        End Function
        Private Function AddHomePhoneData(ByRef oCustomer As API.CustomerInfo.ICustomer, ByVal oCusPhoneStructures As API.CustomerInfo.ICustomerPhoneStructures, ByVal oMktProspect As IMarketingProspect, ByVal strPhoneCode As String, ByVal strCountryCode As String) As String
            ' Follows the same steps as AddOfficePhoneData, but the row uses location HOME and is
            ' always primary.
            Dim strRtn As String = ""
            Dim strPhCntryCode As String
            Dim strPhAreaCode As String
            Dim strPhNo As String
            Dim strPhExtension As String
            Dim strFrmtPhNo As String
            Dim strSrchPhNo As String
            Dim strComments As String

            If IsDBNull(oMktProspect.HomePhone) OrElse oMktProspect.HomePhone.Length <= 0 Then
                Return strRtn
            End If

            strPhCntryCode = strPhoneCode
            strPhAreaCode = ""
            strPhNo = ""
            strPhExtension = ""
            strFrmtPhNo = ""
            strSrchPhNo = ""
            strComments = String.Empty
            strRtn = ""

            'Validate phone number
            GetPhoneFieldsFromFormat(oCusPhoneStructures, oMktProspect.HomePhone, "", strPhCntryCode, strPhAreaCode, strPhNo, strPhExtension, strFrmtPhNo, strSrchPhNo, strRtn, strComments)

            If Not CALNENIX.Common.Utilities.StringsEqual(strRtn, "") AndAlso Not strRtn.Contains("Please check the phone number format") Then
                Return strRtn
            End If


            AddCUSCommunicationRow(oCustomer.Communications, oCustomer.MasterCustomerId, oCustomer.SubCustomerId.ToString, "PHONE", "HOME", "TRUE", "TRUE", strPhCntryCode, strPhAreaCode, strPhNo, strPhExtension, strFrmtPhNo, strSrchPhNo, strCountryCode, strComments)

            Return strRtn
        End Function
        Private Function AddFaxData(ByRef oCustomer As API.CustomerInfo.ICustomer, ByVal oCusPhoneStructures As API.CustomerInfo.ICustomerPhoneStructures, ByVal oMktProspect As IMarketingProspect, ByVal strPhoneCode As String, ByVal strCountryCode As String) As String
            ' Follows the same steps as the phone methods; the fax row is always marked primary
            ' and active.
            Dim strRtn As String = ""
            Dim strPhCntryCode As String
            Dim strPhAreaCode As String
            Dim strPhNo As String
            Dim strPhExtension As String
            Dim strFrmtPhNo As String
            Dim strSrchPhNo As String
            Dim strLocation As String
            Dim strComments As String

            'validate Fax
            If IsDBNull(oMktProspect.Fax) OrElse oMktProspect.Fax.Length <= 0 Then
                Return strRtn
            End If

            'Use the primary communication location, or HOME if there is none
            strLocation = ""
            ' The CUS COMM_LOCATION application type supplies the location through its primary
            ' code. When the type is missing or the code is empty, HOME is used.
            If CachedApplicationData.ApplicationDataCache.ApplicationType("CUS", "COMM_LOCATION") Is Nothing OrElse CachedApplicationData.ApplicationDataCache.ApplicationType("CUS", "COMM_LOCATION").PrimaryCode.Length <= 0 Then
                strLocation = "HOME"
            Else
                strLocation = CachedApplicationData.ApplicationDataCache.ApplicationType("CUS", "COMM_LOCATION").PrimaryCode
            End If


            strPhCntryCode = strPhoneCode
            strPhAreaCode = ""
            strPhNo = ""
            strPhExtension = ""
            strFrmtPhNo = ""
            strSrchPhNo = ""

            strComments = String.Empty
            strRtn = ""

            'Validate Phone number
            GetPhoneFieldsFromFormat(oCusPhoneStructures, oMktProspect.Fax, "", strPhCntryCode, strPhAreaCode, strPhNo, strPhExtension, strFrmtPhNo, strSrchPhNo, strRtn, strComments)

            If Not CALNENIX.Common.Utilities.StringsEqual(strRtn, "") AndAlso Not strRtn.Contains("Please check the phone number format") Then
                Return strRtn
            End If

            AddCUSCommunicationRow(oCustomer.Communications, oCustomer.MasterCustomerId, oCustomer.SubCustomerId.ToString, "FAX", strLocation, "TRUE", "TRUE", strPhCntryCode, strPhAreaCode, strPhNo, strPhExtension, strFrmtPhNo, strSrchPhNo, strCountryCode, strComments)

            Return strRtn

        End Function

        Private Sub AddCusCommunicationData(ByRef oCustomer As API.CustomerInfo.ICustomer, ByVal oMktProspect As IMarketingProspect)
            ' Adds one EMAIL row, primary and active, at the configured primary location or HOME.
            ' Unlike phones, the address is not parsed or shortened, and it goes into both the
            ' search and formatted fields.
            Dim oCommunication As API.CustomerInfo.ICustomerCommunication = Nothing
            Dim strValue As String = ""

            'Validate for email first
            If IsDBNull(oMktProspect.Email) OrElse oMktProspect.Email.Length <= 0 Then
                Exit Sub
            End If


            ' If the primary communication location is not available, then use "HOME"
            If CachedApplicationData.ApplicationDataCache.ApplicationType("CUS", "COMM_LOCATION") Is Nothing OrElse String.IsNullOrEmpty(CachedApplicationData.ApplicationDataCache.ApplicationType("CUS", "COMM_LOCATION").PrimaryCode) Then
                strValue = "HOME"
            Else
                strValue = CachedApplicationData.ApplicationDataCache.ApplicationType("CUS", "COMM_LOCATION").PrimaryCode
            End If

            ' Setting MasterCustomerId and SubCustomerId from the customer ties the e-mail row to
            ' the new customer before it is added to Communications.
            oCommunication = oCustomer.Communications.CreateNew()
            With oCommunication
                .MasterCustomerId = oCustomer.MasterCustomerId
                .SubCustomerId = oCustomer.SubCustomerId.ToString
                .CommTypeCode = .CommTypeCode.List("EMAIL").ToCodeObject()
                .CommLocationCode = .CommLocationCode.List(strValue).ToCodeObject()
                .PrimaryFlag = True
                .ActiveFlag = True

                If Not IsDBNull(oMktProspect.Email) AndAlso oMktProspect.Email.Length > 0 Then
                    .SearchPhoneAddress = oMktProspect.Email
                Else
                    .SearchPhoneAddress = ""
                End If
                'Setting the formatted phone address to the Email value
                .FormattedPhoneAddress = oMktProspect.Email
            End With
            oCustomer.Communications.Add(oCommunication)
        End Sub

        Private Sub AddRelationshipRecord(ByRef oCustomer As API.CustomerInfo.ICustomer, ByVal oMktProspect As IMarketingProspect)
            ' Adds at most one employer relationship. It requires record type I, and either a
            ' company name or a company id; the three relationship codes come from the first
            ' list-category map of the prospect's list code.
            Dim oCommunication As API.CustomerInfo.ICustomerCommunication = Nothing
            Dim oCusRelationShip As API.CustomerInfo.ICustomerRelationship = Nothing
            Dim oCusRelationShipCollection As API.CustomerInfo.ICustomerRelationships = Nothing
            Dim strReciprocalCode As String = String.Empty
            Dim strRelationshipCode As String = String.Empty
            Dim strRelationshipType As String = String.Empty
            Dim strCusRelationshipId As String = String.Empty
            Dim oListMaps As API.MarketingInfo.IMarketingListMapMasters
            Dim oListMap As API.MarketingInfo.IMarketingListMapMaster


            'Only do this for individual prospect types
            If Not CALNENIX.Common.Utilities.StringsEqual(oMktProspect.RecordTypeString, "I") Then
                Exit Sub
            End If

            'Only do this if the individual has a company.
            If IsDBNull(oMktProspect.CompanyName) OrElse String.Equals(oMktProspect.CompanyName, "") Then
                'If the Master customer is not assigned we cannot validate the company
                If IsDBNull(oMktProspect.CompanyMasterCustomer) OrElse String.Equals(oMktProspect.CompanyMasterCustomer, "") Then
                    Exit Sub
                End If
            End If

            ' CreateNew runs before the checks below, and its generated CustomerRelationshipId is
            ' saved and written back in the With block. The object is added to Relationships only
            ' when every check passes.
            oCusRelationShip = oCustomer.Relationships.CreateNew()
            ' Fill relationship type and reciprocal type if it is company
            strCusRelationshipId = oCusRelationShip.CustomerRelationshipId
            ' The prospect's map masters are filled with list record type B and the local is
            ' released. The codes below are read through ListCodeInfo.ListCategoryInfo.
            oListMaps = oMktProspect.MarketingMapMasters
            oListMaps.Filter.Add("List_Record_Type_Code", "B")
            oListMaps.Fill()
            oListMaps = Nothing

            If Not oMktProspect.ListCodeInfo Is Nothing AndAlso _
               Not oMktProspect.ListCodeInfo.ListCategoryInfo Is Nothing AndAlso _
               oMktProspect.ListCodeInfo.ListCategoryInfo.Count > 0 Then

                oListMap = oMktProspect.ListCodeInfo.ListCategoryInfo.Item(0)
                strRelationshipType = oListMap.RelationshipTypeString
                strRelationshipCode = oListMap.RelationshipCodeString
                strReciprocalCode = oListMap.ReciprocalCodeString
                oListMap = Nothing
                ' Or evaluates all three comparisons; any empty type, code or reciprocal code ends
                ' the method without adding a relationship.
                If CALNENIX.Common.Utilities.StringsEqual(strRelationshipType, "") Or _
                      CALNENIX.Common.Utilities.StringsEqual(strRelationshipCode, "") Or _
                      CALNENIX.Common.Utilities.StringsEqual(strReciprocalCode, "") Then
                    Exit Sub
                End If

                ' The company becomes the related customer with today's server date as begin date
                ' and the primary-employer flag set. RelatedName is empty when only the company id
                ' was given.
                With oCusRelationShip
                    .CustomerRelationshipId = strCusRelationshipId
                    .MasterCustomerId = oCustomer.MasterCustomerId
                    .SubCustomerId = oCustomer.SubCustomerId
                    .RelatedMasterCustomerId = oMktProspect.CompanyMasterCustomer
                    .RelatedSubCustomerId = oMktProspect.CompanySubCustomer
                    .RelatedName = oMktProspect.CompanyName
                    .BeginDate = App.ServerDateTime.Date
                    .RelationshipType = .RelationshipType.List(strRelationshipType).ToCodeObject()
                    .RelationshipCode = .RelationshipCode.List(strRelationshipCode).ToCodeObject()
                    .ReciprocalCode = .ReciprocalCode.List(strReciprocalCode).ToCodeObject()
                    .PrimaryEmployerFlag = True
                End With
                oCustomer.Relationships.Add(oCusRelationShip)
            End If
        End Sub
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Validates the given phone number with in a given phone structure and returns 
        ''' the validated value based on the phone field.
        ''' </summary>
        ''' <param name="oPhoneStructure">BO collection containing cusPhoneStructure BO.</param>
        ''' <param name="pNumber">Input phone number  to be validated.</param>
        ''' <param name="pDefaultCountryNumber">Default phone country code.</param>
        ''' <param name="rPhoneCountryCode">Given phone number's country code(s) parsed for from pNumber with the phone number format.</param>
        ''' <param name="rPhoneAreaCode">Given phone number's area code(s) parsed for from pNumber with the phone number format.</param>
        ''' <param name="rPhoneNumber">Given phone number's general phone number(s) parsed for from pNumber with the phone number format.</param>
        ''' <param name="rPhoneExtension">Given phone number's extension(s) parsed for from pNumber with the phone number format.</param>
        ''' <param name="rFormattedPhoneAddress">Entire phone string with the applied pNumber formatting for display.</param>
        ''' <param name="rSearchPhoneAddress">Substring of numerals that need to be searched for each phone record in the database.</param>
        ''' <param name="rErrMsg">Error message set when a phone part does not match the format.</param>
        ''' <param name="rComments">Original phone number with the error message.</param>
        ''' <remarks>
        ''' The method takes in a string value, retrieves the format value for that and builds
        ''' the formatted address. 
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Sub GetPhoneFieldsFromFormat(ByVal oPhoneStructure As  _
        API.CustomerInfo.ICustomerPhoneStructures, ByVal pNumber As String, ByVal pDefaultCountryNumber As String, ByRef rPhoneCountryCode As String, ByRef rPhoneAreaCode As String, ByRef rPhoneNumber As String, ByRef rPhoneExtension As String, ByRef rFormattedPhoneAddress As _
        String, ByRef rSearchPhoneAddress As String, ByRef rErrMsg As String, ByRef rComments As String)

            ' lngC is the running index into the digits-only number. ParsePhoneNumber advances it
            ' past each part it consumes, and it is compared with the number's length before each
            ' part is parsed.
            Dim lngI As Integer
            Dim lngC As Integer = 0
            Dim objPhoneField As API.CustomerInfo.ICustomerPhoneStructure = Nothing
            Dim lsdPhoneField As System.Collections.Specialized.ListDictionary
            ' The original text is kept for rComments because pNumber is reduced to digits on the
            ' next line.
            Dim strOrginalPhoneNumber As String = pNumber


            ' Only Char.IsNumber characters survive, so '(555) 123-4567 x89' becomes 555123456789.
            pNumber = RemoveSpecialChars(pNumber) 'clean non-digit characters

            ' The four passes handle country code, area code, number and extension in that fixed
            ' order. Each pass resets the structure filter and looks up the row whose
            ' availableflag is True and whose fieldname matches the part.
            For lngI = 1 To 4
                oPhoneStructure.Filter.Reset()
                lsdPhoneField = New System.Collections.Specialized.ListDictionary

                Select Case lngI

                    Case 1   'Country Code 
                        lsdPhoneField.Add("availableflag", True)
                        lsdPhoneField.Add("fieldname", "PHONE_COUNTRY_CODE")
                        objPhoneField = oPhoneStructure.FindObject(lsdPhoneField)

                        ' No digits left before the country, area or number part sets the format
                        ' notice and ends the loop. For the extension, running out of digits is
                        ' not treated as an error.
                        If pNumber.Length > lngC Then
                            ParsePhoneNumber(objPhoneField, pNumber, lngC, rPhoneCountryCode, rFormattedPhoneAddress, rErrMsg)
                        Else
                            rErrMsg = "Please check the phone number format"
                            Exit For
                        End If

                        If objPhoneField Is Nothing Then
                            rPhoneCountryCode = rPhoneCountryCode
                        End If

                        ' If untouched, then use the default country code
                        If String.Equals(rPhoneCountryCode, "") Then
                            ' Every caller in this class passes an empty default, so a country
                            ' part that ends up empty stays empty.
                            rPhoneCountryCode = pDefaultCountryNumber
                        End If

                    Case 2                   'Area Code
                        lsdPhoneField.Add("availableflag", True)
                        lsdPhoneField.Add("fieldname", "PHONE_AREA_CODE")
                        objPhoneField = oPhoneStructure.FindObject(lsdPhoneField)

                        If pNumber.Length > lngC Then
                            ParsePhoneNumber(objPhoneField, pNumber, lngC, rPhoneAreaCode, rFormattedPhoneAddress, rErrMsg)
                        Else
                            rErrMsg = "Please check the phone number format"
                            Exit For
                        End If


                    Case 3 'Phone Number 
                        lsdPhoneField.Add("availableflag", True)
                        lsdPhoneField.Add("fieldname", "PHONE_NUMBER")
                        objPhoneField = oPhoneStructure.FindObject(lsdPhoneField)

                        If pNumber.Length > lngC Then
                            ParsePhoneNumber(objPhoneField, pNumber, lngC, rPhoneNumber, rFormattedPhoneAddress, rErrMsg)
                        Else
                            rErrMsg = "Please check the phone number format"
                            Exit For
                        End If


                    Case 4  'Phone Extension
                        lsdPhoneField.Add("availableflag", True)
                        lsdPhoneField.Add("fieldname", "PHONE_EXTENSION")
                        objPhoneField = oPhoneStructure.FindObject(lsdPhoneField)

                        If pNumber.Length > lngC Then
                            ParsePhoneNumber(objPhoneField, pNumber, lngC, rPhoneExtension, rFormattedPhoneAddress, rErrMsg)

                        End If


                End Select
                ' Any message, format notice or not, stops the remaining parts and records the
                ' original text with the message, for example '555-12 - Please check the phone
                ' number format'.
                If Not String.Equals(rErrMsg, "") Then
                    rComments = strOrginalPhoneNumber & " - " & rErrMsg
                    Exit For
                End If

            Next lngI

            ' Area, number and extension are reduced to digits again, which strips any prefix,
            ' suffix or pattern characters added by GetFormattedString; the country part is left
            ' as it is.
            rPhoneAreaCode = RemoveSpecialChars(rPhoneAreaCode)
            rPhoneNumber = RemoveSpecialChars(rPhoneNumber)
            rPhoneExtension = RemoveSpecialChars(rPhoneExtension)
            ' The fallback runs when a message other than the format notice is set, or when more
            ' than one digit is left unparsed (length over lngC + 1). With lngC at 10 and 12
            ' digits, 12 > 11 takes it, while 11 digits would not. It stores all digits as the
            ' number, blanks the other parts and builds the search value from those digits.
            ' Otherwise the search value is area, number and extension joined, without the country
            ' part.
            If (Not String.Equals(rErrMsg, "") AndAlso Not rErrMsg.Contains("Please check the phone number format")) OrElse pNumber.Length > lngC + 1 Then
                rPhoneNumber = pNumber
                rPhoneCountryCode = ""
                rPhoneAreaCode = ""
                rPhoneExtension = ""
                rFormattedPhoneAddress = pNumber
                rComments = pNumber & " - " & rErrMsg
                Dim lngFlagval As Integer
                ' Each character is tested with Integer.Parse, with FormatException caught for
                ' characters that are not plain digits. Ordinary 0-9 digits are all kept and
                ' appended to the search value the caller passed in.
                For cnt As Integer = 0 To pNumber.Length - 1
                    lngFlagval = -1

                    Try
                        lngFlagval = Integer.Parse(pNumber.Chars(cnt))
                    Catch ex As FormatException

                    End Try
                    'If FlagVal <> -1 then it is a digit and is kept
                    If lngFlagval > -1 Then
                        rSearchPhoneAddress = rSearchPhoneAddress & pNumber.Chars(cnt)
                    End If
                Next
            Else
                'build the search phone address for every new candidate
                rSearchPhoneAddress = rPhoneAreaCode & rPhoneNumber & rPhoneExtension
            End If

        End Sub

        ''' <summary>
        ''' Char.IsNumber accepts any Unicode numeric character, not only 0-9, so such characters
        ''' are kept too.
        ''' </summary>
        Private Function RemoveSpecialChars(ByVal InputString As String) As String
            'Keep only the digits
            Dim OutputString As New StringBuilder
            For i As Integer = 0 To InputString.Length - 1
                If Char.IsNumber(InputString.Chars(i)) Then
                    OutputString.Append(InputString.Chars(i))
                End If
            Next

            Return OutputString.ToString
        End Function

        ''' <summary>
        ''' With a structure format, the text is converted to Int64 and shown with that custom
        ''' numeric pattern, so '###-####' turns 5551234 into 555-1234. The conversion drops leading
        ''' zeros, and empty or non-numeric text makes Convert.ToInt64 throw. With no format the
        ''' text is returned unchanged.
        ''' </summary>
        Private Function GetFormattedString(ByVal strPhonestring As String, ByVal StrFormatString As String) As String

            'Apply the numeric format of the phone structure, if any
            Dim strPhNumber As String = strPhonestring

            If Not String.IsNullOrEmpty(StrFormatString) Then
                StrFormatString = "{0:" & StrFormatString & "}"
                strPhNumber = String.Format(StrFormatString, Convert.ToInt64(strPhonestring))
            End If

            Return strPhNumber
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Appends similarly structured phone component i.e. country code,area code, 
        ''' general phone number and extension into the phone number.
        ''' </summary>
        ''' <param name="poPhoneField">Phone structure of the phone field (area code,phone number,country code,extension).</param>
        ''' <param name="pNumber">Input phone number to be parsed.</param>
        ''' <param name="rStartIndex">Begining indice of the given phone field in the input phone number (pNumber).</param>
        ''' <param name="rPhoneComponent">Formatted phone component.</param>
        ''' <param name="rFormattedPhoneAddress">Entire phone string with the applied pNumber formatting for display.</param>
        ''' <param name="rErrMessage">Error Message.</param>
        ''' <remarks>
        ''' Appends phone component to the formatted phone address for display purposes.Also for ph number and area code
        ''' formats the strings to the given length in cusphonestructure.
        ''' </remarks>
        ''' -----------------------------------------------------------------------------

        Private Sub ParsePhoneNumber(ByVal poPhoneField As API.CustomerInfo. _
        ICustomerPhoneStructure, ByVal pNumber As String, ByRef rStartIndex As Integer, ByRef rPhoneComponent As String, ByRef rFormattedPhoneAddress As String, ByRef rErrMessage As String)

            ' The method takes in a string value,retrieves the format value for that and builds
            '  the formatted address. If the length of the phone number doesn't match the format an error message is set

            If Not poPhoneField Is Nothing Then
                ' When no structure row was found, nothing is parsed and the index stays put. For
                ' the country code, the incoming component (the starting country part) is compared
                ' with the same number of leading digits. On a match those digits count as
                ' consumed and the index becomes the formatted component's length; prefix 1 with
                ' digits 15551234567 continues at index 1. This branch starts the display string
                ' afresh with prefix, component and suffix.
                If poPhoneField.FieldName.ToString = "PHONE_COUNTRY_CODE" Then

                    If CALNENIX.Common.Utilities.StringsEqual(rPhoneComponent, pNumber.Substring(0, rPhoneComponent.Length)) Then
                        ' If the string is large enough to support the length of the given Phone component starting from 0 element then read it as component length
                        rPhoneComponent = pNumber.Substring(0, rPhoneComponent.Length)
                        rPhoneComponent = GetFormattedString(rPhoneComponent, poPhoneField.Format)
                        rFormattedPhoneAddress = poPhoneField.Prefix & rPhoneComponent & poPhoneField.Suffix
                        rStartIndex = rPhoneComponent.Length
                    Else
                        ' No match means no digits are consumed: the starting country part is kept
                        ' and formatted, and parsing of the area code begins at index 0.
                        rPhoneComponent = rPhoneComponent
                        rPhoneComponent = GetFormattedString(rPhoneComponent, poPhoneField.Format)
                        rFormattedPhoneAddress = poPhoneField.Prefix & rPhoneComponent & poPhoneField.Suffix
                        rStartIndex = 0
                    End If

                ElseIf CALNENIX.Common.Utilities.StringInArr(poPhoneField.FieldName, New String() {"PHONE_AREA_CODE", "PHONE_NUMBER"}) Then
                    ' Exactly MaxLength digits are taken from the current index. If fewer remain,
                    ' Substring throws, and the catch takes the rest and sets the format notice.
                    ' With area length 3 at index 1 of 15551234567 the area is 555; a number of
                    ' length 7 then takes 1234567.
                    Try

                        rPhoneComponent = pNumber.Substring(rStartIndex, poPhoneField.MaxLength)
                    Catch ex1 As Exception
                        rPhoneComponent = pNumber.Substring(rStartIndex, pNumber.Length - rStartIndex)
                        rErrMessage = "Please check the phone number format"
                    End Try

                    'Apply prefix and suffix for those phone components extracted from 
                    'the phone number
                    rPhoneComponent = GetFormattedString(rPhoneComponent, poPhoneField.Format)
                    rFormattedPhoneAddress = rFormattedPhoneAddress & _
                                             poPhoneField.Prefix & rPhoneComponent & poPhoneField.Suffix

                    ' The index moves by the full MaxLength whenever any digits were taken, even a
                    ' short piece; an empty piece leaves it unchanged.
                    If rPhoneComponent.Length > 0 Then
                        rStartIndex += poPhoneField.MaxLength
                    End If

                ElseIf poPhoneField.FieldName.ToString = "PHONE_EXTENSION" Then
                    ' An extension of exactly MaxLength digits is accepted quietly. A longer one
                    ' is cut to MaxLength and a shorter one kept whole, both with the format
                    ' notice set; with MaxLength 4 and 89 remaining, the extension is 89 and the
                    ' notice is set.
                    If pNumber.Substring(rStartIndex, pNumber.Length - rStartIndex).Length > poPhoneField.MaxLength Then
                        rPhoneComponent = pNumber.Substring(rStartIndex, poPhoneField.MaxLength)
                        rErrMessage = "Please check the phone number format"
                    ElseIf pNumber.Substring(rStartIndex, pNumber.Length - rStartIndex).Length < poPhoneField.MaxLength Then
                        rPhoneComponent = pNumber.Substring(rStartIndex, pNumber.Length - rStartIndex)
                        rErrMessage = "Please check the phone number format"
                    Else
                        rPhoneComponent = pNumber.Substring(rStartIndex, poPhoneField.MaxLength)
                    End If

                    'Apply prefix and suffix for those phone components extracted from the phone number
                    rPhoneComponent = GetFormattedString(rPhoneComponent, poPhoneField.Format)
                    ' The extension is separated from the rest of the display string by a space,
                    ' after its own prefix.
                    rFormattedPhoneAddress &= " " & poPhoneField.Prefix & rPhoneComponent & poPhoneField.Suffix
                    rStartIndex += poPhoneField.MaxLength
                End If
            End If
        End Sub



        ''' <summary>
        ''' Walks a pattern in which each # takes the next digit from intStartwith on, skipping
        ''' non-numeric characters. Any other pattern character is copied into the formatted piece,
        ''' so pattern (###) with input 555 gives (555) and the raw digits 555 in rPhoneComponent.
        ''' </summary>
        Private Sub getFormatedPhoneComponent(ByVal pstrPhoneFormat As String, ByVal pNumber As String, ByRef intStartwith As Integer, ByRef rPhoneComponent As String, ByRef rFmtPhoneComponent As String)
            Dim intX As Integer, intNumChars As Integer = 0
            Dim strFormatedString As String = ""

            ' A # reached after the input is used up ends the walk, so the rest of the pattern,
            ' literals included, is dropped.
            For intX = 0 To pstrPhoneFormat.Length - 1
                If String.Equals(pstrPhoneFormat.Chars(intX), "#") Then
                    If pNumber.Length > (intStartwith + intNumChars) Then
                        While Not CALNENIX.Common.Functions.IsNumeric(pNumber.Substring(intStartwith + intNumChars, 1))
                            If pNumber.Length < (intStartwith + intNumChars + 1) Then
                                Exit While
                            End If
                            intNumChars = intNumChars + 1
                        End While
                        rPhoneComponent = rPhoneComponent & pNumber.Substring(intStartwith + intNumChars, 1)
                        strFormatedString = strFormatedString & pNumber.Substring(intStartwith + intNumChars, 1)
                        intNumChars = intNumChars + 1
                    Else
                        Exit For
                    End If
                Else
                    strFormatedString = strFormatedString & pstrPhoneFormat.Chars(intX)
                End If
            Next
            ' Pieces after the first are joined to the running formatted text with a single space.
            If Not String.Equals(rFmtPhoneComponent, "") Then
                rFmtPhoneComponent = rFmtPhoneComponent & " " & strFormatedString
            Else
                rFmtPhoneComponent = strFormatedString
            End If
            ' The start index moves past every character read, skipped non-digits included, so the
            ' next call continues after them.
            intStartwith = intStartwith + intNumChars
        End Sub

        ''' <summary>
        '''  Purpose: This function will check for the Required fields wether it is populated or not.
        ''' If the required fields are not populated Issue will be raised
        ''' with a message "prospect type is required" etc.
        ''' </summary>
        Private Sub ValidateForRequiredFields()

            ' Six required codes are each checked for a missing code object or empty code text,
            ' and each result goes to its own Assert under the display name shown to the user. The
            ' flag is recomputed before every Assert, so one field's result never carries over to
            ' the next.
            Dim blnMissinginformation As Boolean


            If RecordType Is Nothing OrElse _
                     CALNENIX.Common.Utilities.StringsEqual(RecordTypeString, "") Then
                blnMissinginformation = True
            Else
                blnMissinginformation = False
            End If
            'The 'Record Type' field is shown as 'Prospect Type'
            InvalidListPropertyRequiredIssue.Assert(blnMissinginformation, Me, "Prospect Type")

            If CustomerStatusCode Is Nothing OrElse _
                 CALNENIX.Common.Utilities.StringsEqual(CustomerStatusCodeString, "") Then
                blnMissinginformation = True
            Else
                blnMissinginformation = False
            End If
            InvalidListPropertyRequiredIssue.Assert(blnMissinginformation, Me, "Status")

            If CustomerClassCode Is Nothing OrElse _
                CALNENIX.Common.Utilities.StringsEqual(CustomerClassCodeString, "") Then
                blnMissinginformation = True
            Else
                blnMissinginformation = False
            End If
            InvalidListPropertyRequiredIssue.Assert(blnMissinginformation, Me, "Class")

            If AddressTypeCode Is Nothing OrElse _
                CALNENIX.Common.Utilities.StringsEqual(AddressTypeCodeString, "") Then
                blnMissinginformation = True
            Else
                blnMissinginformation = False
            End If
            InvalidListPropertyRequiredIssue.Assert(blnMissinginformation, Me, "Address Type")

            If AddressStatusCode Is Nothing OrElse _
                CALNENIX.Common.Utilities.StringsEqual(AddressStatusCodeString, "") Then
                blnMissinginformation = True
            Else
                blnMissinginformation = False
            End If
            InvalidListPropertyRequiredIssue.Assert(blnMissinginformation, Me, "Address Status")

            If CountryCode Is Nothing OrElse _
                CALNENIX.Common.Utilities.StringsEqual(CountryCodeString, "") Then
                blnMissinginformation = True
            Else
                blnMissinginformation = False
            End If
            InvalidListPropertyRequiredIssue.Assert(blnMissinginformation, Me, "Country")

        End Sub

        'Avoid calling address validation if none of the address fields is changed

        Private Function AddressValidationRequired() As Boolean

            'A new prospect with any address data is always validated

            If IsNewObjectFlag AndAlso Not ( _
       PostalCode.Length <= 0 AndAlso _
       Address1.Length <= 0 AndAlso _
       City.Length <= 0 AndAlso _
       State.Length <= 0 AndAlso _
       Address2.Length <= 0 AndAlso _
       Address3.Length <= 0 AndAlso _
       Address4.Length <= 0 AndAlso _
       CompanyName.Length <= 0 AndAlso _
       County.Length <= 0) Then

                ' A new object with any of the nine listed fields non-empty is always validated.
                ' Country is not in that list, so a new prospect with only a country falls through
                ' to the change check.
                Return True

            End If

            ' Otherwise any change to the ten tracked fields, now including CountryCode, requires
            ' validation, and an unchanged prospect returns False so no external validation call
            ' is made.
            If _
                IsPropertyValueChanged("PostalCode") OrElse
            IsPropertyValueChanged("Address1") OrElse _
            IsPropertyValueChanged("City") OrElse _
                IsPropertyValueChanged("State") OrElse _
            IsPropertyValueChanged("Address2") OrElse _
            IsPropertyValueChanged("Address3") OrElse _
            IsPropertyValueChanged("Address4") OrElse _
            IsPropertyValueChanged("CompanyName") OrElse _
             IsPropertyValueChanged("CountryCode") OrElse _
             IsPropertyValueChanged("County") _
            Then
                'Any of these address fields changed, do validation
                Return True
            End If

            Return False
        End Function

        Private ReadOnly Property DefaultCountry() As String
            Get
                ' Read by SetDefaults. After the first non-empty lookup the cached code is reused;
                ' an empty organization default is fetched again on each read.
                If _DefaultCountry = "" Then
                    _DefaultCountry = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
                End If
                Return _DefaultCountry
            End Get
        End Property

#End Region

#Region " Properties Not Implemented Or Handled Mangually "

        Public Overrides Sub BuildLabelName()

            ' Called from every name setter and from RecordType's setter. Builds the label from
            ' prefix, name parts, suffix and credentials, shortens it in up to sixteen steps when
            ' it exceeds 80 characters, and then rebuilds the formatted detail.
            Dim strName As String = String.Empty
            Dim firstInitial As String = String.Empty
            Dim middleInitial As String = String.Empty
            Dim strNamePrefix As String = String.Empty
            Dim strFirstName As String = String.Empty
            Dim strMiddleName As String = String.Empty
            Dim strLastName As String = String.Empty
            Dim strNameSuffix As String = String.Empty
            Dim credentials As String = String.Empty
            Dim strLabelName As String

            'Set the various name components
            strNamePrefix = NamePrefixString
            strLastName = LastName
            If RecordTypeString = "I" Then
                strFirstName = FirstName
                strMiddleName = MiddleName
                strNameSuffix = NameSuffixString
                credentials = NameCredentials
            End If

            'A runtime parameter turns the addition of the name prefix to the
            'front of the label name on and off.
            If App.ApplicationRuntimeParameters.IncludePrefixInLabelName = False Then
                strNamePrefix = ""
            End If

            'Populate strLabelName with the value of the label name with all of the name components
            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, strMiddleName, strLastName _
                                                , strNameSuffix, credentials)

            ' Initials are the first character with no period, so Ann gives A; a name made only of
            ' spaces gives no initial because the trimmed length is tested.
            If strFirstName.Trim.Length = 0 Then
                firstInitial = ""
            Else
                firstInitial = strFirstName.Substring(0, 1)
            End If

            If strMiddleName.Trim.Length = 0 Then
                middleInitial = ""
            Else
                middleInitial = strMiddleName.Substring(0, 1)
            End If

            'Can we fit this within 80 characters?
            If Len(strLabelName) > 80 Then

                'Try the remaining labeling cases in their relative order
                For i As Integer = 1 To 16

                    ' Cases 1 to 7 keep credentials while dropping the suffix and switching to
                    ' initials; cases 8 to 15 repeat those steps without credentials, and case 16
                    ' also drops the prefix. A 90-character label with a 12-character suffix fits
                    ' at case 1, since removing the suffix and its space leaves 77.
                    Select Case i
                        Case 1 'Full name with credentials, no suffix
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, strMiddleName, strLastName, "", credentials)
                        Case 2 'Middle initial, with suffix and credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, middleInitial, strLastName, strNameSuffix, credentials)
                        Case 3 'Middle initial, with credentials, no suffix
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, middleInitial, strLastName, "", credentials)
                        Case 4 'First initial, with suffix and credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, strMiddleName, strLastName, strNameSuffix, credentials)
                        Case 5 'First initial, with credentials, no suffix
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, strMiddleName, strLastName, "", credentials)
                        Case 6 'First and middle initials, with suffix and credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, middleInitial, strLastName, strNameSuffix, credentials)
                        Case 7 'First and middle initials, with credentials, no suffix
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, middleInitial, strLastName, "", credentials)
                        Case 8 'Full name with suffix, no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, strMiddleName, strLastName, strNameSuffix)
                        Case 9 'Full name, no suffix and no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, strMiddleName, strLastName, "", "")
                        Case 10 'Middle initial with suffix, no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, middleInitial, strLastName, strNameSuffix)
                        Case 11 'Middle initial, no suffix and no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, strFirstName, middleInitial, strLastName, "", "")
                        Case 12 'First initial with suffix, no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, strMiddleName, strLastName, strNameSuffix)
                        Case 13 'First initial, no suffix and no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, strMiddleName, strLastName, "", "")
                        Case 14 'First and middle initials with suffix, no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, middleInitial, strLastName, strNameSuffix)
                        Case 15 'First and middle initials, no suffix and no credentials
                            strLabelName = ConcatLabelNameORSalutationComponents(strNamePrefix, firstInitial, middleInitial, strLastName, "", "")
                        Case 16 'First and middle initials with last name, no prefix, suffix or credentials
                            strLabelName = ConcatLabelNameORSalutationComponents("", firstInitial, middleInitial, strLastName, "", "")
                    End Select

                    ' If no case fits, MyBase.LabelName is not assigned in this call and keeps its
                    ' previous value.
                    If strLabelName.Length <= 80 Then
                        'We found the first case that fits within 80 char
                        MyBase.LabelName = strLabelName
                        Exit For
                    End If

                Next

            Else
                ' LabelName's own setter ignores values, so the label is written through MyBase;
                ' outside code cannot set it directly.
                MyBase.LabelName = strLabelName
            End If
            ' The formatted detail is rebuilt after every label rebuild, so it follows name edits.
            FormatDetail()
        End Sub

        Public Overrides Sub BuildSearchName()

            ' Uses the same choice of name parts as BuildLabelName, but the prefix is never
            ' switched off by the runtime parameter. The fallbacks drop whole parts instead of
            ' using initials, and the text is the semicolon-separated upper-case form.
            Dim strNamePrefix As String = String.Empty
            Dim strFirstName As String = String.Empty
            Dim strMiddleName As String = String.Empty
            Dim strLastName As String = String.Empty
            Dim strNameSuffix As String = String.Empty
            Dim credentials As String = String.Empty
            Dim strSearchName As String = String.Empty

            'Set the various name components
            strNamePrefix = NamePrefixString
            strLastName = LastName
            If RecordTypeString = "I" Then
                strFirstName = FirstName
                strMiddleName = MiddleName
                strNameSuffix = NameSuffixString
                credentials = NameCredentials
            End If

            'Populate strSearchName with all of the name components
            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, strMiddleName, strLastName _
                                                , strNameSuffix, credentials)

            'Can we fit this within 80 characters?
            If strSearchName.Length > 80 Then

                'Try the remaining cases in their relative order
                For i As Integer = 1 To 16

                    strSearchName = ""
                    ' Cases 1 to 7 keep credentials and drop the suffix, then the middle name,
                    ' then the first name, then both; cases 8 to 15 repeat that without
                    ' credentials, and case 16 is the last name only. Empty positions keep their
                    ' semicolons: case 15 with last name SMITH and prefix DR gives SMITH;;;DR;;.
                    Select Case i
                        Case 1 'Full name with credentials, no suffix
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, strMiddleName, strLastName, "", credentials)
                        Case 2 'No middle name, with suffix and credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, "", strLastName, strNameSuffix, credentials)
                        Case 3 'No middle name, with credentials, no suffix
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, "", strLastName, "", credentials)
                        Case 4 'No first name, with suffix and credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", strMiddleName, strLastName, strNameSuffix, credentials)
                        Case 5 'No first name, with credentials, no suffix
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", strMiddleName, strLastName, "", credentials)
                        Case 6 'Last name with suffix and credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", "", strLastName, strNameSuffix, credentials)
                        Case 7 'Last name with credentials, no suffix
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", "", strLastName, "", credentials)
                        Case 8 'Full name with suffix, no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, strMiddleName, strLastName, strNameSuffix, "")
                        Case 9 'Full name, no suffix and no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, strMiddleName, strLastName, "", "")
                        Case 10 'No middle name, with suffix, no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, "", strLastName, strNameSuffix, "")
                        Case 11 'No middle name, no suffix and no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, strFirstName, "", strLastName, "", "")
                        Case 12 'No first name, with suffix, no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", strMiddleName, strLastName, strNameSuffix, "")
                        Case 13 'No first name, no suffix and no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", strMiddleName, strLastName, "", "")
                        Case 14 'Last name with suffix, no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", "", strLastName, strNameSuffix, "")
                        Case 15 'Last name, no suffix and no credentials
                            strSearchName = ConcatenateSearchNameComponents(strNamePrefix, "", "", strLastName, "", "")
                        Case 16 'Last name only
                            strSearchName = ConcatenateSearchNameComponents("", "", "", strLastName, "", "")
                    End Select

                    If strSearchName.Length <= 80 Then
                        'We found the first case that fits within 80 char
                        Exit For
                    End If

                Next

            End If
            ' The assignment follows the loop, so if no case fits, the last-name-only result is
            ' stored even when it is still over 80 characters.
            MyBase.SearchName = strSearchName
            FormatDetail()
        End Sub

        ''' <summary>
        ''' Purpose : To Format the postal address.
        ''' All the fields in the postal address will be formatted based on 
        ''' combination of fields  in the cusaddressStructures table and country specific structure tables.
        ''' </summary>
        Public Overrides Sub FormatAddress()
            Dim lngI As Integer
            Dim oCusAddressStructures As API.CustomerInfo.ICustomerAddressStructures
            Dim strPrevLineNumber, strValue, strFormattedAddress, strLineBuffer, strDelimiter As String

            ' strValue is reused below to hold the organization's default country, which decides
            ' whether the country is printed.
            strPrevLineNumber = String.Empty
            strLineBuffer = String.Empty
            strFormattedAddress = String.Empty
            strDelimiter = String.Empty
            strValue = String.Empty
            oCusAddressStructures = Nothing

            strValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
            ' Get all the formatted address from Structures collection
            oCusAddressStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructures(CountryCodeString)
            ' Structures come from the cache for the prospect's own country and are sorted by line
            ' number, then position. Only rows with LabelFlag set add text or update the previous
            ' line number.
            With oCusAddressStructures
                .Sort({"LineNumber", "Position"})
                strPrevLineNumber = ""
                strLineBuffer = ""

                For lngI = 0 To .Count - 1
                    With .Item(lngI)
                        If .LabelFlag = True Then
                            If Not strPrevLineNumber = "" Then
                                ' A change of line number flushes the buffer as a new line joined
                                ' with NewLine, skipping a line that is blank after TrimEnd. The
                                ' accumulated text then loses one trailing copy of the last
                                ' recorded delimiter.
                                If Not CDbl(strPrevLineNumber) = .LineNumber Then
                                    If Not strLineBuffer.TrimEnd = "" Then
                                        If strFormattedAddress = "" Then
                                            strFormattedAddress = strFormattedAddress & strLineBuffer
                                        Else
                                            strFormattedAddress = strFormattedAddress & Environment.NewLine & strLineBuffer
                                        End If
                                        ' Trim # of characters in last delimiter if it matches the end of the string
                                        If Right(strFormattedAddress, Len(strDelimiter)) = strDelimiter Then
                                            strFormattedAddress = Left(strFormattedAddress, Len(strFormattedAddress) - Len(strDelimiter))
                                        End If
                                    End If
                                    strLineBuffer = ""
                                End If
                            End If

                            Dim filedInfo As API.Core.IPropertyInfo = Nothing
                            Dim found As Boolean
                            found = False

                            ' The structure's FieldName is matched against the column names of the
                            ' schema's string properties. A row naming any other column adds
                            ' nothing to the line.
                            For Each filedInfo In Schema.ValueProperties
                                If TypeOf (filedInfo) Is API.Core.IStringValuePropertyInfo Then
                                    If CType(filedInfo, API.Core.IStringValuePropertyInfo).ColumnName = .FieldName Then
                                        found = True
                                        Exit For
                                    End If
                                End If
                            Next

                            If found Then
                                ' The country is printed only when it differs from the
                                ' organization default, so addresses in the default country omit
                                ' it.
                                If .FieldName = "COUNTRY_CODE" Then
                                    If Not strValue = CountryCodeString Then
                                        strLineBuffer = strLineBuffer & CountryCode.ToString()
                                    End If
                                Else
                                    strLineBuffer = strLineBuffer & GetPropertyValue(filedInfo.Name)
                                End If

                                ' A delimiter is added only after a non-blank value, and
                                ' strDelimiter remembers the last non-empty one, which the trim
                                ' steps depend on. City Springfield with delimiter ', ' then State
                                ' IL gives the line 'Springfield, IL'.
                                If GetPropertyValue(filedInfo.Name).Trim <> "" Then
                                    strLineBuffer = strLineBuffer & .Delimiter
                                    If Not .Delimiter = "" Then
                                        strDelimiter = .Delimiter
                                    End If
                                End If

                            End If

                            ' This is recorded for label rows only.
                            strPrevLineNumber = .LineNumber
                        End If
                    End With
                Next
                ' Flushes the final line, which the loop never flushes because no later row
                ' changes the line number.
                If Not strLineBuffer.TrimEnd = "" Then
                    If strFormattedAddress = "" Then
                        strFormattedAddress = strFormattedAddress & strLineBuffer
                    Else
                        strFormattedAddress = strFormattedAddress & Environment.NewLine & strLineBuffer
                    End If


                End If
                ' Trim # of characters in last delimiter if it matches the end of the string
                If Right(strFormattedAddress, Len(strDelimiter)) = strDelimiter Then
                    strFormattedAddress = Left(strFormattedAddress, Len(strFormattedAddress) - Len(strDelimiter))
                End If
                If Right(strFormattedAddress, Len(strDelimiter)) = strDelimiter Then
                    strFormattedAddress = Left(strFormattedAddress, Len(strFormattedAddress) - Len(strDelimiter))
                End If

            End With

            ' Written through MyBase because this class's FormattedAddress setter ignores values.
            MyBase.FormattedAddress = strFormattedAddress

        End Sub

        ''' <summary>
        ''' Purpose : To format the Detail. The detail field will be formatted based on the fields whose labelflag is checked in the 
        '''  cusAddressDetailStructures table.
        ''' </summary>
        Public Overrides Sub FormatDetail()

            Dim lngI As Integer
            Dim strPrevLineNumber, strFormattedAddress As String
            Dim strLineBufferDetail As String
            Dim oCusAddressDetailStructures As API.CustomerInfo.ICustomerAddressDetailStructures

            strPrevLineNumber = String.Empty
            strFormattedAddress = String.Empty
            strLineBufferDetail = String.Empty

            'Get all the formatted details from details structures of cusAddressDetailStructures table.
            oCusAddressDetailStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressDetailStructures(RecordTypeString)
            ' Detail structures are looked up by RecordTypeString, so each record type can have
            ' its own detail layout. They are sorted by line number, then position, as in
            ' FormatAddress.
            With oCusAddressDetailStructures
                .Sort({"LineNumber", "Position"})
                'Start with empty PrevLineNumber and LineBuffer
                strPrevLineNumber = ""
                strLineBufferDetail = ""

                For lngI = 0 To .Count - 1
                    With .Item(lngI)
                        If .LabelFlag = True Then
                            'If new line, compare current line number to line number from previous iteration
                            If Not strPrevLineNumber = "" Then
                                'If its a different line number and the line buffer is not empty then add the line buffer to formatted detail
                                If Not CDbl(strPrevLineNumber) = .LineNumber Then
                                    If Not strLineBufferDetail.TrimEnd = "" Then
                                        If strFormattedAddress = "" Then
                                            strFormattedAddress = strFormattedAddress & strLineBufferDetail
                                        Else
                                            strFormattedAddress = strFormattedAddress & Environment.NewLine & strLineBufferDetail
                                        End If

                                    End If
                                    'Reset line buffer
                                    strLineBufferDetail = ""
                                End If
                            End If
                            ' Add the value of the current field to the buffer adding the field prefix and delimiter

                            Dim filedInfo As API.Core.IPropertyInfo = Nothing
                            Dim found As Boolean
                            found = False

                            For Each filedInfo In Schema.ValueProperties
                                If TypeOf (filedInfo) Is API.Core.IStringValuePropertyInfo Then
                                    If CType(filedInfo, API.Core.IStringValuePropertyInfo).ColumnName = .FieldName Then
                                        found = True
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Unlike FormatAddress, prefix and delimiter are added only with a
                            ' non-empty value, and no trailing delimiter is trimmed afterwards, so
                            ' a line can end with its last delimiter.
                            If found AndAlso GetPropertyValue(filedInfo.Name) <> "" Then
                                strLineBufferDetail = strLineBufferDetail & .Prefix & GetPropertyValue(filedInfo.Name) & .Delimiter
                            End If
                            ' As in FormatAddress, only label rows update the previous line
                            ' number.
                            strPrevLineNumber = .LineNumber 'Consider this to be the previous line number
                        End If
                    End With
                Next
                If Not strLineBufferDetail.TrimEnd = "" Then
                    If strFormattedAddress = "" Then
                        strFormattedAddress = strFormattedAddress & strLineBufferDetail
                    Else
                        strFormattedAddress = strFormattedAddress & Environment.NewLine & strLineBufferDetail
                    End If
                End If
            End With


            ' A NewLine is always appended, so even an empty detail is stored as a single line
            ' break.
            MyBase.FormattedDetail = strFormattedAddress & Environment.NewLine

        End Sub

        Public Overrides Sub Validate()
            ' Base validation runs first, then the required-code checks. External address
            ' validation runs last and only when AddressValidationRequired reports new or changed
            ' address data.
            MyBase.Validate()

            ' Validate the field for required fields
            ValidateForRequiredFields()


            'Validate the address only when it needs validation

            If AddressValidationRequired() Then
                ValidateAddress()
            End If

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Validates the address and applies the validated values depending on the
        ''' response of the user to the address validation issue.
        ''' </summary>
        ''' -----------------------------------------------------------------------------

        Public Overrides Function ValidateAddress() As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse
            Dim strAddressSource As String = ""
            Dim response As Server.CDQP.Messages.ValidateAddressResponse
            Dim valIssue As CALNENIX.API.Core.Validation.IIssue
            Dim strMsg As String = ""
            Dim strKey As String = ""
            valIssue = Nothing
            response = Nothing
            'The strAddressSource is used to pass the DefaultCountry to the ValidateAddress method
            strAddressSource = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString

            ' The organization's default country is passed as the source argument and the
            ' prospect's own country code as the country; every branch below depends on this
            ' response.
            response = ThirdPartyInterfaces.CDQP.ValidateAddressManager.ValidateAddress(strAddressSource, CompanyName, Address1, Address2, Address3, Address4, City, State, PostalCode, CountryCodeString)


            ' A response with empty Status and StatusCode counts as clean and adds a
            ' continue-style issue keyed by this prospect. The key lookup below then finds that
            ' issue, or one left by an earlier run.
            If (String.IsNullOrEmpty(response.Status) AndAlso String.IsNullOrEmpty(response.StatusCode)) Then
                ProspectAddressValidationIssue.Add(Me, UniqueKey, ProspectId, "No Errors. Continue?", "Address has been validated. ", response)
            End If


            ' The same key is rebuilt from this object and ProspectId to find the issue, so the
            ' user's earlier answer to it can be acted on here.
            strKey = ProspectAddressValidationIssue.GetKey(Me, ProspectId)
            valIssue = ValidationIssues(strKey)

            If Not valIssue Is Nothing Then

                ' Response values are applied only after the issue is answered or the object
                ' auto-responds. Otherwise control falls to the error path below. Empty response
                ' codes clear the matching code fields instead of leaving old values.
                If valIssue.Responded OrElse Me.IsAddressValidationAutoRespond Then

                    If Not response Is Nothing Then
                        With response
                            PostalCarrierRoute = .USA_PostalCarrierRoute
                            CongressionalDistrict = .USA_CongressionalDistrict
                            FIPSCountyNumber = .USA_FIPSCountyNumber
                            If Not String.IsNullOrEmpty(.USA_DPV) Then
                                DeliveryPointValidationStatusCode.Code = .USA_DPV
                            Else
                                DeliveryPointValidationStatusCode.Code = ""
                            End If

                            DeliveryPointValidationFootnoteCode = .USA_DPVFootnote

                            If Not String.IsNullOrEmpty(.USA_DPVCMRACode) Then
                                DPVCommercialMailReceivingAgencyCode.Code = .USA_DPVCMRACode
                            Else
                                DPVCommercialMailReceivingAgencyCode.Code = ""
                            End If

                            If Not String.IsNullOrEmpty(.RDI) Then
                                ResidentialDeliveryIndicator.Code = .RDI
                            Else
                                ResidentialDeliveryIndicator.Code = ""
                            End If

                            If Not String.IsNullOrEmpty(.PostalBarCode) Then
                                PostalDeliveryPoint = .PostalBarCode
                            Else
                                PostalDeliveryPoint = ""
                            End If
                        End With
                    End If

                    'The selection of the system response takes the validated address.
                    If CType(valIssue, ProspectAddressValidationIssue).UserSelectionMade.ToLower = "system" OrElse _
                        (Me.IsAddressValidationAutoRespond AndAlso String.IsNullOrEmpty(response.Status) AndAlso String.IsNullOrEmpty(response.StatusCode)) Then
                        ' The system answer, or auto-respond on a clean response, replaces the
                        ' address lines, city, state, county and postal code with the validated
                        ' ones and marks the status GOOD. Each of these assignments reformats the
                        ' address through its setter.
                        AddressStatusCode.Code = "GOOD"
                        Address1 = response.AddressLine1
                        Address2 = response.AddressLine2
                        Address3 = response.AddressLine3
                        Address4 = response.AddressLine4
                        City = response.City
                        State = response.StateProvince
                        County = response.USA_County
                        PostalCode = response.PostalCode


                    ElseIf CType(valIssue, ProspectAddressValidationIssue).UserSelectionMade.ToLower = "user" Then

                        ' Choosing the user's own address keeps the typed lines. With
                        ' UserMakeDeliverable Y, the error code is cleared, the override code is
                        ' taken from the issue and the status is GOOD; otherwise the response's
                        ' status code becomes the postal error and the status is BAD.
                        If CType(valIssue, ProspectAddressValidationIssue).UserMakeDeliverable = "Y" Then
                            PostalErrorCode.Code = ""

                            If Not String.IsNullOrEmpty(CType(valIssue, ProspectAddressValidationIssue).UserOverrideCode) Then
                                PostalOverrideCode.Code = CType(valIssue, ProspectAddressValidationIssue).UserOverrideCode
                            Else
                                PostalOverrideCode.Code = ""

                            End If
                            AddressStatusCode.Code = "GOOD"
                        Else
                            If Not String.IsNullOrEmpty(response.StatusCode) Then
                                PostalErrorCode.Code = response.StatusCode
                            End If
                            PostalOverrideCode.Code = ""

                            AddressStatusCode.Code = "BAD"

                        End If

                    ElseIf Me.IsAddressValidationAutoRespond AndAlso response.Status <> "" Then
                        'Change the severity to Error when the address could not be validated
                        'and the issue is auto responded.
                        valIssue.Severity = IssueSeverityEnum.Error
                        valIssue.Message = "Address could not be validated or was cancelled."
                        valIssue.Responses.Clear()

                    End If

                    'If responded or already approved then set this value to true so it is not
                    'validated on massupdate.
                    If valIssue.Severity = IssueSeverityEnum.Information Then
                        ' Only an issue with severity Information marks the address as validated.
                        IsAddressValidated = True
                    End If
                    ' Returning here skips the error path and the clearing of postal fields below,
                    ' so applied values stay in place.
                    Return response
                End If
            End If

            'An address that is not validated keeps the issue as an error.
            If Not valIssue Is Nothing AndAlso Not valIssue.Responded Then
                ' An existing issue still without an answer is turned into an error with its
                ' responses removed before another issue is added below.
                valIssue.Severity = IssueSeverityEnum.Error
                valIssue.Message = "Address could not be validated or was cancelled."
                valIssue.Responses.Clear()
            End If

            'The status description is displayed in the message
            ProspectAddressValidationIssue.Add(Me, UniqueKey, ProspectId, response.StatusDescription & ". " & "Continue?", "Address cannot be validated. ", response)

            ' On this path the response-derived postal fields are cleared, while the address lines
            ' and codes already present are left untouched.
            PostalCarrierRoute = ""
            CongressionalDistrict = ""
            FIPSCountyNumber = 0
            DeliveryPointValidationStatusCode.Code = ""
            DeliveryPointValidationFootnoteCode = ""
            DPVCommercialMailReceivingAgencyCode.Code = ""
            ResidentialDeliveryIndicator.Code = ""

            Return response

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Prints the label of the prospect with the primary address only.
        ''' </summary>
        ''' -----------------------------------------------------------------------------

        Public Overrides Function PrintLabel() As String

            ' The report receives ProspectId as the master customer id, with sub-customer and
            ' address id 0 and the address type; the string returned by the report interface is
            ' passed back as is.
            Dim params As New System.Collections.Specialized.NameValueCollection

            With params
                .Add("MASTER_CUSTOMER_ID", ProspectId)
                .Add("SUB_CUSTOMER_ID", 0)
                .Add("CUS_ADDRESS_ID", 0)
                .Add("ADDRESS_TYPE_CODE", AddressTypeCodeString)
            End With

            Return ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(BusinessContext.OrgId, BusinessContext.OrgUnitId, _
                "cus500_1up", params, False, "", "", "", "", "", Nothing)

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' The ConvertProspectToCustomer() function
        ''' converts a MarketingProspect to a Customer. 
        ''' </summary>
        ''' <param name="ProspectID">String. This is Prospect ID.</param>
        ''' <param name="ListCode">String. This is a List Code</param>
        ''' <returns>
        ''' String. Returns -1 for failure, the customer ID for success
        ''' </returns>
        ''' -----------------------------------------------------------------------------

        Public Overrides Function ConvertProspectToCustomer(ProspectID As String, ListCode As String) As String
            ' Loads the prospect by id, builds a new customer from it, attaches the SQL batch and
            ' saves. It returns the new MasterCustomerId on success and -1 on failure, with the
            ' reason recorded as an issue on this object.
            Dim bRtn As Boolean
            Dim oCustomer As API.CustomerInfo.ICustomer = Nothing
            Dim oMarketProspects As  _
                API.MarketingInfo.IMarketingProspects = Nothing
            Dim oCustomers As API.CustomerInfo.ICustomers = Nothing
            Dim oMarketProspect As IMarketingProspect = Nothing
            Try


                ' The conversion issue is asserted with False first, with an empty message.
                ' Failures later in this method assert it with True and the reason.
                UnableToConvertProspectToCustomer.Assert(False, Me, "")

                ' The prospect is loaded afresh into a new collection, and its first row is what
                ' ConvertToCustomer reads.
                oMarketProspects = GetCollection(NamespaceEnum.MarketingInfo, _
                                                "MarketingProspects")

                oMarketProspects.Filter.Add("ProspectId", ProspectID)
                oMarketProspects.Fill()

                ' No matching row raises 'Record not found.', which the catch below records as a
                ' conversion issue before returning -1.
                If oMarketProspects Is Nothing OrElse oMarketProspects.Count <= 0 Then
                    Throw New Exception("Record not found.")
                End If

                oMarketProspect = oMarketProspects.Item(0)
                oCustomers = GetCollection(NamespaceEnum.CustomerInfo, "Customers")
                oCustomer = oCustomers.AddNew()
                ConvertToCustomer(oMarketProspect, oCustomer)
                ' Built after ConvertToCustomer, so it reads the customer ids as they stand at
                ' this point. The batch is attached to the customer as AdditionalRequestCommand
                ' rather than run here.
                oCustomer.AdditionalRequestCommand = GetProspectDeleteAndMktListDetailCommands(oCustomer, oMarketProspect)
                ' The first list detail is also updated in memory with the customer ids, label
                ' name and the primary address's detail and address text. Class HOUSEHOLD gives
                ' type H, otherwise the record type, the same rule used in the SQL batch.
                If oMarketProspect.MarketingListDetails IsNot Nothing AndAlso _
              oMarketProspect.MarketingListDetails.Count > 0 Then
                    With oMarketProspect.MarketingListDetails.Item(0)
                        .MasterCustomerId = oCustomer.MasterCustomerId
                        .SubCustomerId = oCustomer.SubCustomerId
                        .CustomerProspectName = oCustomer.LabelName
                        .CustomerProspectAddress = oCustomer.PrimaryAddress.FormattedDetail & oCustomer.PrimaryAddress.Address.FormattedAddress

                        If CALNENIX.Common.Utilities.StringsEqual(oCustomer.CustomerClassCodeString, "HOUSEHOLD") Then
                            .CustomerTypeCode = "H"

                        Else
                            .CustomerTypeCode = oCustomer.RecordType

                        End If
                    End With

                End If

                ' Saves the whole customers collection, including the customer and the objects
                ' added to it by ConvertToCustomer.
                bRtn = oCustomers.Save() 'If non duplicate then save
                If bRtn = True Then
                    'Returns customer id if no duplicates detected.
                    Return oCustomer.MasterCustomerId
                Else
                    ' Issues are examined in order and only Error, Information and Warning
                    ' severities are handled. Any other handled issue raises the conversion issue
                    ' and returns -1.
                    If oCustomers.ValidationIssues.Count > 0 Then
                        Dim objIIssue As API.Core.Validation.IIssue

                        For Each objIIssue In oCustomers.ValidationIssues
                            ' Issues with severity Question are left out.
                            If objIIssue.Severity = IssueSeverityEnum.Error OrElse objIIssue.Severity = IssueSeverityEnum.Information OrElse objIIssue.Severity = IssueSeverityEnum.Warning Then


                                ' The duplicate issue is recognised by its runtime type name and
                                ' copied onto this prospect with its duplicate ids and message.
                                If CALNENIX.Common.Utilities.StringsEqual(CType(objIIssue, Object).GetType().Name, "DuplicateCustomerMatchesFoundIssue") Then
                                    DuplicateCustomerMatchesProspectIssue.Add(Me, CType(objIIssue, CustomerInfo.DuplicateCustomerMatchesFoundIssue).DuplicateCustomerIds, CType(objIIssue, CustomerInfo.DuplicateCustomerMatchesFoundIssue).FriendlyMessage)
                                    'Retrieve override command
                                    Dim strKey As String = String.Empty
                                    Dim objOverrideIssue As IIssue = Nothing
                                    strKey = DuplicateCustomerMatchesProspectIssue.GetKey(Me)
                                    'Get the cached issue instead of creating a new instance.
                                    If (ValidationIssues.Contains(strKey)) Then
                                        objOverrideIssue = ValidationIssues(strKey)
                                        ' An earlier Override answer turns off the customer's
                                        ' duplicate check, removes both issues and saves again,
                                        ' returning the id on success; a present issue without
                                        ' that answer returns -1.
                                        If (Not objOverrideIssue Is Nothing AndAlso objOverrideIssue.Responded AndAlso objOverrideIssue.Response.StandardResponseValue = StandardResponseEnum.Override) Then
                                            ' Set the customer override as true and remove the customer issue and prospect issue.
                                            'Save the customer. On successful save return the customer id.                                               
                                            oCustomer.OverrideDuplicateCheck = True
                                            oCustomers.ValidationIssues.Remove(objIIssue)
                                            ValidationIssues.Remove(objOverrideIssue)
                                            bRtn = oCustomers.Save()
                                            If bRtn = True Then
                                                Return oCustomer.MasterCustomerId
                                            End If

                                        Else
                                            Return -1
                                        End If
                                    End If

                                Else
                                    'Case customer validation error other than duplicate       


                                    UnableToConvertProspectToCustomer.Assert(True, Me, objIIssue.Message)
                                    Return "-1"
                                End If
                            End If

                        Next
                    End If
                    ' Any failed save that does not return inside the loop ends here with -1,
                    ' including a failed retry.
                    Return "-1"
                End If

            Catch ex As Exception
                ' Exceptions from loading, conversion or saving are recorded with their message on
                ' this prospect instead of propagating, and -1 is returned.
                UnableToConvertProspectToCustomer.Assert(True, Me, ex.Message)
                Return "-1"
            Finally
                oCustomer = Nothing
                oMarketProspects = Nothing
                oMarketProspect = Nothing
            End Try
        End Function
        ''' <summary>
        ''' Get Prospect Delete and Marketing ListDetail Commands to be passed with Customer Insert/Update operation After Prospect converts to Customer.
        ''' </summary>
        ''' <param name="oCustomer"></param>
        ''' <param name="oMktPRospect"></param>
        ''' <returns></returns>
        Private Function GetProspectDeleteAndMktListDetailCommands(oCustomer As API.CustomerInfo.ICustomer, oMktPRospect As API.MarketingInfo.IMarketingProspect) As String
            ' Builds one semicolon-separated SQL batch. It contains an UPDATE of MKT_LIST_DETAIL
            ' for the prospect's first list detail, an UPDATE of MKT_MAIL_DETAIL when mail details
            ' exist, and always a DELETE of the MKT_PROSPECT row. Text values go through SqlText,
            ' while numeric values such as SubCustomerId and the use numbers are concatenated as
            ' formatted by VB.
            Dim strCustomerClassCode As String
            Dim oMarketingListdetail As IMarketingListDetail
            Dim sbPropsectDeleteAndMktListDetailCommands As New StringBuilder()

            If oMktPRospect.MarketingListDetails IsNot Nothing AndAlso _
                          oMktPRospect.MarketingListDetails.Count > 0 Then
                oMarketingListdetail = oMktPRospect.MarketingListDetails.Item(0)
                If CALNENIX.Common.Utilities.StringsEqual(oCustomer.CustomerClassCodeString, "HOUSEHOLD") Then
                    strCustomerClassCode = "H"
                Else
                    strCustomerClassCode = oCustomer.RecordType
                End If

                ' Setting PROSPECT_ID to NULL and filling the customer ids moves the list detail
                ' row from the prospect to the new customer.
                sbPropsectDeleteAndMktListDetailCommands.Append("UPDATE MKT_LIST_DETAIL SET ")
                sbPropsectDeleteAndMktListDetailCommands.Append("PROSPECT_ID=NULL")
                sbPropsectDeleteAndMktListDetailCommands.Append(",MASTER_CUSTOMER_ID='" & SqlText(oCustomer.MasterCustomerId) & "'")
                sbPropsectDeleteAndMktListDetailCommands.Append(",SUB_CUSTOMER_ID=" & oCustomer.SubCustomerId)
                sbPropsectDeleteAndMktListDetailCommands.Append(",CUSTOMER_TYPE_CODE='" & SqlText(strCustomerClassCode) & "'")
                ' Each use flag is written as the Boolean's text inside a CASE, so a value
                ' rendering as False becomes N and anything else Y; MailUseFlag False gives CASE
                ' WHEN 'False' = 'False' THEN 'N'.
                sbPropsectDeleteAndMktListDetailCommands.Append(",MAIL_USE_FLAG= CASE WHEN '" & oMarketingListdetail.MarketingListInfo.MailUseFlag & "' = 'False' THEN 'N' ELSE 'Y' END")
                sbPropsectDeleteAndMktListDetailCommands.Append(",MAIL_USE_NUMBER=" & oMarketingListdetail.MarketingListInfo.MailUseNumber)
                sbPropsectDeleteAndMktListDetailCommands.Append(",PHONE_USE_FLAG= CASE WHEN '" & oMarketingListdetail.MarketingListInfo.PhoneUseFlag & "' = 'False' THEN 'N' ELSE 'Y' END")
                sbPropsectDeleteAndMktListDetailCommands.Append(",PHONE_USE_NUMBER=" & oMarketingListdetail.MarketingListInfo.PhoneUseNumber)
                sbPropsectDeleteAndMktListDetailCommands.Append(",FAX_USE_FLAG= CASE WHEN '" & oMarketingListdetail.MarketingListInfo.FaxUseFlag & "' = 'False' THEN 'N' ELSE 'Y' END")
                sbPropsectDeleteAndMktListDetailCommands.Append(",FAX_USE_NUMBER=" & oMarketingListdetail.MarketingListInfo.FaxUseNumber)
                sbPropsectDeleteAndMktListDetailCommands.Append(",EMAIL_USE_FLAG= CASE WHEN '" & oMarketingListdetail.MarketingListInfo.EmailUseFlag & "' = 'False' THEN 'N' ELSE 'Y' END")
                sbPropsectDeleteAndMktListDetailCommands.Append(",EMAIL_USE_NUMBER=" & oMarketingListdetail.MarketingListInfo.EmailUseNumber)
                sbPropsectDeleteAndMktListDetailCommands.Append(",COMBINED_USE_FLAG= CASE WHEN '" & oMarketingListdetail.MarketingListInfo.CombinedUseFlag & "' = 'False' THEN 'N' ELSE 'Y' END")
                sbPropsectDeleteAndMktListDetailCommands.Append(",COMBINED_USE_NUMBER=" & oMarketingListdetail.MarketingListInfo.CombinedUseNumber)
                ' UNLIMITED_USE_FLAG is N only when the upper-cased usage limit code is LIMITED,
                ' and Y for every other code, including an empty one.
                sbPropsectDeleteAndMktListDetailCommands.Append(",UNLIMITED_USE_FLAG= CASE WHEN '" & SqlText(oMarketingListdetail.MarketingListInfo.UsageLimitCodeString.ToUpper) & "' = 'LIMITED' THEN 'N' ELSE 'Y' END")
                sbPropsectDeleteAndMktListDetailCommands.Append(" WHERE LIST_CODE = '" & SqlText(oMarketingListdetail.ListCode) & "'")
                ' The WHERE clauses use the ProspectId of oMktPRospect.
                sbPropsectDeleteAndMktListDetailCommands.Append(" AND  PROSPECT_ID= '" & SqlText(oMktPRospect.ProspectId) & "'")
                sbPropsectDeleteAndMktListDetailCommands.Append(";")
            End If


            ' The mail detail update is limited only by PROSPECT_ID, so every mail detail row of
            ' the prospect is moved to the customer.
            If oMktPRospect.MarketingMailDetails IsNot Nothing AndAlso _
                     oMktPRospect.MarketingMailDetails.Count > 0 Then
                sbPropsectDeleteAndMktListDetailCommands.Append("UPDATE MKT_MAIL_DETAIL SET ")
                sbPropsectDeleteAndMktListDetailCommands.Append("PROSPECT_ID=NULL")
                sbPropsectDeleteAndMktListDetailCommands.Append(",MASTER_CUSTOMER_ID='" & SqlText(oCustomer.MasterCustomerId) & "'")
                sbPropsectDeleteAndMktListDetailCommands.Append(",SUB_CUSTOMER_ID=" & oCustomer.SubCustomerId)
                sbPropsectDeleteAndMktListDetailCommands.Append(" WHERE PROSPECT_ID= '" & SqlText(oMktPRospect.ProspectId) & "'")
                sbPropsectDeleteAndMktListDetailCommands.Append(";")
            End If

            ' The DELETE is always present and has no trailing semicolon, so it ends the batch
            ' even when neither update was added.
            sbPropsectDeleteAndMktListDetailCommands.Append("DELETE FROM MKT_PROSPECT WHERE PROSPECT_ID = '" & SqlText(oMktPRospect.ProspectId) & "'")
            Return sbPropsectDeleteAndMktListDetailCommands.ToString


        End Function

        'Escapes single quotes of a value placed in a SQL string literal
        Private Shared Function SqlText(ByVal value As String) As String
            ' Nothing becomes an empty string.
            If value Is Nothing Then
                Return ""
            End If
            ' Each single quote is doubled, so O'Brien becomes O''Brien and the value stays inside
            ' the quoted literal it is placed in.
            Return value.Replace("'", "''")
        End Function
#End Region

#Region "Properties HA Modified "


        ''' <summary>
        ''' Each address-part setter stores through MyBase and then rebuilds the formatted address,
        ''' so the text is recomputed on every single assignment, including each one made while a
        ''' validation response is applied.
        ''' </summary>
        Public Overrides Property Address1() As String
            Get
                Return MyBase.Address1
            End Get
            Set(ByVal Value As String)
                MyBase.Address1 = Value
                FormatAddress()
            End Set
        End Property

        Public Overrides Property Address2() As String
            Get
                Return MyBase.Address2
            End Get
            Set(ByVal Value As String)
                MyBase.Address2 = Value
                FormatAddress()
            End Set
        End Property

        Public Overrides Property Address3() As String
            Get
                Return MyBase.Address3
            End Get
            Set(ByVal Value As String)
                MyBase.Address3 = Value
                FormatAddress()
            End Set
        End Property

        Public Overrides Property Address4() As String
            Get
                Return MyBase.Address4
            End Get
            Set(ByVal Value As String)
                MyBase.Address4 = Value
                FormatAddress()
            End Set
        End Property

        Public Overrides Property City() As String
            Get
                Return MyBase.City
            End Get
            Set(ByVal Value As String)
                MyBase.City = Value
                FormatAddress()
            End Set
        End Property

        ''' <summary>
        ''' CountryCode's setter writes the description through MyBase, which bypasses this setter
        ''' and its FormatAddress call.
        ''' </summary>
        Public Overrides Property CountryDescription() As String
            Get
                Return MyBase.CountryDescription
            End Get
            Set(ByVal Value As String)
                MyBase.CountryDescription = Value
                FormatAddress()
            End Set
        End Property

        Public Overrides Property PostalCode() As String
            Get
                Return MyBase.PostalCode
            End Get
            Set(ByVal Value As String)
                MyBase.PostalCode = Value
                FormatAddress()
            End Set
        End Property

        Public Overrides Property State() As String
            Get
                Return MyBase.State
            End Get
            Set(ByVal Value As String)
                MyBase.State = Value
                FormatAddress()
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores every value, so FormattedAddress changes only when FormatAddress
        ''' writes MyBase.FormattedAddress.
        ''' </summary>
        Public Overrides Property FormattedAddress() As String
            Get
                Return MyBase.FormattedAddress
            End Get
            Set(ByVal Value As String)
                'readonly
            End Set
        End Property

#End Region

#Region "Properties HA Modified CustomerInfo.ICustomer"

        ''' <summary>
        ''' Sets the defaults, including the default country of the organization.
        ''' </summary>
        Public Overrides Sub SetDefaults()

            ' Base defaults are applied first, so the country assigned below replaces whatever the
            ' base set.
            MyBase.SetDefaults()

            ' The country goes through CountryCode's setter, which also fills the description and
            ' reformats the address.
            CountryCode = CountryCode.List(DefaultCountry).ToCodeObject()

        End Sub
        ''' <summary>
        ''' The detail-part setters (attention line, company name, job title, mail stop, personal
        ''' line) rebuild the formatted detail after storing.
        ''' </summary>
        Public Overrides Property AttentionLine() As String
            Get
                Return MyBase.AttentionLine
            End Get
            Set(ByVal Value As String)
                MyBase.AttentionLine = Value
                FormatDetail()
            End Set
        End Property

        Public Overrides Property CompanyName() As String
            Get
                Return MyBase.CompanyName
            End Get
            Set(ByVal Value As String)
                MyBase.CompanyName = Value
                FormatDetail()
            End Set
        End Property

        Public Overrides Property CompanyMasterCustomer() As String
            Get
                Return MyBase.CompanyMasterCustomer
            End Get
            Set(ByVal Value As String)
                ' The company id is stored first, then CompanySubCustomer is reset to 0 and
                ' CompanyName cleared through their overridden setters. The sub-customer setter
                ' can fill CompanyName from CompanyInfo, and the company name setter rebuilds the
                ' detail each time.
                MyBase.CompanyMasterCustomer = Value
                'Validate company is a customer
                CompanySubCustomer = 0
                CompanyName = String.Empty

                ' Only a company of record type C supplies its label name as CompanyName; any
                ' other type leaves it empty.
                If Not CompanyInfo Is Nothing AndAlso CompanyInfo.RecordType = "C" Then
                    CompanyName = CompanyInfo.LabelName
                End If

                ' The issue condition is true when an id is set but no company is found, or when
                ' the found record is not type C; an empty id with no company gives False.
                InvalidCompanyIssue.Assert((CompanyMasterCustomer.Length <> 0 AndAlso CompanyInfo Is Nothing) OrElse _
                                           (Not CompanyInfo Is Nothing AndAlso CompanyInfo.RecordType <> "C"), _
                                           Me)

            End Set
        End Property

        Public Overrides Property CompanySubCustomer() As Integer
            Get
                Return MyBase.CompanySubCustomer
            End Get
            Set(ByVal Value As Integer)
                MyBase.CompanySubCustomer = Value
                ' Any resolved company fills CompanyName here, whatever its record type, unlike
                ' the type C check in CompanyMasterCustomer's setter.
                If Not CompanyInfo Is Nothing Then
                    CompanyName = CompanyInfo.LabelName
                End If
            End Set
        End Property

        Public Overrides Property JobTitle() As String
            Get
                Return MyBase.JobTitle
            End Get
            Set(ByVal Value As String)
                MyBase.JobTitle = Value
                FormatDetail()
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores values; the label is produced only by BuildLabelName writing
        ''' MyBase.LabelName.
        ''' </summary>
        Public Overrides Property LabelName() As String
            Get
                Return MyBase.LabelName
            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        Public Overrides Property MailStop() As String
            Get
                Return MyBase.MailStop
            End Get
            Set(ByVal Value As String)
                MyBase.MailStop = Value
                FormatDetail()
            End Set
        End Property

        Public Overrides Property PersonalLine() As String
            Get
                Return MyBase.PersonalLine
            End Get
            Set(ByVal Value As String)
                MyBase.PersonalLine = Value
                FormatDetail()
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores values; the search name is produced only by BuildSearchName writing
        ''' MyBase.SearchName.
        ''' </summary>
        Public Overrides Property SearchName() As String
            Get
                Return MyBase.SearchName
            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        ''' <summary>
        ''' Every name-part setter stores the value and then rebuilds both names, so setting first,
        ''' middle and last in turn rebuilds them three times.
        ''' </summary>
        Public Overrides Property FirstName() As String
            Get
                Return MyBase.FirstName
            End Get
            Set(ByVal Value As String)
                MyBase.FirstName = Value
                BuildLabelName()
                BuildSearchName()
            End Set
        End Property

        Public Overrides Property LastName() As String
            Get
                Return MyBase.LastName
            End Get
            Set(ByVal Value As String)
                MyBase.LastName = Value
                BuildLabelName()
                BuildSearchName()
            End Set
        End Property

        Public Overrides Property MiddleName() As String
            Get
                Return MyBase.MiddleName
            End Get
            Set(ByVal Value As String)
                MyBase.MiddleName = Value
                BuildLabelName()
                BuildSearchName()
            End Set
        End Property

        Public Overrides Property NamePrefix() As ICode
            Get

                Return MyBase.NamePrefix
            End Get
            Set(ByVal Value As ICode)
                MyBase.NamePrefix = Value
                BuildLabelName()
                BuildSearchName()
            End Set
        End Property

        Public Overrides Property NameSuffix() As ICode
            Get

                Return MyBase.NameSuffix
            End Get
            Set(ByVal Value As ICode)
                MyBase.NameSuffix = Value
                BuildLabelName()
                BuildSearchName()
            End Set
        End Property

        Public Overrides Property NameCredentials() As String
            Get
                Return MyBase.NameCredentials
            End Get
            Set(ByVal Value As String)
                MyBase.NameCredentials = Value
                BuildLabelName()
                BuildSearchName()
            End Set
        End Property

        Public Overrides Property RecordType() As ICode
            Get
                Return MyBase.RecordType
            End Get
            Set(ByVal Value As ICode)
                MyBase.RecordType = Value
                BuildLabelName()
                BuildSearchName()
                'Set the customer class code to the matching default for an individual or a company.
                If CALNENIX.Common.Utilities.StringsEqual(Value.Code, "I") Then
                    CustomerClassCode = CustomerClassCode.List("INDIV").ToCodeObject
                ElseIf CALNENIX.Common.Utilities.StringsEqual(Value.Code, "C") Then
                    CustomerClassCode = CustomerClassCode.List("COMPANY").ToCodeObject
                End If
            End Set
        End Property

        Public Overrides Property AllowSolicitationFlag() As Boolean
            Get
                Return MyBase.AllowSolicitationFlag
            End Get
            Set(ByVal Value As Boolean)
                'Set the Solicitation Removal Date to today when the AllowSolicitationFlag is unchecked
                If Not Value Then
                    ' The removal date is set before the flag itself is stored; checking the flag
                    ' again resets the date to Date.MinValue.
                    SolicitationRemovalDate = App.ServerDateTime.Date ' Today
                Else
                    SolicitationRemovalDate = Date.MinValue
                End If
                MyBase.AllowSolicitationFlag = Value

            End Set
        End Property

#End Region

#Region "Comp Logic"

        ''' <summary>
        ''' Holds the footnote descriptions built by DeliveryPointValidationFootnote. Once it is
        ''' non-empty it is returned as is, even if DeliveryPointValidationFootnoteCode changes
        ''' later.
        ''' </summary>
        Private _DeliveryPointValidationFootnote As String = String.Empty

        Public Overrides ReadOnly Property DeliveryPointValidationFootnote() As String
            Get

                Dim appCode As API.ApplicationInfo.IApplicationCode
                Dim appCodes As API.ApplicationInfo.IApplicationCodes

                Dim strValue As String = DeliveryPointValidationFootnoteCode
                Dim strCode As String = String.Empty

                If _DeliveryPointValidationFootnote.Length = 0 Then

                    ' A two-character code is looked up directly. Any other length is read two
                    ' characters at a time, and the description of each code found is appended
                    ' with '; ' between entries, so codes AABB with both found give the
                    ' description of AA, then '; ', then that of BB.
                    If strValue.Length = 2 Then
                        _DeliveryPointValidationFootnote = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "DPVFOOTNOTE", strValue).Description
                    Else

                        'Get the full list of application footnote codes

                        appCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "DPVFOOTNOTE")

                        'Walk through the string value from the entity
                        'table. The string will be a concatenation of
                        'footnote codes, 2 characters at a time.

                        'The end result will be a string with the footnote
                        'descriptions separated with semicolons.

                        While strValue.Length > 0

                            'Create a spacer for the next footnote description after
                            'the first one

                            If _DeliveryPointValidationFootnote.Length > 0 Then _DeliveryPointValidationFootnote &= "; "

                            ' Each pass reads the next two-character code; the separator above is
                            ' added only once something is already in the text.
                            strCode = strValue.Substring(0, 2)

                            'Use the code to locate an application code

                            appCode = appCodes.FindObject("Code", strCode)

                            If Not appCode Is Nothing Then

                                'The footnote description is appended to the string.

                                _DeliveryPointValidationFootnote &= appCode.Description

                            End If

                            'The first two characters have been processed, so the string can be chopped.
                            strValue = strValue.Substring(2)

                        End While

                    End If

                End If

                Return _DeliveryPointValidationFootnote
            End Get
        End Property


        Public Overrides Property CountryCode() As ICode
            Get
                Return MyBase.CountryCode
            End Get
            Set(ByVal Value As ICode)
                ' After storing, a non-empty code copies its description into CountryDescription
                ' through MyBase, which avoids that property's own reformat, so FormatAddress runs
                ' once here.
                MyBase.CountryCode = Value
                ' Set the country short description
                If Not Value.Code Is Nothing AndAlso Not String.Equals(Value.Code, "") Then
                    MyBase.CountryDescription = CountryCode.Description
                End If
                FormatAddress()
            End Set
        End Property
#End Region

    End Class
End Namespace
