' Holds Customer helpers for field rules, package pricing, database reads and web login setup.
' CreateSSOWebUserRecord runs a fixed chain of checks before asking the SSO login manager whether
' the user name is taken: no prior errors, no existing SSO token, an available manager, a primary
' email, then a web user id and password. It reports its decision only through CreateSSOLoginFlag
' and validation issues. CreateWebUserID, GetUserIDExt and CreateAndEncryptWebPassword build
' candidate user ids, numeric user id suffixes and passwords; random password characters are drawn
' through SecureRandomNext. The ReturnDataTableQuery overloads turn database failures into SQL
' validation issues on this customer and return Nothing instead of throwing.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region "Private Variables"

#End Region

#Region "Variables for Current Balance"
#End Region

#Region "SSO Portal Variables"

#End Region

#Region "Duplicate Check"
#End Region

#Region "Credit Card Related"
#End Region

#Region "Privites Variables Related to Search Groups"

        'Variables to hold the sql request used to update the customer contact and address information from this screen
#End Region



#Region "Variables holding Addresses for Add/Edit and delete from Communication Source ID field"
        'For comm type attribute only.
#End Region
#Region "Customer Array List"
        Private _oCustomerArrayList As New ArrayList()
#End Region

#Region "Committee Subgroup Tracking"
#End Region

#Region "WorkAddress type check"
#End Region

#Region "Sales Territory demographics flag"
#End Region


#Region "Variable to hold the field name on which duplicate check is required for customer"

#End Region

#Region "Active Committee Memberships for customer"
#End Region
#Region "Preferred Language List"

#End Region

#Region "Variable to check Unresolved Empassist activities"
#End Region

#Region "Variables used for Customer Related Documents"
#End Region

#Region "Delete Realted Documents Property"
#End Region

#Region "Commitee segmentation tracking"

        ' Using this Variable to Track the Original Comittee MasterCustomerId when a 
        ' CommitteeSubgroup committee is created or deleted..
#End Region

#Region "Flag check for Company respctively"

#End Region

#Region "UnSubscribed Options Collection for Customer"
#End Region

#Region "Old Option Type"
#End Region

#Region "Matching gift"
#End Region

#Region "Variables to cache receipt bo"

#End Region


#Region "Spnsorship segmentation tracking"
#End Region

#Region "Variables for Transaction processing"
#End Region

#Region "Used By Activity Dialoguebox"
#End Region

#Region "Used For Customer Duplicate Check"
#End Region

#Region " Used by NonMRM Activities"
#End Region

#Region "Constituent Roles"
#End Region

#Region "Family Members"
#End Region

        'for Updating Involvement event desc.

#Region "Constructor/Destructor"
        ''' <summary>
        ''' Hands the schema straight to the generated base class; nothing else is set up here.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region


#Region "Properties"
        'Return the "MCI|SCI" format to use as the key in the ValidationIssues collection for SSO issues
        Private ReadOnly Property KeyForValidationIssue() As String
            Get
                ' Yields, for example, "000123|0" for MasterCustomerId "000123" and SubCustomerId
                ' 0. This is the same MCI|SCI shape that CreateSSOWebUserRecord builds into
                ' strKey.
                Return MasterCustomerId & "|" & SubCustomerId.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Maps the one-letter RecordType to the enum after upper-casing, so "c" and "C" both give
        ''' Company; any other code, including an empty one, gives Unknown.
        ''' </summary>
        Private ReadOnly Property InternalRecordType() As InternalRecordTypeEnum
            Get
                Dim result As InternalRecordTypeEnum
                Select Case RecordType.ToUpper
                    Case "I"
                        result = InternalRecordTypeEnum.Individual
                    Case "C"
                        result = InternalRecordTypeEnum.Company
                    Case "T"
                        result = InternalRecordTypeEnum.Committee
                    Case "S"
                        result = InternalRecordTypeEnum.Subgroup
                    Case Else
                        result = InternalRecordTypeEnum.Unknown
                End Select
                Return result
            End Get
        End Property

#End Region

#Region "Private and Friend Methods"
        ''' <summary>
        ''' If CustomerList.ListCode is blank, allow the Prospect SourceCode to be editable and blank;
        ''' else, make it required.
        ''' </summary>
        ''' <remarks>only require the Prospect SourceCode if the CustomerList.ListCode is not empty.</remarks>
        Private Sub SetOriginalSourceCodeReadOnly()
            ' The field is locked only when a list code is present and the value loaded from
            ' storage, not the current edit, was already non-empty. With ListCode "ABC" and a
            ' blank original source code it stays editable so it can be filled in. Without a list
            ' code it is never locked here.
            Me.ReadOnly("OriginalSourceCode") = _
                Not String.IsNullOrEmpty(ListCode) AndAlso Not String.IsNullOrEmpty(CStr(GetOriginalPropertyValue("OriginalSourceCode")))
        End Sub

        ''' <summary>
        ''' The fields that should be readonly
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReadOnlyFields()
            ' if the status is duplicated or INACTIVE and HOUSEHOLD CLASS, then make the status code and name/credentials readonly
            Me.ReadOnly("CustomerStatusCode") = ( _
                StringsEqual(Me.CustomerStatusCodeString, "DUPL") OrElse _
                (StringsEqual(Me.CustomerStatusCodeString, "INACTIVE") AndAlso StringsEqual(Me.CustomerClassCodeString, "HOUSEHOLD")) _
            )

            ' Always locked, whatever the status; this method never makes NameCredentialsDesc
            ' editable.
            Me.ReadOnly("NameCredentialsDesc") = True
        End Sub

#Region "Salutation required flag change function"
        Private Sub SalutationRequiredForIndividual()
            ' The comparison is exact, so only an uppercase "I" makes both salutations required.
            ' Every other record type, including a lowercase "i", clears the requirement.
            If Me.RecordType = "I" Then
                Me.Required("FormalSalutation") = True
                Me.Required("InformalSalutation") = True
            Else
                Me.Required("FormalSalutation") = False
                Me.Required("InformalSalutation") = False
            End If
        End Sub
#End Region
        ''' <summary>
        ''' Loads appearance rows for this customer only. Fill runs the query at once, so the
        ''' returned list is already populated. The TableName filter switches between ABSTRACT and
        ''' PRODUCT_ABSTRACT depending on whether the ABS subsystem is licensed.
        ''' </summary>
        Private Function GetCustomerAppearanceViewListWithFilter() As ICustomerAppearanceViewList
            Dim oCustomerAppearanceViewList As ICustomerAppearanceViewList = _
              CType(GetCollection(NamespaceEnum.CustomerInfo, "CustomerAppearanceViewList"), ICustomerAppearanceViewList)

            With oCustomerAppearanceViewList
                .Filter.Add("MasterCustomerId", QueryOperatorEnum.Equal, Me.MasterCustomerId)
                ' SubCustomerId is numeric on the customer but is matched as text in the filter.
                .Filter.Add("SubCustomerId", QueryOperatorEnum.Equal, Me.SubCustomerId.ToString())
                If (IsAbstractSystemAvailable()) Then
                    .Filter.Add("TableName", QueryOperatorEnum.Equal, "ABSTRACT")
                Else
                    .Filter.Add("TableName", QueryOperatorEnum.Equal, "PRODUCT_ABSTRACT")
                End If

                .Fill()
            End With
            Return oCustomerAppearanceViewList
        End Function

        Private Function IsAbstractSystemAvailable() As Boolean
            ' The ABS subsystem counts as available unless StringInArr matches its license key
            ' against "" or "NO".
            Dim strABSKey As String = CachedApplicationData.ApplicationDataCache.SubSystem("ABS").LicenseKey
            If Not (StringInArr(strABSKey, "", "NO")) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Prices a package as the sum of its component prices for this customer. Rate structures
        ''' come from the order defaults for the customer and the bill-to customer, in the order
        ''' returned. Each component keeps the first price found, because the SortedList already
        ''' holds its ProductId and later structures are skipped. Returns -1 when any component is
        ''' left unpriced.
        ''' </summary>
        Public Overrides Function GetPackagePrice(ByVal oProduct As CALNENIX.API.ProductInfo.IProduct, ByVal Currency As String, ByVal IsForWeb As Boolean) As Decimal
            Dim counter As Integer, _
                 oProductPricing As CALNENIX.API.ProductInfo.IProductPricing = Nothing, _
                 oProductComponent As CALNENIX.API.ProductInfo.IProductComponent
            Dim alstComponentRateStructure As System.Collections.SortedList = Nothing
            Dim arPackageCode As System.Collections.ArrayList
            Dim defaultObject As CALNENIX.API.Base.OrderInfo.OrderDefaultStructure
            Dim oRateStructure As CALNENIX.API.ProductInfo.IRateStructure
            Dim ProductPackageTotalPrice As Decimal = 0
            defaultObject = New OrderInfo.OrderDefaultStructure()
            Dim oRateStructures As API.ProductInfo.IRateStructures = CachedApplicationData.ApplicationDataCache.RateStructures(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
            arPackageCode = defaultObject.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me.MasterCustomerId, Me.SubCustomerId, Me.BillToCustomer.MasterCustomerId, Me.BillToCustomer.SubCustomerId)
            alstComponentRateStructure = New System.Collections.SortedList
            For counter = 0 To arPackageCode.Count - 1
                ' The outer loop walks rate structures and the inner loop walks components.
                ' Example: components A and B, structures R1 then R2. A is priced at 100 under R1,
                ' and B only under R2 at 50. A is recorded on the R1 pass and B on the R2 pass,
                ' for a total of 150.
                oRateStructure = oRateStructures.FindObject("RateStructure", arPackageCode(counter).ToString())
                For Each oProductComponent In oProduct.Components
                    If (oProductComponent.RateMethodCodeString = "SPECIFIC") Then
                        ' SPECIFIC components are priced by their own rate structure and rate
                        ' code, not the outer one, so the same price is looked up on every pass.
                        ' The Contains check keeps that price from being added twice. All lookups
                        ' use the server date.
                        oProductPricing = oProductComponent.ComponentProduct.PricingList.GetPrice(oProductComponent.RateStructureString, oProductComponent.RateCodeString, Global.App.ServerDateTime.Date, Currency, IsForWeb)
                        If (Not oProductPricing Is Nothing AndAlso Not alstComponentRateStructure.Contains(oProductComponent.ComponentProduct.ProductId)) Then
                            alstComponentRateStructure.Add(oProductComponent.ComponentProduct.ProductId, oRateStructure.RateStructure)
                            ProductPackageTotalPrice += oProductPricing.Price
                        End If
                    Else
                        oProductPricing = oProductComponent.ComponentProduct.PricingList.GetPrice(oRateStructure.RateStructure, Global.App.ServerDateTime.Date, Currency, IsForWeb)

                        If (Not oProductPricing Is Nothing AndAlso Not alstComponentRateStructure.Contains(oProductComponent.ComponentProduct.ProductId)) Then
                            alstComponentRateStructure.Add(oProductComponent.ComponentProduct.ProductId, oRateStructure.RateStructure)
                            ProductPackageTotalPrice += oProductPricing.Price
                        End If
                    End If

                Next
            Next

            ' Percentage discount: a total of 150 with PackageDiscountPct 10 becomes 150 * 0.9 =
            ' 135.
            If (oProduct.PackageDiscountPct > 0) Then
                ProductPackageTotalPrice = ProductPackageTotalPrice * (1 - (oProduct.PackageDiscountPct / 100))
            End If

            ' if no component has a price, or not every component has one, there is no package price
            If (alstComponentRateStructure.Count <> oProduct.Components.Count) OrElse alstComponentRateStructure.Count = 0 Then
                ' The -1 marker replaces any discounted total. It also results when the customer
                ' has no rate structures at all, since nothing gets recorded.
                ProductPackageTotalPrice = -1
            End If

            Return ProductPackageTotalPrice
        End Function
#Region "Standard Data Query"
        ''' <summary>
        ''' Runs the select through Global.App.GetData and unpacks the result set. On any exception,
        ''' the message is tagged with the method and runtime type name and added as a SQL
        ''' validation issue, and Nothing is returned. Callers must therefore check for Nothing, as
        ''' GetUserIDExt does.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SelectRequest) As DataSet
            Dim oResultSet As CALNENIX.Interfaces.IResultSet = Nothing
            Dim dsTemp As DataSet = Nothing
            Try
                oResultSet = Global.App.GetData(pSelectRequest)
                dsTemp = oResultSet.Unpack()
            Catch ex As Exception
                ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType().ToString))
            Finally
                If Not pSelectRequest Is Nothing Then
                    pSelectRequest = Nothing
                End If
            End Try
            Return dsTemp
        End Function

        ''' <summary>
        ''' Same as the SelectRequest overload but takes a SimpleRequest; errors are reported the
        ''' same way and also yield Nothing.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet
            Dim oResultSet As CALNENIX.Interfaces.IResultSet = Nothing
            Dim dsTemp As DataSet = Nothing
            Try
                oResultSet = Global.App.GetData(pSelectRequest)
                dsTemp = oResultSet.Unpack()
            Catch ex As Exception
                ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType().ToString))
            Finally
                If Not pSelectRequest Is Nothing Then
                    pSelectRequest = Nothing
                End If
            End Try
            Return dsTemp
        End Function
#End Region

#End Region

#Region "SSO Portal Related Functions"
        ''' <summary>
        ''' Start the process of creating the SSO login for the web customer record
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub CreateSSOWebUserRecord()

            ' Decides whether an SSO login should be created and records the answer in
            ' CreateSSOLoginFlag; it does not create the login itself. Checks run in order:
            ' existing errors, an existing token, an available login manager, the primary email,
            ' then web credentials. Only when all pass is the manager asked whether WebUserID is
            ' taken.
            Dim strKey As String
            Dim existingMCISCI As String
            Dim existsMCISCI As SSOUserNameExistsResponse
            Dim oEmailCommunicationObj As ICustomerCommunication = Nothing
            Dim EmailAddress As String = String.Empty

            Dim validationLogMsg As String = String.Empty

            strKey = ""
            existingMCISCI = String.Empty

            ' Reset first so every early exit below leaves the flag False, except the
            ' existing-token case, which sets it True.
            Me.CreateSSOLoginFlag = False

            'Return if error in the UI
            If ValidationIssues.ErrorCount > 0 Then Exit Sub

            'Return if the customer already has a SSO login
            If Me.SSOCustomerToken.Length > 0 Then
                Me.CreateSSOLoginFlag = True
                Exit Sub
            End If
            'Return if the SSO Login manager could not be instantiated (sso relatd dictates not performed)
            If GetSSOLoginManager() Is Nothing Then
                Exit Sub  'no SSO Login needs to be created

            End If

            ' The "MCI|SCI" key passed to the login manager, for example "000123|0".
            strKey = String.Concat(Me.MasterCustomerId, "|", Me.SubCustomerId)

            oEmailCommunicationObj = Me.PrimaryEmailRecord

            If oEmailCommunicationObj Is Nothing OrElse oEmailCommunicationObj.FormattedPhoneAddress = "" Then
                ' Only web registrations treat a missing email as an error; for other saves the
                ' method quietly leaves the flag False.
                If Me.WebCustomerRegistrationFlag Then
                    validationLogMsg = "Primary Email is not exists." & vbCrLf
                Else
                    Exit Sub
                End If
            Else
                EmailAddress = oEmailCommunicationObj.FormattedPhoneAddress
            End If

            If String.IsNullOrEmpty(Me.WebUserID) OrElse String.IsNullOrEmpty(Me.WebPassword) Then
                validationLogMsg &= "Either UserId or Password is null." & vbCrLf
            End If

            ' Adds one error carrying all collected messages, for example both the email line and
            ' the credential line. With no message nothing is added and the lookup proceeds.
            SSOValidationIssue.Assert(Not String.IsNullOrEmpty(validationLogMsg), Me, validationLogMsg, IssueSeverityEnum.Error)

            If (String.IsNullOrEmpty(validationLogMsg)) Then

                ' Passes the new WebUserID, the customer key, existingMCISCI and the base class's
                ' WebUserID. existingMCISCI starts empty and becomes the error text if the name is
                ' taken during web registration.
                existsMCISCI = GetSSOLoginManager().DoesSSOUserNameExists(Me.WebUserID, strKey, existingMCISCI, MyBase.WebUserID)

                ' When the name exists outside web registration, no issue is raised and the flag
                ' stays False. Any response other than Exists or ExistsNot also leaves it False.
                If existsMCISCI = SSOUserNameExistsResponse.Exists Then
                    If Me.WebCustomerRegistrationFlag Then
                        SSOValidationIssue.Assert(True, Me, existingMCISCI, IssueSeverityEnum.Error)
                        Exit Sub

                    End If
                ElseIf existsMCISCI = SSOUserNameExistsResponse.ExistsNot Then
                    Me.CreateSSOLoginFlag = True
                End If
            End If

        End Sub

        ' returns a cryptographically strong random number in the range minValue to maxValue - 1
        Private Shared Function SecureRandomNext(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
            ' Uses rejection sampling: values at or above limit are drawn again, so every result
            ' in the range is equally likely. For a range of 25, UInteger.MaxValue Mod 25 is 20,
            ' so limit is 4294967275, exactly 25 × 171798691. Each remainder 0–24 then covers the
            ' same number of accepted values. An empty or inverted range returns minValue without
            ' drawing.
            If maxValue <= minValue Then Return minValue
            Dim range As UInteger = CUInt(maxValue - minValue)
            Dim limit As UInteger = UInteger.MaxValue - (UInteger.MaxValue Mod range)
            Dim buffer(3) As Byte
            Dim value As UInteger
            Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                Do
                    rng.GetBytes(buffer)
                    value = BitConverter.ToUInt32(buffer, 0)
                Loop While value >= limit
            End Using
            Return minValue + CInt(value Mod range)
        End Function

        ''' <summary>
        ''' Builds three characters in a fixed order, an uppercase letter, a digit and a lowercase
        ''' letter, for example "K7m". This gives every generated password one character of each
        ''' class.
        ''' </summary>
        Private Function RandomStringOfUpperLowerNumber() As String


            Dim upperCaseChars() As Char = New Char() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "O", "P", "Q", "R", "S", _
                                                        "T", "U", "V", "W", "X", "Y", "Z"}

            Dim finalstr As New System.Text.StringBuilder
            finalstr.Append(upperCaseChars(SecureRandomNext(0, upperCaseChars.Length)))

            ' Draws a digit from 0 to 9.
            finalstr.Append(SecureRandomNext(0, 10).ToString)
            finalstr.Append(upperCaseChars(SecureRandomNext(0, upperCaseChars.Length)).ToString.ToLower)

            Return finalstr.ToString


        End Function

        ''' <summary>
        ''' Builds a 10-character password. Up to six characters of the last name come first, and
        ''' random table characters fill the rest of those six places. Then comes the
        ''' three-character tail, plus one "$". With LastName "" (the only way
        ''' CreateAndEncryptWebPassword calls it): 6 random characters + 3 = 9, then "$" makes 10.
        ''' With "Smith": 5 letters + 1 random + 3 + "$" = 10. A 7-letter name keeps its first six
        ''' letters, + 3 + "$" = 10.
        ''' </summary>
        Private Function GenerateRandomPassword(Optional ByVal LastName As String = "") As String

            ' Mixes letters and digits; each digit appears many times, so digits are drawn more
            ' often than any single letter.
            Dim upperCaseChars() As Char = New Char() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "L", "M", "O", "P", "Q", "R", "S", _
                                                        "T", "U", "V", "W", "X", "Y", "Z", "a", "b", "c", "d", "e", "f", "g", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "h", "i", "j", "k", "l", "m", "o", "p", "q", "r", "s", _
                                                        "t", "u", "v", "w", "x", "y", "z", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "L", "M", "O", "P", "Q", "R", "S", _
                                                        "T", "U", "V", "W", "X", "Y", "Z", "a", "b", "c", "d", "e", "f", "g", "1", "2"}

            Dim finalstr As New System.Text.StringBuilder
            Dim CharSize As Integer
            Dim no As Integer
            Dim randBuild As String
            Dim partOne As String = ""
            Dim partTwo As String = ""
            Dim PwdPos As Integer
            'Caluculate Random String
            CharSize = 6
            If LastName.Length > 0 Then
                If LastName.Length < 6 Then
                    CharSize = 6 - LastName.Length
                Else
                    CharSize = 0
                End If
            End If

            For no = 0 To CharSize - 1
                finalstr.Append(upperCaseChars(SecureRandomNext(0, upperCaseChars.Length)))
            Next

            If LastName.Length > 6 Then
                partOne = LastName.Substring(0, 6)
            Else
                partOne = LastName
            End If
            randBuild = finalstr.ToString + RandomStringOfUpperLowerNumber()

            ' The maxValue of randBuild.Length - 1 is exclusive, so PwdPos ranges from 0 to Length
            ' - 2. "$" is never placed at the end, and at least two characters follow it. For 9
            ' characters, PwdPos is 0–7.
            PwdPos = SecureRandomNext(0, randBuild.Length - 1)
            'add a "$" character at the random position
            randBuild = randBuild.Insert(PwdPos, "$")

            partTwo = partOne + randBuild

            Return partTwo

        End Function

        Public Function CreateAndEncryptWebPassword(ByVal webPasswordGeneration As String) As String
            Dim sHashedPwd As String = ""
            ' The comparison is case-sensitive, so only "RANDOM" generates a password. Any other
            ' setting returns the trimmed last name with quotes and commas removed, so "O'Hara"
            ' becomes "OHara".
            If webPasswordGeneration = "RANDOM" Then
                sHashedPwd = GenerateRandomPassword()
            Else
                sHashedPwd = RemoveSingleQuotesSpacesAndCommasFromString(LastName)
            End If
            Return sHashedPwd
        End Function

        ''' <summary>
        ''' Builds a candidate user id from the configured format. CUSTOMER_EMAIL_ADDRESS keeps the
        ''' address but doubles single quotes. CUSTOMER_NAME gives an individual the first initial
        ''' plus the cleaned last name, so "Ann" and "O'Hara" give "AOHara". Any other format gives
        ''' the cleaned MasterCustomerId followed by SubCustomerId, so "000123" and 0 give
        ''' "0001230". Uniqueness is not checked here.
        ''' </summary>
        Public Overrides Function CreateWebUserID(ByVal webUserIDFormat As String, ByVal eMailAddr As String) As String
            Dim name As String = ""
            Dim fname As String = ""
            Dim lname As String = ""
            Dim blnNameExists As Boolean = False

            If webUserIDFormat = "CUSTOMER_EMAIL_ADDRESS" Then
                If Not String.IsNullOrEmpty(eMailAddr) AndAlso (eMailAddr.IndexOf("'") >= 0) Then
                    name = eMailAddr.Replace("'", "''")
                Else
                    name = eMailAddr
                End If
            ElseIf webUserIDFormat = "CUSTOMER_NAME" Then
                If LastName.Length > 0 Then
                    lname = RemoveSingleQuotesSpacesAndCommasFromString(LastName)
                End If

                If FirstName.Length > 0 Then
                    fname = RemoveSingleQuotesSpacesAndCommasFromString(FirstName)
                End If

                ' Non-individuals, and individuals without a first name, get only the cleaned last
                ' name, which can be empty.
                If (Me.RecordType = "I") AndAlso (fname.Length > 0) Then
                    name = fname.Substring(0, 1) + lname
                Else
                    name = lname
                End If

            Else
                name = RemoveSingleQuotesSpacesAndCommasFromString(MasterCustomerId) & SubCustomerId.ToString
            End If

            Return name

        End Function

        'Check the user Id extension and add the value
        Private Function GetUserIDExt(ByVal userID As String) As String
            ' Finds the next numeric suffix for a user id in WEB_USER. It matches rows starting
            ' with userID whose remainder, after userID is replaced by '0', is numeric, and
            ' returns the maximum of that value plus one as text. Example: "user" and "user1"
            ' become "0" and "01", giving 2. With no match, isnull yields 0 and the result is "1".
            ' Returns an empty string if the query fails.
            Dim strUserID As String = ""
            Dim customerList As DataSet
            ' Single quotes are doubled so the id can sit inside the quoted SQL literals below;
            ' Nothing is treated as "".
            Dim safeUserID As String = If(userID, "").Replace("'", "''")
            Dim oSelectRequest As New CALNENIX.DataAccess.SelectRequest()
            With oSelectRequest
                .AddTable("WEB_USER")
                .AddColumn("isnull(max(replace(user_id,  '" & safeUserID & "', '0' )),0) + 1")
                .AddCondition("user_id like '" & safeUserID & "%'")
                .AddCondition("isnumeric(replace(user_id, '" & safeUserID & "', '0' )) = 1 ")
            End With
            customerList = ReturnDataTableQuery(oSelectRequest)

            If Not customerList Is Nothing AndAlso Not customerList.Tables.Count = 0 AndAlso Not customerList.Tables(0).Rows.Count = 0 Then
                strUserID = CType(customerList.Tables(0).Rows(0).Item(0), String)
            End If
            Return strUserID
        End Function

        ''' <summary>
        ''' Only leading and trailing whitespace is trimmed, so inner spaces stay, while every
        ''' single quote and comma is removed. Because Nothing equals "" in this comparison, both
        ''' are returned unchanged.
        ''' </summary>
        Private Function RemoveSingleQuotesSpacesAndCommasFromString(ByVal strInput As String) As String

            ' Trims the input and removes any single quotes and commas.
            If strInput <> "" Then
                strInput = strInput.Trim()
                strInput = strInput.Replace("'", "")
                strInput = strInput.Replace(",", "")
            End If
            Return strInput

        End Function

        ''' <summary>
        ''' True when the text holds only CRLF pairs, tabs, spaces, &amp;nbsp; and paragraph tags,
        ''' compared after lowercasing, so "&lt;P&gt;&amp;nbsp;&lt;/P&gt;" counts as empty. Other
        ''' tags such as &lt;br&gt; count as content.
        ''' </summary>
        Private Function IsEmptyHTML(txtHTML As String) As Boolean
            Return txtHTML.Trim().ToLower().
                Replace(vbCrLf, "").
                Replace(vbTab, "").
                Replace(" ", "").
                Replace("&nbsp;", "").
                Replace("<p>", "").
                Replace("</p>", "").
                Length = 0
        End Function
#End Region
    End Class
End Namespace
