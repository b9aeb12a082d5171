' Turns one customer object, handed to the constructor, into the values a customer header display
' binds to: identifiers, names, job title, address, communication records, household details,
' donor and role icons, and duplicate-merge links. Most properties read through the stored
' customer each time they are read. A few go further: they query the database, read application
' runtime parameters, read a screen-name placeholder, or call a role web service. The role-icon
' HTML joins role IDs from that service, the cached role definitions and the fund-raising donor
' icon into one string, which is kept once it is non-empty. The communication properties pass
' their record through one shared filter that hides inactive records.
#Region "Namespaces"
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common.Utilities
#End Region
Namespace CustomerInfo

#Region "Customer Header Helper"
    ''' <summary>
    ''' Where Customer is a client object.
    ''' This is mainly directed at customer controls that take a customer object as a parameter, signifying
    ''' that the customer controls will display minor columns of information based on the client CUS360 call.
    ''' This is the helper class
    ''' </summary>
    <Serializable(), _
    Bindable(True), _
    ListBindable(True), _
    ToolboxItem(False)> _
    Public Class CustomerHeaderHelper
        Implements System.ComponentModel.INotifyPropertyChanged
        Implements ICustomerHeaderHelper

#Region "Events"
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Protected fields"
        Private _CustomerObject As ICustomer
        Private _FillHouseholdDetailFlag As Boolean
#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Gets the application images path ie. \HTMLPages path 
        ''' considering application base directory.
        ''' </summary>
        ''' <value>Application image URL </value>
        ''' <returns>The application images path of the application. </returns>
        ReadOnly Property HeaderResourcesPath() As String Implements ICustomerHeaderHelper.HeaderResourcesPath
            Get
                ' The result is a file-system folder, not a URL. With a base directory of C:\App\
                ' it yields C:\App\HTMLPages. The donor icon markup later appends a backslash and
                ' a file name to it.
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HTMLPages")

            End Get
        End Property

        ''' <summary>
        ''' Customer Detail display constituent image flag 
        ''' </summary>
        ''' <value>DisplayImage or DoNotDisplayImage</value>
        ReadOnly Property DisplayConstituentImage() As String Implements ICustomerHeaderHelper.DisplayConstituentImage
            Get
                ' The property returns one of two token strings rather than a Boolean, so a bound
                ' view can switch on the text.
                If App.ApplicationRuntimeParameters.UseConstituentImages Then
                    Return "DisplayImage"
                End If
                Return "DoNotDisplayImage"
            End Get
        End Property
        ''' <summary>
        ''' This parameter is used to mask the value of the top navigation bar 
        ''' </summary>
        ReadOnly Property HeaderMastCustSubCustID() As String Implements ICustomerHeaderHelper.HeaderMastCustSubCustID
            Get
                ' A sub-customer ID above zero is appended with at least three digits. Master
                ' 000123 with sub 5 gives "000123-005", and sub 1234 gives "000123-1234". Sub 0 or
                ' a negative sub returns the master ID alone.
                If _CustomerObject.SubCustomerId > 0 Then
                    Return _CustomerObject.MasterCustomerId & "-" & String.Format("{0:000}", _CustomerObject.SubCustomerId)
                Else
                    Return _CustomerObject.MasterCustomerId
                End If
            End Get
        End Property

        ''' <summary>
        ''' Get the number of relationships 
        ''' </summary>
        ReadOnly Property RelationshipCount() As Integer Implements ICustomerHeaderHelper.RelationshipCount
            Get
                Dim nRelationshipCount As Integer = 0
                ' Builds a COUNT over CUS_RELATIONSHIP for this master/sub customer. Only rows
                ' already begun by the server's date are counted, and only if they have no end
                ' date or end on or after that date. The query runs on every read; nothing is
                ' cached.
                Dim oRequest As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("CUS_RELATIONSHIP")

                With oRequest
                    .Tables.Add("CUS_RELATIONSHIP")
                    'get relationship by master cust+sub cust+begin date active.....sub query to get relationship count
                    .Tables("CUS_RELATIONSHIP").AggregateExpressions.Add(New SqlObjects.AggregrateCountExpression("CUS_RELATIONSHIP", "MASTER_CUSTOMER_ID"))

                    ' Master and sub IDs are read from the stored customer, so the count always
                    ' follows the customer passed to the constructor.
                    .Parameters.Add(New SqlObjects.ParameterItem("CUS_RELATIONSHIP", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", _CustomerObject.MasterCustomerId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo))
                    .Parameters.Add(New SqlObjects.ParameterItem("CUS_RELATIONSHIP", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", _CustomerObject.SubCustomerId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo))
                    'use server date , not client date for comparisons
                    .Parameters.Add(New SqlObjects.ParameterItem("CUS_RELATIONSHIP", "BEGIN_DATE", "BEGIN_DATE", CALNENIX.Common.Functions.InvariantDateFormat(App.ServerDateTime.Date), ParameterDirection.Input, SqlObjects.QueryOperatorType.LessThanOrEqualTo))
                    ' END_DATE is added twice under the distinct names END_DATE1 and END_DATE2.
                    ' This lets the next lines find each condition by name and set its grouping.
                    .Parameters.Add(New SqlObjects.ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE1", "NULL", ParameterDirection.Input, SqlObjects.QueryOperatorType.IsNull))
                    .Parameters.Add(New SqlObjects.ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE2", CALNENIX.Common.Functions.InvariantDateFormat(App.ServerDateTime.Date), ParameterDirection.Input, SqlObjects.QueryOperatorType.GreaterThanOrEqualTo))
                    ' The opening parenthesis on END_DATE1, the Or on END_DATE2 and the closing
                    ' parenthesis on END_DATE2 turn the two end-date tests into one bracketed "IS
                    ' NULL OR >= today" condition. Without them, the Or would bind against the
                    ' other conditions.
                    CType(.Parameters("END_DATE1"), SqlObjects.ParameterItem).ParentheseOpen = True
                    CType(.Parameters("END_DATE2"), SqlObjects.ParameterItem).ConjunctionType = SqlObjects.ConjunctionType.Or
                    CType(.Parameters("END_DATE2"), SqlObjects.ParameterItem).ParentheseClose = True

                End With
                Dim oResult As SqlObjects.IQueryResult = App.Execute(oRequest)
                ' A failed query, a missing DataSet, or a result with no tables or rows leaves the
                ' count at 0 instead of throwing.
                If oResult.Success AndAlso Not oResult.DataSet Is Nothing AndAlso oResult.DataSet.Tables.Count > 0 _
                    AndAlso oResult.DataSet.Tables(0).Rows.Count > 0 Then
                    ' The aggregate puts the count in the first column of the first row. CType
                    ' converts it to Integer.
                    nRelationshipCount = CType(oResult.DataSet.Tables(0).Rows(0)(0), Integer)
                End If

                Return nRelationshipCount
            End Get
        End Property

        ReadOnly Property JobTitleForHeader() As String Implements ICustomerHeaderHelper.JobTitleForHeader
            Get
                Dim JobTitle As String = String.Empty
                'This value is to be displayed only for an Individual Customer. 
                'So if the record type is not an I, ‘JobTitleForHeader’ will be set to an empty string.
                'For an individual customer, display the job title if it exists; if it doesn’t exist, use the job function.
                If StringsEqual(_CustomerObject.RecordType, "I") Then
                    If Not String.IsNullOrEmpty(_CustomerObject.PrimaryJobTitle) Then
                        JobTitle = _CustomerObject.PrimaryJobTitle
                    Else
                        ' With no primary job title, the job function code's description is used
                        ' instead. It may itself be empty, which the next check handles.
                        JobTitle = _CustomerObject.JobFunctionCode.Description
                    End If
                    'If an empty value has been set to jobtitle (which is the case if the job title and the job function don’t exist), and the primary employer also doesn’t exist, don’t add the “,”.
                    If Not String.IsNullOrEmpty(JobTitle) AndAlso _CustomerObject.PrimaryEmployer IsNot Nothing Then
                        ' The separator goes on only when there is both some title text and a
                        ' primary employer. For example, title "Director" with an employer gives
                        ' "Director , ", and the employer text follows it in the header.
                        JobTitle &= " , "
                    End If

                End If
                Return JobTitle
            End Get
        End Property


        ReadOnly Property PrimaryContactCustomerForCompany() As IBusinessObject Implements ICustomerHeaderHelper.PrimaryContactCustomerForCompany
            Get
                Dim nPrimaryRelationshipObj As ICustomerRelationship = Nothing ' Default to Nothing in the case a qualifying relationship is not found
                Dim NonPrimaryRelatedCustomer As ICustomer = Nothing
                Dim FoundPrimaryRelationship As Boolean = False
                Dim rRelationship As ICustomerRelationship
                Dim oRelCust As ICustomer = Nothing

                ' Only company records (type "C") are searched. For any other record type, and
                ' when no relationship qualifies, the getter ends without a Return and so yields
                ' Nothing.
                If StringsEqual(_CustomerObject.RecordType, "C") Then
                    If _CustomerObject.Relationships.Count > 0 Then
                        ' Look for at least a Contact relationship within its BeginDate and active EndDate.
                        For Each rRelationship In _CustomerObject.Relationships
                            ' The relationship type is upper-cased before comparison, so "Contact"
                            ' and "contact" also match.
                            If StringsEqual(rRelationship.RelationshipTypeString.ToUpper, "CONTACT") Then

                                If rRelationship.PrimaryContactFlag Then
                                    ' Effectivebegin date <= date =< active end date
                                    ' eff begin date cannot be greater than (date) Or null (active)
                                    'eff end date cannot be lesser than (date) OK

                                    If rRelationship.BeginDate <= App.ServerDateTime.Date Then
                                        ' An EndDate equal to Nothing counts as open-ended. If
                                        ' today is the 10th, an end date of the 10th still
                                        ' qualifies, while the 9th does not.
                                        If rRelationship.EndDate <> Nothing Then
                                            If rRelationship.EndDate < App.ServerDateTime.Date Then
                                                ' Expired primary contacts are skipped, and the
                                                ' search moves on to the next relationship.
                                                Continue For
                                            End If
                                        End If
                                        ' The first relationship that is a contact, has the
                                        ' primary flag, has begun and has not ended wins. With
                                        ' several matches, the order of the Relationships
                                        ' collection decides which one is returned.
                                        Return rRelationship
                                    End If
                                End If
                            End If

                        Next

                    End If
                End If
            End Get
        End Property

        ReadOnly Property ImageId() As Long Implements ICustomerHeaderHelper.ImageId
            Get
                Return _CustomerObject.ImageId
            End Get
        End Property

        ReadOnly Property CustomerStatusCode() As Code Implements ICustomerHeaderHelper.CustomerStatusCode
            Get
                Return CType(_CustomerObject.CustomerStatusCode, Code)
            End Get
        End Property

        ReadOnly Property ApplicationImagesURL() As String Implements ICustomerHeaderHelper.ApplicationImagesURL
            Get
                Return App.ApplicationRuntimeParameters.ApplicationImagesURL
            End Get
        End Property

        ReadOnly Property ApplicationRoleIconImagesURL() As String Implements ICustomerHeaderHelper.ApplicationRoleIconImagesURL
            Get
                Return App.ApplicationRuntimeParameters.ApplicationRoleIconImagesURL
            End Get
        End Property

        ReadOnly Property IsNickNameSameAsFirstName() As Boolean Implements ICustomerHeaderHelper.IsNickNameSameAsFirstName
            Get
                ' Both names are lower-cased before comparing, so "Bob" and "bob" count as the
                ' same.
                Return StringsEqual(_CustomerObject.Nickname.ToLower, _CustomerObject.FirstName.ToLower)
            End Get
        End Property

        ReadOnly Property LabelName() As String Implements ICustomerHeaderHelper.LabelName
            Get
                Return _CustomerObject.LabelName
            End Get
        End Property

        ReadOnly Property Nickname() As String Implements ICustomerHeaderHelper.Nickname
            Get
                Return _CustomerObject.Nickname
            End Get
        End Property

        ReadOnly Property MasterCustomerId() As String Implements ICustomerHeaderHelper.MasterCustomerId
            Get
                Return _CustomerObject.MasterCustomerId
            End Get
        End Property

        ReadOnly Property SubCustomerId() As Integer Implements ICustomerHeaderHelper.SubCustomerId
            Get
                Return _CustomerObject.SubCustomerId
            End Get
        End Property

        ReadOnly Property PrimaryEmployer() As IBusinessObject Implements ICustomerHeaderHelper.PrimaryEmployer
            Get
                Return _CustomerObject.PrimaryEmployer
            End Get
        End Property

        ReadOnly Property HeaderAddress() As IBusinessObject Implements ICustomerHeaderHelper.HeaderAddress
            Get
                ' ScreenName is upper-cased, so the donor screen matches however the placeholder
                ' is cased. That screen shows the donor's preferred address; every other screen
                ' shows the primary address.
                If StringsEqual(ScreenName, "FND_DONOR360") Then
                    Return _CustomerObject.FundRaisingDonorPreferredAddress
                Else
                    Return _CustomerObject.PrimaryAddress
                End If

            End Get
        End Property


        ReadOnly Property CustomerClassCode() As ICode Implements ICustomerHeaderHelper.CustomerClassCode
            Get
                Return _CustomerObject.CustomerClassCode
            End Get
        End Property

        ReadOnly Property GetServerTime() As String Implements ICustomerHeaderHelper.GetServerTime
            Get
                ' The server clock is used, not the client clock. It is formatted as a long time
                ' string in the current culture.
                Return App.ServerDateTime.ToLongTimeString
            End Get
        End Property
        ReadOnly Property IMSRolesIconHTML() As String Implements ICustomerHeaderHelper.IMSRolesIconHTML
            Get
                Dim sIMSRoleIDs As String = String.Empty
                Dim IMSRole As ApplicationInfo.ApplicationIMSRole
                Dim IMSRoles As ApplicationInfo.ApplicationIMSRoles
                Dim oSB As StringBuilder = New StringBuilder

                ' The built HTML is cached in _IMSRolesIconHTML for the life of this helper, so
                ' later reads skip the web service. An empty build, with no roles and no
                ' fund-raising customer, is not treated as cached, so the next read calls the
                ' service again.
                If String.IsNullOrEmpty(_IMSRolesIconHTML) Then

                    ' The service returns a comma-joined list of role IDs, or an empty string when
                    ' the SSO settings are missing or the call fails.
                    sIMSRoleIDs = GetCustomerRolesFromServer()

                    If Not String.IsNullOrEmpty(sIMSRoleIDs) Then
                        ' The ID list is resolved to role definitions through the shared
                        ' application data cache. Each definition is then rendered as one linked
                        ' icon.
                        IMSRoles = CachedApplicationData.ApplicationDataCache.ApplicationIMSRolesByIds(sIMSRoleIDs)

                        For Each IMSRole In IMSRoles
                            oSB.Append(GetRoleHTML(IMSRole))
                        Next
                    End If
                    ' The donor icon is appended after the role icons even when there are no
                    ' roles. It contributes nothing when the customer has no fund-raising record.
                    oSB.Append(GetDonorGivingImageHTML())
                    _IMSRolesIconHTML = oSB.ToString()
                    Return _IMSRolesIconHTML
                Else
                    Return _IMSRolesIconHTML
                End If


            End Get
        End Property


        ''' <summary>
        ''' Builds a linked 16x16 donor icon whose file name comes from the donor giving class. The
        ''' link opens the donor 360 view for the fund-raising record's key. Without a fund-raising
        ''' record, it returns an empty string.
        ''' </summary>
        Private Function GetDonorGivingImageHTML() As String
            Dim sImageName As String = String.Empty
            Dim sHTML As String = ""
            Dim AddCommand As String = ""
            Dim ImageHTML As String = ""
            If _CustomerObject.FundRaisingCustomer IsNot Nothing Then
                ' The class code is lower-cased so the file name matches icon files regardless of
                ' code case. An empty class falls back to "prospect".
                sImageName = _CustomerObject.FundRaisingCustomer.DonorGivingClassCodeString.ToLower
                If String.IsNullOrEmpty(sImageName) Then
                    sImageName = "prospect"
                End If
                If _CustomerObject.FundRaisingCustomer.AnonymousFlag Then
                    ' Anonymous donors get an "_a" suffix, so "prospect" becomes "prospect_a.png".
                    ' GetDonorToolTipText relies on this exact suffix to detect anonymity.
                    sImageName &= "_a"
                End If
                sImageName &= ".png"
                AddCommand = " href=""cmd://Main/OpenView?Name=FND_Donor360&Key=" & _CustomerObject.FundRaisingCustomer.UniqueKey & """"
                ImageHTML = "<img src=""" & HeaderResourcesPath & "\" & sImageName & """ width=""16"" height=""16"" />"
                ' The tooltip is derived from the finished file name, so the icon and its text
                ' always come from the same class.
                sHTML = "<a title = """ & GetDonorToolTipText(sImageName) & """" & AddCommand & " >" & ImageHTML & "</a>"
            End If
            Return sHTML
        End Function


        ''' <summary>
        ''' Expects a name built by GetDonorGivingImageHTML, ending in ".png" or "_a.png". A shorter
        ''' name would make Substring throw. For example, "prospect_a.png" becomes "prospect" plus
        ''' the "anonymous " prefix, then "Anonymous donor prospect".
        ''' </summary>
        Private Function GetDonorToolTipText(ImageName As String) As String
            Dim sTooltipText As String = String.Empty
            If ImageName.EndsWith("_a.png") Then
                sTooltipText = "anonymous "
                ' Cutting 6 characters removes "_a.png"; the Else branch cuts 4 to remove ".png".
                ImageName = ImageName.Substring(0, ImageName.Length - 6)
            Else
                ImageName = ImageName.Substring(0, ImageName.Length - 4)
            End If
            ' Classes starting with "past" get no qualifier, so "past_donor.png" gives "Past
            ' donor". "prospect" gets "donor ", and any other class gets "current ":
            ' "major_gift.png" gives "Current major gift".
            If Not ImageName.StartsWith("past") Then
                If StringsEqual(ImageName, "prospect") Then
                    sTooltipText &= "donor "
                Else
                    sTooltipText &= "current "
                End If
            End If

            sTooltipText &= ImageName.Replace("_", " ")
            ' Only the first character is upper-cased; the rest keeps its case. The text is never
            ' empty here, because the class name or a qualifier is always present.
            Return sTooltipText.Substring(0, 1).ToUpper() & sTooltipText.Substring(1, sTooltipText.Length - 1)

        End Function

#Region "Other method"
        ''' <summary>
        ''' Renders one role as a link. The link shows the role image from the role-icon URL, or the
        ''' role's alternate text when no image file is set.
        ''' </summary>
        Private Function GetRoleHTML(IMSRole As ApplicationInfo.ApplicationIMSRole) As String
            Dim ImageHTML As String = ""
            Dim ImageHREF As String = ""
            ImageHTML = ""
            If String.IsNullOrEmpty(IMSRole.ImageFileName) Then
                ImageHTML = IMSRole.AlternateText
            Else
                ImageHTML = "<img src=""" & ApplicationRoleIconImagesURL & IMSRole.ImageFileName & """ width=""16"" height=""16"" />"
            End If
            ' The href is added only when the role has a command, so roles without one render as a
            ' tooltip-only anchor.
            If (IMSRole.Command.Length > 0) Then
                ImageHREF = " href=""" & IMSRole.Command & """"
            End If
            ' Each role link opens in a new window and is followed by "&nbsp;", which keeps the
            ' icons apart.
            Return "<a title = """ & IMSRole.TooltipText & """" & ImageHREF & " target=""_blank"">" & ImageHTML & "</a>&nbsp;"
        End Function

        ''' <summary>
        ''' Reads the SSO user name, encrypted password and IMS web service URL from interface
        ''' parameters. It then asks the IMS login manager for this customer's roles and joins their
        ''' values with commas.
        ''' </summary>
        Private Function GetCustomerRolesFromServer() As String
            Dim imsLoginManager As IMSLoginManager
            Dim decryptPassword As String
            Dim sIMSRoleIDs As String = String.Empty
            Dim oParams As ApplicationInfo.ApplicationInterfaceParameters = New ApplicationInfo.ApplicationInterfaceParameters()
            Dim strSSOUserName As String = oParams.GetParamDetailValue("SSO", "SSO", "SSO USERNAME")
            Dim strSSOPassword As String = oParams.GetParamDetailValue("SSO", "SSO", "SSO PASSWORD")
            Dim imsWebServiceSetVal As String = oParams.GetParamDetailValue("SSO", "SSO", "IMS WEB SERVICE URL")
            Dim strersult As IMSWebService.IMSCustomerRoleGetResult

            ' Asserting False first clears any earlier connection issue on the customer. A later
            ' failure then raises it afresh, and a success leaves it cleared.
            SSO_GenericErrorIssue.Assert(False, _CustomerObject, "Unable to connect to authentication service. Please try again.")

            ' If any of the three SSO settings is missing, no call is made and an empty string is
            ' returned. No issue is raised in that case.
            If Not String.IsNullOrEmpty(strSSOUserName) AndAlso Not String.IsNullOrEmpty(strSSOPassword) AndAlso Not String.IsNullOrEmpty(imsWebServiceSetVal) Then
                Try
                    ' The stored password is decrypted just before use and handed straight to the
                    ' login manager.
                    decryptPassword = CALNENIX.Common.Encryption.Decrypt(strSSOPassword)
                    imsLoginManager = New IMSLoginManager(strSSOUserName, decryptPassword, imsWebServiceSetVal)
                    strersult = imsLoginManager.GetCustomerRoles(Me.MasterCustomerId, Me.SubCustomerId)

                    If Not strersult Is Nothing Then
                        If Not strersult.CustomerRoles Is Nothing Then
                            ' Role values are joined without a leading comma. Values 12 then 7
                            ' give "12,7", the form passed to ApplicationIMSRolesByIds.
                            For Each objRole As IMSWebService.Role In strersult.CustomerRoles()
                                If String.IsNullOrEmpty(sIMSRoleIDs) Then
                                    sIMSRoleIDs = objRole.Value
                                Else
                                    sIMSRoleIDs &= "," & objRole.Value
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception during decryption, login or the role call raises the
                    ' connection issue on the customer. The IDs joined before the exception are
                    ' still returned.
                    SSO_GenericErrorIssue.Assert(True, _CustomerObject, "Unable to connect to authentication service. Please try again.")
                End Try
            End If

            Return sIMSRoleIDs
        End Function
#End Region

        ReadOnly Property CustomerQualifiesForMemberBenefit() As Boolean Implements ICustomerHeaderHelper.CustomerQualifiesForMemberBenefit
            Get
                Return _CustomerObject.CustomerQualifiesForMemberBenefit
            End Get
        End Property

#Region "Communication Methods"
        ''' <summary>
        ''' Gets the validated preferred comm method.
        ''' </summary>
        ''' <param name="pCommTypeCode">The preferred comm code.</param>
        ''' <returns>String.</returns>
        Private Function GetValidatedPreferredCommMethodCode(pCommTypeCode As String) As String
            'Get the preferred comm method code for the customer  and check whether it has an actual communication record & primary. 
            'If so return the code else return an empty string.
            Dim sTempComm As String = ""
            Dim OommForImage As ICustomerCommunication = Nothing
            ' MAIL is accepted without checking the communication records.
            If StringsEqual(pCommTypeCode, "MAIL") Then
                Return "MAIL"
            End If

            For Each oComm As ICustomerCommunication In _CustomerObject.Communications
                If oComm.ActiveFlag Then
                    If StringsEqual(pCommTypeCode, oComm.CommTypeCodeString) Then
                        ' For other types, an active record of the same type must exist. It must
                        ' also be primary, except for MOBILE, where any active mobile record is
                        ' enough.
                        If oComm.PrimaryFlag OrElse StringsEqual(pCommTypeCode, "MOBILE") Then
                            Return pCommTypeCode
                        End If
                    End If
                End If
            Next
            ' An empty string means the preferred method has no supporting record. For example,
            ' preferring EMAIL with only a non-primary active email gives "".
            Return sTempComm
        End Function
        ''' <summary>
        ''' Gets the screen name.
        ''' </summary>
        ''' <value>The screen name for which the header is loading</value>
        ReadOnly Property ScreenName() As String Implements API.Core.ICustomerHeaderHelper.ScreenName
            Get
                ' The screen name comes from the global placeholder store and is upper-cased for
                ' the case-sensitive comparison in HeaderAddress.
                Return [Global].GlobalPlaceholder.Fetch("TEMPLATE_SCREEN_NAME").ToUpper
            End Get
        End Property
        ''' <summary>Gets the preferred comm method code.</summary>
        ReadOnly Property PreferredCommMethodCode() As String Implements ICustomerHeaderHelper.PreferredCommMethodCode
            Get
                ' The customer's stored preference is passed through
                ' GetValidatedPreferredCommMethodCode, so the header never shows a method without
                ' a matching record.
                Return GetValidatedPreferredCommMethodCode(_CustomerObject.PreferredCommMethodCode)

            End Get
        End Property

        ''' <summary>Gets the mobile object.</summary>
        ReadOnly Property LatestMobilePhoneRecord() As IBusinessObject Implements ICustomerHeaderHelper.LatestMobilePhoneRecord
            Get
                'The customer header should pick the communication of type mobile and primary. If the primary does
                'not exist, then the one which was most recently added based on the added on date.
                Dim ilLatestPhoneRecordIndex As Integer = 0
                Dim oComm As ICustomerCommunication = Nothing
                Dim oPhones As IBusinessObject() = Nothing
                ' Collects every communication whose type string is MOBILE, active or not.
                oPhones = _CustomerObject.Communications.FindAll("CommTypeCodeString", "MOBILE")

                If oPhones.Length > 0 Then
                    For IL As Integer = 0 To oPhones.Length - 1
                        ' The first primary mobile wins outright and stops the scan, even if an
                        ' earlier non-primary record had a later AddedOn.
                        If CType(oPhones(IL), ICustomerCommunication).PrimaryFlag Then
                            ilLatestPhoneRecordIndex = IL
                            Exit For
                        Else

                            'find latest phone based on added by date 
                            If IL > 0 AndAlso CType(oPhones(IL), ICustomerCommunication).AddedOn > CType(oPhones(ilLatestPhoneRecordIndex), ICustomerCommunication).AddedOn Then
                                ' Without a primary, the newest AddedOn wins and ties keep the
                                ' earlier record. With dates on days 1, 3 and 2, index 1 is
                                ' chosen.
                                ilLatestPhoneRecordIndex = IL
                            End If

                        End If

                    Next
                    ' When there are no mobile records, oComm stays Nothing and the property
                    ' returns Nothing.
                    oComm = CType(oPhones(ilLatestPhoneRecordIndex), ICustomerCommunication)
                End If
                ' Only the chosen record is checked for ActiveFlag. If it is inactive, Nothing is
                ' returned even when another mobile record is active.
                Return GetActiveCommumication(oComm)
            End Get
        End Property

        ''' <summary>Gets the primary phone object.</summary>
        ReadOnly Property PrimaryPhoneRecord() As IBusinessObject Implements ICustomerHeaderHelper.PrimaryPhoneRecord
            Get
                ' The primary phone, email and web records all go through the same active filter,
                ' so an inactive primary record reads as Nothing.
                Return GetActiveCommumication(_CustomerObject.PrimaryPhoneRecord)
            End Get
        End Property

        ''' <summary>Gets the email object.</summary>
        ReadOnly Property PrimaryEmailRecord() As IBusinessObject Implements ICustomerHeaderHelper.PrimaryEmailRecord
            Get
                Return GetActiveCommumication(_CustomerObject.PrimaryEmailRecord)
            End Get
        End Property
        ''' <summary>Gets the web object.</summary>
        ReadOnly Property PrimaryWebRecord() As IBusinessObject Implements ICustomerHeaderHelper.PrimaryWebRecord
            Get
                Return GetActiveCommumication(_CustomerObject.PrimaryWebRecord)
            End Get
        End Property
        ''' <summary>Gets the latest of multiple Twitter records.</summary>
        ReadOnly Property TwitterFormattedAddress() As String Implements ICustomerHeaderHelper.TwitterFormattedAddress
            Get
                ' The Twitter, LinkedIn and Facebook properties filter out inactive records first,
                ' then format the address. A missing or inactive record gives an empty string.
                Return FormattedURL(GetActiveCommumication(_CustomerObject.TwitterRecord))
            End Get
        End Property
        ''' <summary>Gets the latest of multiple Linked In records.</summary>
        ReadOnly Property LinkedInFormattedAddress() As String Implements ICustomerHeaderHelper.LinkedInFormattedAddress
            Get
                Return FormattedURL(GetActiveCommumication(_CustomerObject.LinkedInRecord))
            End Get
        End Property
        ''' <summary>Gets the latest of multiple FaceBook records.</summary>
        ReadOnly Property FaceBookFormattedAddress() As String Implements ICustomerHeaderHelper.FaceBookFormattedAddress
            Get
                Return FormattedURL(GetActiveCommumication(_CustomerObject.FaceBookRecord))
            End Get
        End Property
        ''' <summary>Gets the formatted URL.</summary>
        ''' <param name="oComm">The o comm.</param>
        ''' <returns>String.</returns>
        Private Function FormattedURL(oComm As ICustomerCommunication) As String
            Dim sURL As String = String.Empty
            If oComm IsNot Nothing AndAlso Not String.IsNullOrEmpty(oComm.FormattedPhoneAddress) Then
                If oComm.FormattedPhoneAddress.ToLower.StartsWith("www.") Then
                    sURL = "http://" & oComm.FormattedPhoneAddress
                Else
                    sURL = oComm.FormattedPhoneAddress
                End If
            End If
            Return sURL
        End Function
#End Region

        ReadOnly Property ImageRecordType() As String Implements ICustomerHeaderHelper.ImageRecordType
            Get
                ' Any record type other than "C", including an empty one, is reported as "I".
                If StringsEqual(_CustomerObject.RecordType, "C") Then
                    Return "C"
                End If
                Return "I"
            End Get
        End Property

        ''' <summary>
        ''' Returns the record only when it exists and is active; otherwise it returns Nothing, so
        ''' callers need just one null check.
        ''' </summary>
        Private Function GetActiveCommumication(oComm As ICustomerCommunication) As ICustomerCommunication
            If oComm IsNot Nothing AndAlso (oComm.ActiveFlag) Then
                Return oComm
            End If
            Return Nothing
        End Function


        ''' <summary>
        ''' FundRaising related information
        ''' </summary>
        ReadOnly Property FundRaisingCustomer() As IBusinessObject Implements ICustomerHeaderHelper.FundRaisingCustomer
            Get
                Return _CustomerObject.FundRaisingCustomer
            End Get
        End Property

        ''' <summary>
        ''' Gets the household ID.
        ''' </summary>
        ReadOnly Property HouseholdID() As String Implements ICustomerHeaderHelper.HouseholdID
            Get
                Return _CustomerObject.HouseholdID

            End Get
        End Property
        ''' <summary>
        ''' Gets the name of the household.
        ''' </summary>
        ''' <value> No Household if the ID or not available</value>
        ReadOnly Property HouseholdName() As String Implements ICustomerHeaderHelper.HouseholdName
            Get
                ' An empty household name is shown as the fixed text "No Household".
                If _CustomerObject.HouseholdName <> "" Then
                    Return _CustomerObject.HouseholdName

                End If
                Return "No Household"

            End Get
        End Property

        ''' <summary>
        ''' Gets the create new household flag.
        ''' </summary>
        ''' <value>If the household ID is not present then returns true otherwise returns false </value>
        ReadOnly Property CreateNewHouseholdFlag() As Boolean Implements ICustomerHeaderHelper.CreateNewHouseholdFlag
            Get
                ' True when the customer has no household ID, so the header can offer to create
                ' one.
                Return _CustomerObject.HouseholdID = ""

            End Get
        End Property


        ''' <summary>
        ''' Gets the use householding flag.
        ''' </summary>
        ''' <value> return true or false depending on the UseHouseholding flag present in the application parameters</value>
        ReadOnly Property UseHouseholdingFlag() As Boolean Implements ICustomerHeaderHelper.UseHouseholdingFlag
            Get
                Return App.ApplicationRuntimeParameters.UseHouseholding
            End Get
        End Property

        ''' <summary>
        ''' Returns the IBusinessObject 
        ''' </summary>
        ReadOnly Property Customer() As IBusinessObject Implements ICustomerHeaderHelper.Customer
            Get
                Return _CustomerObject
            End Get
        End Property

        ''' <summary>
        ''' Gets the customer status.
        ''' </summary>
        ''' <value> returns a string  Duplicate if the CustomerStatusCodeString is DUPL else returns Not Duplicate</value>
        ReadOnly Property CustomerStatus As String Implements ICustomerHeaderHelper.CustomerStatus
            Get
                ' Returns the token "Duplicate" only for status DUPL; every other status gives
                ' "NotDuplicate".
                If Not StringsEqual(_CustomerObject.CustomerStatusCodeString, "DUPL", True) Then
                    Return "NotDuplicate"
                End If
                Return "Duplicate"
            End Get
        End Property

        ReadOnly Property MergeCustomerLabelName() As String Implements ICustomerHeaderHelper.MergeCustomerLabelName
            Get
                Dim oCustomerRelationship As ICustomerRelationship
                If StringsEqual(_CustomerObject.CustomerStatusCodeString, "DUPL", True) Then
                    ' Both merge properties find the relationship whose type is "Duplicate" and
                    ' use its related customer. Without one, or for a non-DUPL customer, they
                    ' return an empty string.
                    oCustomerRelationship = _CustomerObject.Relationships.FindObject("RelationshipType", "Duplicate")
                    If oCustomerRelationship IsNot Nothing Then
                        Return oCustomerRelationship.RelatedCustomer.LabelName
                    End If
                End If
                Return String.Empty
            End Get
        End Property
        ReadOnly Property MergeCustomerCommand() As String Implements ICustomerHeaderHelper.MergeCustomerCommand
            Get
                Dim oCustomerRelationship As ICustomerRelationship

                If StringsEqual(_CustomerObject.CustomerStatusCodeString, "DUPL", True) Then
                    oCustomerRelationship = _CustomerObject.Relationships.FindObject("RelationshipType", "Duplicate")
                    If oCustomerRelationship IsNot Nothing Then
                        ' The command opens the CRM360 view keyed by the related customer's unique
                        ' key.
                        Return String.Format("cmd://main/OpenView?Name=CRM360&Key={0}", oCustomerRelationship.RelatedCustomer.UniqueKey)
                    End If
                End If
                Return String.Empty
            End Get
        End Property

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Holds the role-icon HTML built by IMSRolesIconHTML. It starts empty, which means the
        ''' HTML has not been built yet.
        ''' </summary>
        Private _IMSRolesIconHTML As String = String.Empty
        Public Sub New(pCustomerObject As ICustomer)
            ' Every customer-based member reads through this reference without a null check. A
            ' helper built with Nothing throws on the first such read.
            _CustomerObject = pCustomerObject
        End Sub

#End Region

    End Class

#End Region

End Namespace
