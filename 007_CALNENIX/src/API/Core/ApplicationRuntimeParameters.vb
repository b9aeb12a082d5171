' Loads application-wide settings from the App_Parameter table and exposes them as typed read-only
' properties. RefreshApplicationParameters runs one select through [Global].App.Execute and walks
' the returned rows. For each row it upper-cases Parameter_Name, matches it against the C_
' constants and converts Parameter_Value into the matching private field.
' RefreshApplicationInterfaceParameters separately derives one flag from the STARTUP interface
' collection. The constructor calls both, so the properties reflect the database as of
' construction or of the last refresh. Fields start at coded defaults that stand whenever a row is
' absent, and the fetched DataSet is cleared and dropped before the refresh returns.
Imports System.Data
Imports CALNENIX.SqlObjects


Namespace API.Core
''' <summary>
''' Holds one snapshot of application parameters. Each property getter only reads or reformats a
''' field filled by the refresh methods, so reading a property never queries the database. The
''' attributes let an instance be serialized and bound to lists, and Dispose releases any DataSet
''' still held.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class ApplicationRuntimeParameters
    Implements IDisposable

#Region "ApplicationParameters"
    ''' <summary>
    ''' Names as stored in Parameter_Name. The refresh upper-cases each row's name before the Select
    ''' Case, so these must stay fully upper case to match. A row whose name matches none of them is
    ''' ignored.
    ''' </summary>
    Private Const C_ADRINTERFACEINDICATOR As String = "ADRINTERFACEINDICATOR"
    Private Const C_G1C1ADDRESSFORMAT As String = "G1C1ADDRESSFORMAT"
    Private Const C_G1C1IGNOREEXPIRATION As String = "G1C1IGNOREEXPIRATION"
    Private Const C_G1C1MATCHSTRICTNESS As String = "G1C1MATCHSTRICTNESS"
    Private Const C_G1C1MAXPROBLIMIT As String = "G1C1MAXPROBLIMIT"
    Private Const C_G1C1VANITYINDICATOR As String = "G1C1VANITYINDICATOR"
    Private Const C_DEFAULT_MAX_QUERY_SIZE As String = "DEFAULT_MAX_QUERY_SIZE"
    Private Const C_PERSONIFY_DATABASE_VERSION As String = "PERSONIFY_DATABASE_VERSION"
    Private Const C_CHECKDUPLEMAIL As String = "CHECKDUPLEMAIL"
    Private Const C_CUSTOMER_ID_LENGTH As String = "CUSTOMER_ID_LENGTH"
    Private Const C_CUSTOMER_ID_PREFIX As String = "CUSTOMER_ID_PREFIX"
    Private Const C_DEFAULT_BILL_PRIMARY_EMPLOYER As String = "DEFAULT_BILL_PRIMARY_EMPLOYER"
    Private Const C_INCLUDE_PREFIX_IN_LABELNAME As String = "INCLUDE_PREFIX_IN_LABELNAME"
    Private Const C_USE_CREDENTIALS_IN_LABELNAME As String = "USE_CREDENTIALS_IN_LABELNAME"
    Private Const C_ONLINE_DUP_CUST_CHECK As String = "ONLINE_DUP_CUST_CHECK"
    Private Const C_ORDERVIEWMONTHLIMIT As String = "ORDERVIEWMONTHLIMIT"
    ''' <summary>
    ''' Unlike the others, this name contains spaces, so the database row must carry the spaces too;
    ''' upper-casing the row name does not remove them.
    ''' </summary>
    Private Const C_VIEWFORCUSTOMERADDRESS As String = "VIEW FOR CUSTOMER ADDRESS"
    Private Const C_USEBPAAUDIT As String = "USE_BPA_AUDIT"
    Private Const C_VALIDATE_US_SSN_FEDTAXID As String = "VALIDATE_US_SSN_FEDTAXID"
    Private Const C_SHOW_COMMITTEE_CURRENT_ORGUNIT As String = "SHOW_COMMITTEE_CURRENT_ORGUNIT"
    Private Const C_USE_SP_FOR_RENEWAL As String = "USE_SP_FOR_RENEWAL"
    Private Const C_DEFAULT_BATCH_FORMAT As String = "DEFAULT_BATCH_FORMAT"
    ''' <summary>
    ''' The constant name and the stored name differ: the row read is DEFAULT_WRITE_OFF_ON_CANCEL,
    ''' and it feeds WriteOffOptionForCancellation.
    ''' </summary>
    Private Const C_WRITE_OFF_ON_OPTION As String = "DEFAULT_WRITE_OFF_ON_CANCEL"
    Private Const C_DEFER_CALCULATION As String = "DEFER_CALCULATION"
    Private Const C_OUT_OF_STOCK_BACK_ORDER_SPLIT_FLAG As String = "OUT_OF_STOCK_BACK_ORDER_SPLIT_FLAG"
    Private Const C_PASSWORD_EXPIRATION_PERIOD As String = "PASSWORD_EXPIRATION_PERIOD"
    Private Const C_CAN_USER_SAVE_PASSWORD As String = "CAN_USER_SAVE_PASSWORD"
    Private Const C_SHOW_UNRESOLVED_ISSUES_PROMPT As String = "SHOW_UNRESOLVED_ISSUES_PROMPT"
    Private Const C_WEBUSERNAME_FORMAT As String = "WEBUSERNAME_FORMAT"
    Private Const C_WEB_PASSWORD_GENERATION As String = "WEB_PASSWORD_GENERATION"
    Private Const C_DEFAULT_PLEDGE_PERIODS As String = "DEFAULT_PLEDGE_PERIODS"
    Private Const C_DEFAULT_PLEDGE_PYMT_FREQUENCY As String = "DEFAULT_PLEDGE_PYMT_FREQUENCY"
    Private Const C_PASSWORD_VALIDATION_MASK As String = "PASSWORD_VALIDATION_MASK"
    Private Const C_PASSWORD_REMINDER_PERIOD As String = "PASSWORD_REMINDER_PERIOD"
    Private Const C_PASSWORD_REPEAT_LIMIT As String = "PASSWORD_REPEAT_LIMIT"
    Private Const C_SHOW_CODE_VALUE As String = "SHOW_CODE_VALUE"
    Private Const C_COM_MBR_REPS_EMPLOYER_FLAG As String = "COM_MBR_REPS_EMPLOYER_FLAG"
    Private Const C_AUDITLOGGINGCOMPONENT As String = "AUDITLOGGINGCOMPONENT"
    Private Const C_COMPANY_TREE_RELATIONSHIP_TYPE As String = "COMPANY_TREE_RELATIONSHIP_TYPE"
    Private Const C_COMMITTEE_TREE_RELATIONSHIP_TYPE As String = "COMMITTEE_TREE_RELATIONSHIP_TYPE"
    Private Const C_SUBGROUP_TREE_RELATIONSHIP_TYPE As String = "SUBGROUP_TREE_RELATIONSHIP_TYPE"
    Private Const C_RECALC_NAMED_ASSOC_DUES As String = "RECALC_NAMED_ASSOC_DUES"
    Private Const C_ALLOW_EMAILING_USER_PASSWORD As String = "ALLOW_EMAILING_USER_PASSWORD"
    Private Const C_PROCESS_NO_OF_ORDERS_PER_RECEIPT As String = "PROCESS_NO_OF_ORDERS_PER_RECEIPT"
    Private Const C_USE_BILL_TO_PRIMARY_ADDRESS_CURRENCY As String = "USE_BILL_TO_PRIMARY_ADDRESS_CURRENCY"
    ''' <summary>
    ''' The stored name has an underscore after DEDUP that the constant name lacks; the value is
    ''' kept as raw text.
    ''' </summary>
    Private Const C_DEDUPCDQPSERVICE As String = "DEDUP_CDQPSERVICE"
    Private Const C_WALKEREMPLOYMENT As String = "WALKER_EMPLOYMENT"
    Private Const C_PRIMARY_ADDR_PROPAGATION As String = "PRIMARY_ADDR_PROPAGATION"
    Private Const C_AUTO_VALIDATE_PRODUCT_SETUP As String = "AUTO_VALIDATE_PRODUCT_SETUP"
    Private Const C_STOP_SHIPPING_ON_REJECT As String = "STOP_SHIPPING_ON_REJECT"
    Private Const C_SSN_FORMAT As String = "SSN_FORMAT"
    Private Const C_ALLOW_MULTIPLE_CREDIT_CARD_PROFILES As String = "ALLOW_MULTIPLE_CREDIT_CARD_PROFILES"
    Private Const C_HOME_PAGE_URL As String = "HOME_PAGE_URL"
    Private Const C_UNIFIED_SEARCH_URL As String = "UNIFIED_SEARCH_URL"
    Private Const C_SHOW_MBRSHIP_CURRENT_ORGUNIT As String = "SHOW_MBRSHIP_CURRENT_ORGUNIT"
    Private Const C_USE_CONSTITUENT_IMAGES As String = "USE_CONSTITUENT_IMAGES"
    Private Const C_APPLICATION_IMAGES_URL As String = "APPLICATION_IMAGES_URL"
    Private Const C_REQ_USE_OF_CONSTITUENT_ROLES As String = "REQ_USE_OF_CONSTITUENT_ROLES"
    Private Const C_PRIMARY_FAMILY_CONTACT_DESIGNATION As String = "PRIMARY_FAMILY_CONTACT_DESIGNATION"
    Private Const C_APPLICATION_ROLE_ICON_IMAGES_URL As String = "APPLICATION_ROLE_ICON_IMAGES_URL"
    Private Const C_CRM360_YTD_START_MONTH As String = "CRM360_YTD_START_MONTH"
    Private Const C_SHOW_CERTIFICATION_CURRENT_ORGUNIT As String = "SHOW_CERTIFICATION_CURRENT_ORGUNIT"
    Private Const C_USE_HOUSEHOLDING As String = "USE_HOUSEHOLDING"
    Private Const C_MULTI_ORG_SWITCH As String = "MULTI_ORG_SWITCH"
    Private Const C_ALLOW_DISCOUNT_RECALC_ON_INVOICED_LINES As String = "ALLOW_DISCOUNT_RECALC_ON_INVOICED_LINES"
    Private Const C_EXISTING_CUSTOMER_NEW_EMPLOYER_RULE As String = "EXISTING_CUSTOMER_NEW_EMPLOYER_RULE"
    Private Const C_ADDR_VALIDATION_SERVICE_NAME As String = "ADDR_VALIDATION_SERVICE_NAME"
    Private Const C_ADDR_VALIDATION_PIP_DB_NAME As String = "ADDR_VALIDATION_PIP_DB_NAME"
    Private Const C_ADDR_VALIDATION_PIP_ATTRIBUTES As String = "ADDR_VALIDATION_PIP_ATTRIBUTES"
    Private Const C_CALCULATE_ENGAGEMENT_SCORE_POINTS As String = "CALCULATE_ENGAGEMENT_SCORE_POINTS"
    Private Const C_CRM360_ROLLUP_EMPLOYEES_TO_EMPLOYER As String = "CRM360_ROLLUP_EMPLOYEES_TO_EMPLOYER"
    Private Const C_MULTIPLE_CONCURRENT_EMPLOYERS As String = "MULTIPLE_CONCURRENT_EMPLOYERS"
    Private Const C_CRM360_OVERVIEW_YEARS As String = "CRM360_OVERVIEW_YEARS"
    Private Const C_WEB_BROWSER_SUPPRESS_JS_ERROR_FLAG As String = "WEB_BROWSER_SUPPRESS_JS_ERROR_FLAG"
    Private Const C_SCREEN_LOCKOUT_PERIOD As String = "SCREEN_LOCKOUT_PERIOD"
    Private Const C_ALLOW_DEFAULT_SSO_PASSWORD_RESET_EMAIL As String = "ALLOW_DEFAULT_SSO_PASSWORD_RESET_EMAIL"

    'GDPR Parameters' 
    Private Const C_GDPR_ENABLE As String = "GDPR_ENABLE"
    ''' <summary>
    ''' These rows are read as plain text, except GDPR_ENABLE, which is a flag that only an N value
    ''' can clear.
    ''' </summary>
    Private Const C_GDPR_HEAD As String = "GDPR_HEAD"
    Private Const C_GDPR_DNN_DEFAULT_STRING As String = "GDPR_DNN_DEFAULT_STRING"
    Private Const C_GDPR_DEFAULT_EXPIRATION_DAYS As String = "GDPR_DEFAULT_EXPIRATION_DAYS"
    Private Const C_GDPR_CONSENT_OPTOUT_ACTIVITY_TEXT As String = "GDPR_CONSENT_OPTOUT_ACTIVITY_TEXT"
    Private Const C_GDPR_DEFAULT_EMAIL_STRING As String = "GDPR_DEFAULT_EMAIL_STRING"

    ''' <summary>
    ''' Lives only for the duration of a refresh. It takes the response DataSet, is iterated, and is
    ''' then cleared and set to Nothing in the Finally block, so parameter values survive only in
    ''' the typed fields below.
    ''' </summary>
    Private _DS As DataSet

    ''' <summary>
    ''' Each initializer is the value a property returns when no row with the matching name exists,
    ''' and also what survives an unsuccessful query. A refresh only overwrites fields for rows it
    ''' finds, so rerunning it does not reset a field whose row was removed in the meantime.
    ''' </summary>
    Private _AdrInterfaceIndicator As Boolean = False
    Private _G1C1AddressFormat As String = ""
    Private _G1C1IgnoreExpiration As Boolean = False
    Private _G1C1MatchStrictness As String = ""
    Private _G1C1MaxProblemLimit As Short = 0
    Private _G1C1VanityIndicator As Boolean = False
    ''' <summary>
    ''' Fallback of 1000, used only when the DEFAULT_MAX_QUERY_SIZE row is missing; a present but
    ''' non-numeric value throws instead of falling back.
    ''' </summary>
    Private _DefaultMaxQuerySize As Integer = 1000
    Private _PersonifyDatabaseVersion As String = ""
    Private _CheckDuplEmail As Boolean = False
    ''' <summary>
    ''' Default of 12. A present value is converted with CShort, so it must fit in a Short.
    ''' </summary>
    Private _CustomerIDLength As Short = 12
    Private _CustomerIDPrefix As String = ""
    Private _DefaultBillPrimaryEmployer As Boolean = False
    Private _IncludePrefixInLabelName As Boolean = True
    Private _UseCredentialsInLabelName As Boolean = True
    Private _OnlineDupCustCheck As Boolean = True
    Private _OrderViewMonthLimit As Short = 3
    Private _ViewForCustomerAddress As Boolean = False
    Private _UseBPAAudit As Boolean = False
    Private _ValidateUsSsnFedtaxid As Boolean = False
    Private _SHOW_COMMITTEE_CURRENT_ORGUNIT As Boolean = False
    Private _USE_SP_FOR_RENEWAL As Boolean = False
    Private _DEFAULT_BATCH_FORMAT As String = ""
    Private _WRITE_OFF_OPTION As Boolean = False
    Private _DEFER_CALCULATION As Boolean = False
    Private _OUT_OF_STOCK_BACK_ORDER_SPLIT_FLAG As Boolean = False
    ''' <summary>
    ''' Kept as raw text. The PasswordExpirationPeriod getter parses it on every read and turns
    ''' unparsable text into 0.
    ''' </summary>
    Private _PasswordExpirationPeriod As String = String.Empty
    Private _CanUserSavePassword As String = String.Empty
    Private _ShowUnresolvedIssuesPrompt As String = String.Empty
    Private _WebUserNameFormat As String = String.Empty
    Private _WebPasswordGeneration As String = String.Empty
    Private _AuditLoggingComponent As String = String.Empty
    Private _DefaultPledgePeriod As String = String.Empty
    Private _DefaultPledgePayFrequency As String = String.Empty
    Private _PasswordValidationMask As String = String.Empty
    ''' <summary>
    ''' Filled by implicit conversion of the column value with no numeric check first, unlike the
    ''' Short-typed numeric parameters.
    ''' </summary>
    Private _PasswordReminderPeriod As Integer = 0
    Private _PasswordRepeatLimit As Integer = 0
    ''' <summary>
    ''' Has no initializer, so it is False until a SHOW_CODE_VALUE row sets it.
    ''' </summary>
    Private _ShowCodeValue As Boolean
    Private _CommitteeMemberRepresentsEmployer As Boolean = False
    Private _CompanyTreeRelationshipType As String = String.Empty
    Private _CommitteeTreeRelationshipType As String = String.Empty
    Private _SubgroupTreeRelationshipType As String = String.Empty
    Private _RecalculateNamedAssociateDues As String = String.Empty
    Private _AllowEmailingUserPassword As Boolean = False
    Private _UseBillAddressCurrency As Boolean = False
    Private _ProcessNumberOfOrdersPerReceipt As String = String.Empty
    Private _DedupCDQPService As String = String.Empty
    Private _WalkerEmployment As Boolean
    Private _PrimaryAddressPropagation As String = String.Empty
    Private _AutoValidateProductSetup As Boolean
    Private _StopShippingOnReject As Boolean
    ''' <summary>
    ''' _Ssnformat, _Allow_Multiple_Credit_Card_Profiles, _UnifiedSearchURL and _HomePageURL have no
    ''' initializer, so they stay Nothing when their rows are absent. SsnFormat, UnifiedSearchURL
    ''' and HomePageURL can therefore return Nothing rather than an empty string.
    ''' </summary>
    Private _Ssnformat As String
    Private _Allow_Multiple_Credit_Card_Profiles As String
    Private _UnifiedSearchURL As String
    Private _HomePageURL As String
    Private _ShowMembershipCurrentOrganizationUnit As Boolean = False
    Private _UseConstituentImages As Boolean = False
    ''' <summary>
    ''' Also starts as Nothing, unlike _ApplicationRoleIconImagesURL, which starts as an empty
    ''' string.
    ''' </summary>
    Private _ApplicationImagesURL As String
    ''' <summary>
    ''' Not read from App_Parameter; only RefreshApplicationInterfaceParameters sets it.
    ''' </summary>
    Private _IsIMSRoleEnabled As Boolean
    Private _UseofConstituentRoles As Boolean = False
    Private _PrimaryFamilyContactCaption As String = String.Empty
    Private _ApplicationRoleIconImagesURL As String = String.Empty
    ''' <summary>
    ''' Default month of 1, also used when the stored value does not parse as an Integer.
    ''' </summary>
    Private _CRM360YTDStartMonth As Integer = 1
    Private _ShowCertificationCurrentOrgUnit As Boolean = False
    Private _UseHouseholding As Boolean = False
    Private _MultiOrgSwitch As Boolean = False
    Private _AllowDiscountRecalculationOnInvoicedLines As Boolean = False
    Private _ExistingCustomerNewEmployerRule As String = String.Empty
    Private _UserDefinedAddressValidationServiceName As String = String.Empty
    Private _UserDefinedAddressValidationServicePointInPolygonDBName As String = String.Empty
    Private _UserDefinedAddressValidationServicePointInPolygonAttributes As String = String.Empty
    ''' <summary>
    ''' Starts True, so the property reports True unless a row supplies a value that the boolean
    ''' helper reads as false.
    ''' </summary>
    Private _CalculateEngamentScorePoint As Boolean = True
    Private _RollupEmployeesToEmployer As Boolean = False
    Private _MultipleConcurrentEmployers As Boolean = False
    Private _CRM360OverviewYears As Integer = 3
    ''' <summary>
    ''' _webBrowserSuppressJSErrorFlag, _allowDefaultSSOPasswordResetEmail and _gdprEnable start
    ''' True, and the refresh can only set them to False. On an instance that is refreshed
    ''' repeatedly, a row changed back from N therefore leaves them False.
    ''' </summary>
    Private _webBrowserSuppressJSErrorFlag As Boolean = True
    ''' <summary>
    ''' Default of 15, used when no SCREEN_LOCKOUT_PERIOD row exists.
    ''' </summary>
    Private _ScreenLockoutPeriod As Integer = 15
    Private _allowDefaultSSOPasswordResetEmail As Boolean = True


    'GDPR
    Private _gdprEnable As Boolean = True
    ''' <summary>
    ''' The GDPR text fields hold exactly what ToString returns for the column, with no trimming or
    ''' parsing.
    ''' </summary>
    Private _gdprHead As String = String.Empty
    Private _gdprDefaultExpirationDays As String = String.Empty
    Private _gdprDNNDefaultString As String = String.Empty
    Private _gdprConsentOptOutActivityText As String = String.Empty
    Private _gdprDefaultEmailtext As String = String.Empty

#End Region
    ''' <summary>
    ''' Construction queries the database, so New fails with whatever the query or a conversion
    ''' throws. An invalid parameter value raises InvalidApplicationParameterException out of New,
    ''' and no instance is returned. The interface step runs second, and only if the first succeeds.
    ''' </summary>
    Public Sub New()
        RefreshApplicationParameters()

        'Need to call this method to display correct value
        RefreshApplicationInterfaceParameters()
    End Sub

    ''' <summary>
    ''' Rebuilds the field values from App_Parameter, processing rows one at a time in query order.
    ''' A conversion exception stops the loop at that row: fields for earlier rows already hold
    ''' their new values, and later rows are skipped. The Finally block still clears the DataSet
    ''' before the exception propagates.
    ''' </summary>
    Public Sub RefreshApplicationParameters()
        Dim _SelReq As ISelectRequest = Nothing

        Dim _Resp As IQueryResult = Nothing

        ' The request targets App_Parameter under the alias ApplicationParameters. The loop below
        ' reads the result table by that alias, so the two names must change together.
        _SelReq = New SelectRequest("ApplicationParameters")
        With _SelReq
            .Tables.Add("App_Parameter", "ApplicationParameters")
            With .Tables("App_Parameter", "ApplicationParameters")
                With .ResultColumns
                    .Add("Subsystem")
                    .Add("Parameter_Name")
                    .Add("Parameter_Value")
                End With

                ' Ordering by Subsystem and then Parameter_Name fixes the processing order. When
                ' the same name appears under two subsystems, the row that comes later overwrites
                ' the earlier one for plain assignments. For example, SSN_FORMAT rows under
                ' subsystems A and B leave B's value.
                With .OrderByColumns
                    .Add("ApplicationParameters", "Subsystem", True)
                    .Add("ApplicationParameters", "Parameter_Name", True)
                End With
            End With
        End With

        Try
            ' An exception thrown by Execute itself propagates after the Finally block runs, and
            ' every field keeps its earlier value.
            _Resp = [Global].App.Execute(_SelReq)
            ' A Nothing or unsuccessful response is not treated as an error. The loop is skipped,
            ' and every field keeps its previous or default value.
            If Not _Resp Is Nothing AndAlso _Resp.Success Then
                _DS = _Resp.DataSet
                Dim _Row As DataRow
                For Each _Row In _DS.Tables("ApplicationParameters").Rows
                    ' Upper-casing the name makes the match case-insensitive on the row side; for
                    ' example, a row named customer_id_prefix still reaches the
                    ' C_CUSTOMER_ID_PREFIX branch. Parameter_Value is passed through unchanged to
                    ' each branch.
                    Select Case _Row("Parameter_Name").ToString.ToUpper
                        Case C_ADRINTERFACEINDICATOR
                            ' Boolean parameters go through StringParameterValueToBoolean. An
                            ' empty or unrecognised value such as 1 aborts the refresh with an
                            ' exception rather than falling back to the field's default.
                            _AdrInterfaceIndicator = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_CHECKDUPLEMAIL
                            _CheckDuplEmail = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_CUSTOMER_ID_LENGTH
                            ' Numeric parameters are checked with the common IsNumeric helper
                            ' before conversion. A value that fails throws
                            ' InvalidApplicationParameterException naming the parameter and the
                            ' expected Numeric type. CShort rounds fractional text to a whole
                            ' number and raises OverflowException outside the Short range.
                            If CALNENIX.Common.Functions.IsNumeric(_Row("Parameter_Value")) Then
                                _CustomerIDLength = CShort(_Row("Parameter_Value"))
                            Else
                                Throw New InvalidApplicationParameterException(_Row("Parameter_Name"), "Numeric")
                            End If

                        Case C_CUSTOMER_ID_PREFIX
                            ' Text parameters are assigned through implicit conversion to String,
                            ' without trimming or validation.
                            _CustomerIDPrefix = _Row("Parameter_Value")

                        Case C_DEFAULT_BILL_PRIMARY_EMPLOYER
                            _DefaultBillPrimaryEmployer = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_DEFAULT_MAX_QUERY_SIZE
                            If CALNENIX.Common.Functions.IsNumeric(_Row("Parameter_Value")) Then
                                ' Uses CInt here, so DEFAULT_MAX_QUERY_SIZE accepts the full
                                ' Integer range, unlike the Short-typed parameters.
                                _DefaultMaxQuerySize = CInt(_Row("Parameter_Value"))
                            Else
                                Throw New InvalidApplicationParameterException(_Row("Parameter_Name"), "Numeric")
                            End If

                        Case C_G1C1ADDRESSFORMAT
                            _G1C1AddressFormat = _Row("Parameter_Value")

                        Case C_G1C1IGNOREEXPIRATION
                            _G1C1IgnoreExpiration = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_G1C1MATCHSTRICTNESS
                            _G1C1MatchStrictness = _Row("Parameter_Value")

                        Case C_G1C1MAXPROBLIMIT
                            If CALNENIX.Common.Functions.IsNumeric(_Row("Parameter_Value")) Then
                                ' Same guard as CUSTOMER_ID_LENGTH; the result is kept as a Short.
                                _G1C1MaxProblemLimit = CShort(_Row("Parameter_Value"))
                            Else
                                Throw New InvalidApplicationParameterException(_Row("Parameter_Name"), "Numeric")
                            End If

                        Case C_G1C1VANITYINDICATOR
                            _G1C1VanityIndicator = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_INCLUDE_PREFIX_IN_LABELNAME
                            _IncludePrefixInLabelName = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_USE_CREDENTIALS_IN_LABELNAME
                            _UseCredentialsInLabelName = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_ONLINE_DUP_CUST_CHECK
                            _OnlineDupCustCheck = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_ORDERVIEWMONTHLIMIT
                            If CALNENIX.Common.Functions.IsNumeric(_Row("Parameter_Value")) Then
                                ' Replaces the default of 3 only when the value passes the numeric
                                ' check; otherwise the refresh throws.
                                _OrderViewMonthLimit = CShort(_Row("Parameter_Value"))
                            Else
                                Throw New InvalidApplicationParameterException(_Row("Parameter_Name"), "Numeric")
                            End If

                        Case C_PERSONIFY_DATABASE_VERSION
                            _PersonifyDatabaseVersion = _Row("Parameter_Value")

                        Case C_VIEWFORCUSTOMERADDRESS
                            _ViewForCustomerAddress = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_USEBPAAUDIT
                            _UseBPAAudit = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_VALIDATE_US_SSN_FEDTAXID
                            _ValidateUsSsnFedtaxid = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_SHOW_COMMITTEE_CURRENT_ORGUNIT
                            _SHOW_COMMITTEE_CURRENT_ORGUNIT = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_USE_SP_FOR_RENEWAL
                            _USE_SP_FOR_RENEWAL = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_DEFAULT_BATCH_FORMAT
                            _DEFAULT_BATCH_FORMAT = _Row("Parameter_Value")

                        Case C_WRITE_OFF_ON_OPTION
                            _WRITE_OFF_OPTION = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_DEFER_CALCULATION
                            _DEFER_CALCULATION = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_OUT_OF_STOCK_BACK_ORDER_SPLIT_FLAG
                            _OUT_OF_STOCK_BACK_ORDER_SPLIT_FLAG = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_PASSWORD_EXPIRATION_PERIOD
                            ' Password, pledge and receipt-count values are stored here as raw
                            ' text and parsed or compared only in their property getters. As a
                            ' result, an odd value in one of them does not stop the refresh.
                            _PasswordExpirationPeriod = _Row("Parameter_Value")

                        Case C_CAN_USER_SAVE_PASSWORD
                            _CanUserSavePassword = _Row("Parameter_Value")

                        Case C_SHOW_UNRESOLVED_ISSUES_PROMPT
                            _ShowUnresolvedIssuesPrompt = _Row("Parameter_Value")

                        Case C_WEBUSERNAME_FORMAT
                            _WebUserNameFormat = _Row("Parameter_Value")

                        Case C_WEB_PASSWORD_GENERATION
                            _WebPasswordGeneration = _Row("Parameter_Value")

                        Case C_AUDITLOGGINGCOMPONENT
                            _AuditLoggingComponent = _Row("Parameter_Value")

                        Case C_PASSWORD_VALIDATION_MASK
                            _PasswordValidationMask = _Row("Parameter_Value")

                        Case C_PASSWORD_REMINDER_PERIOD
                            ' PASSWORD_REMINDER_PERIOD and PASSWORD_REPEAT_LIMIT have no IsNumeric
                            ' guard. Their Integer fields are filled by Visual Basic's implicit
                            ' conversion of the column value.
                            _PasswordReminderPeriod = _Row("Parameter_Value")

                        Case C_PASSWORD_REPEAT_LIMIT
                            _PasswordRepeatLimit = _Row("Parameter_Value")

                        Case C_SHOW_CODE_VALUE
                            _ShowCodeValue = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_DEFAULT_PLEDGE_PERIODS
                            _DefaultPledgePeriod = _Row("Parameter_Value")

                        Case C_DEFAULT_PLEDGE_PYMT_FREQUENCY
                            _DefaultPledgePayFrequency = _Row("Parameter_Value")

                        Case C_COM_MBR_REPS_EMPLOYER_FLAG
                            _CommitteeMemberRepresentsEmployer = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))
                        Case C_COMPANY_TREE_RELATIONSHIP_TYPE
                            _CompanyTreeRelationshipType = _Row("Parameter_Value")

                        Case C_COMMITTEE_TREE_RELATIONSHIP_TYPE
                            _CommitteeTreeRelationshipType = _Row("Parameter_Value")

                        Case C_SUBGROUP_TREE_RELATIONSHIP_TYPE
                            _SubgroupTreeRelationshipType = _Row("Parameter_Value")

                        Case C_RECALC_NAMED_ASSOC_DUES
                            _RecalculateNamedAssociateDues = _Row("Parameter_Value")

                        Case C_ALLOW_EMAILING_USER_PASSWORD
                            _AllowEmailingUserPassword = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_USE_BILL_TO_PRIMARY_ADDRESS_CURRENCY
                            _UseBillAddressCurrency = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_PROCESS_NO_OF_ORDERS_PER_RECEIPT
                            _ProcessNumberOfOrdersPerReceipt = _Row("Parameter_Value")

                        Case C_DEDUPCDQPSERVICE
                            _DedupCDQPService = _Row("Parameter_Value")

                        Case C_WALKEREMPLOYMENT
                            _WalkerEmployment = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_PRIMARY_ADDR_PROPAGATION
                            _PrimaryAddressPropagation = _Row("Parameter_Value")

                        Case C_AUTO_VALIDATE_PRODUCT_SETUP
                            _AutoValidateProductSetup = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_STOP_SHIPPING_ON_REJECT
                            _StopShippingOnReject = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_SSN_FORMAT
                            _Ssnformat = _Row("Parameter_Value")

                        Case C_ALLOW_MULTIPLE_CREDIT_CARD_PROFILES
                            _Allow_Multiple_Credit_Card_Profiles = _Row("Parameter_Value")

                        Case C_HOME_PAGE_URL
                            ' The URL is trimmed and, when non-empty, given a trailing slash so
                            ' callers can append relative paths directly. For example, " site/home
                            ' " becomes "site/home/", "site/home/" is kept as it is, and an empty
                            ' value stays empty.
                            _HomePageURL = _Row("Parameter_Value").ToString().Trim()
                            If ((_HomePageURL.Trim().Length > 0) AndAlso (Not (_HomePageURL.EndsWith("/")))) Then
                                _HomePageURL = _HomePageURL + "/"
                            End If

                        Case C_UNIFIED_SEARCH_URL
                            ' Only trimmed. Unlike the home page and image URLs, no trailing slash
                            ' is added.
                            _UnifiedSearchURL = _Row("Parameter_Value").ToString().Trim()

                        Case C_SHOW_MBRSHIP_CURRENT_ORGUNIT
                            _ShowMembershipCurrentOrganizationUnit = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_USE_CONSTITUENT_IMAGES
                            _UseConstituentImages = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_APPLICATION_IMAGES_URL
                            ' Same trimming and trailing-slash rule as HOME_PAGE_URL.
                            _ApplicationImagesURL = _Row("Parameter_Value").ToString().Trim()
                            If ((_ApplicationImagesURL.Trim().Length > 0) AndAlso (Not (_ApplicationImagesURL.EndsWith("/")))) Then
                                _ApplicationImagesURL += "/"
                            End If

                        Case C_REQ_USE_OF_CONSTITUENT_ROLES
                            _UseofConstituentRoles = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_USE_HOUSEHOLDING
                            _UseHouseholding = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_PRIMARY_FAMILY_CONTACT_DESIGNATION
                            _PrimaryFamilyContactCaption = _Row("Parameter_Value")

                        Case C_APPLICATION_ROLE_ICON_IMAGES_URL
                            ' Same rule again; an empty value stays empty rather than becoming
                            ' "/".
                            _ApplicationRoleIconImagesURL = _Row("Parameter_Value").ToString().Trim()
                            If ((_ApplicationRoleIconImagesURL.Trim().Length > 0) AndAlso (Not (_ApplicationRoleIconImagesURL.EndsWith("/")))) Then
                                _ApplicationRoleIconImagesURL += "/"
                            End If

                        Case C_CRM360_YTD_START_MONTH
                            ' The value is first tested with Integer.TryParse. Text that fails,
                            ' such as an empty string or "March", gives month 1, while "7" gives
                            ' 7. No range check follows, so "13" is stored as 13.
                            Dim strCRM360YTDStartMonth As String = _Row("Parameter_Value")
                            Dim IntegerValue As Integer = 0
                            If (Integer.TryParse(strCRM360YTDStartMonth, IntegerValue)) Then
                                _CRM360YTDStartMonth = _Row("Parameter_Value")
                            Else
                                _CRM360YTDStartMonth = 1
                            End If

                        Case C_SHOW_CERTIFICATION_CURRENT_ORGUNIT
                            _ShowCertificationCurrentOrgUnit = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_MULTI_ORG_SWITCH
                            _MultiOrgSwitch = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_ALLOW_DISCOUNT_RECALC_ON_INVOICED_LINES
                            _AllowDiscountRecalculationOnInvoicedLines = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))

                        Case C_EXISTING_CUSTOMER_NEW_EMPLOYER_RULE
                            ' These entries call ToString explicitly before storing and keep the
                            ' value untrimmed.
                            _ExistingCustomerNewEmployerRule = _Row("Parameter_Value").ToString()

                        Case C_ADDR_VALIDATION_SERVICE_NAME
                            _UserDefinedAddressValidationServiceName = _Row("Parameter_Value").ToString()

                        Case C_ADDR_VALIDATION_PIP_DB_NAME
                            _UserDefinedAddressValidationServicePointInPolygonDBName = _Row("Parameter_Value").ToString()

                        Case C_ADDR_VALIDATION_PIP_ATTRIBUTES
                            _UserDefinedAddressValidationServicePointInPolygonAttributes = _Row("Parameter_Value").ToString()
                        Case C_CALCULATE_ENGAGEMENT_SCORE_POINTS
                            _CalculateEngamentScorePoint = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))
                        Case C_CRM360_ROLLUP_EMPLOYEES_TO_EMPLOYER
                            _RollupEmployeesToEmployer = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))
                        Case C_MULTIPLE_CONCURRENT_EMPLOYERS
                            _MultipleConcurrentEmployers = StringParameterValueToBoolean(_Row("Parameter_Name"), _Row("Parameter_Value"))
                        Case C_CRM360_OVERVIEW_YEARS
                            ' Same TryParse guard with a fallback of 3; for example, "5" gives 5
                            ' and "five" gives 3.
                            Dim strCRM360OverviewYears As String = _Row("Parameter_Value")
                            Dim IntegerValue As Integer = 0
                            If (Integer.TryParse(strCRM360OverviewYears, IntegerValue)) Then
                                _CRM360OverviewYears = _Row("Parameter_Value")
                            Else
                                _CRM360OverviewYears = 3
                            End If

                        Case C_WEB_BROWSER_SUPPRESS_JS_ERROR_FLAG
                            ' Only a value equal to N clears the flag. Y, an empty value or any
                            ' other text leaves the field unchanged, and no exception is raised,
                            ' unlike the boolean helper.
                            If (Not _Row("Parameter_Value") Is Nothing) AndAlso (_Row("Parameter_Value") = "N") Then
                                _webBrowserSuppressJSErrorFlag = False
                            End If

                        Case C_SCREEN_LOCKOUT_PERIOD
                            ' Filled by implicit conversion, so the default of 15 holds only when
                            ' the row is absent.
                            _ScreenLockoutPeriod = _Row("Parameter_Value")

                        Case C_ALLOW_DEFAULT_SSO_PASSWORD_RESET_EMAIL
                            ' Same N-only rule as WEB_BROWSER_SUPPRESS_JS_ERROR_FLAG.
                            If (Not _Row("Parameter_Value") Is Nothing) AndAlso (_Row("Parameter_Value") = "N") Then
                                _allowDefaultSSOPasswordResetEmail = False
                            End If

                            'GDPR
                        Case C_GDPR_ENABLE
                            ' Same N-only rule; for any other value the field stays True.
                            If (Not _Row("Parameter_Value") Is Nothing) AndAlso (_Row("Parameter_Value") = "N") Then
                                _gdprEnable = False
                            End If
                        Case C_GDPR_HEAD
                            _gdprHead = _Row("Parameter_Value").ToString()

                        Case C_GDPR_DNN_DEFAULT_STRING
                            _gdprDNNDefaultString = _Row("Parameter_Value").ToString()

                        Case C_GDPR_DEFAULT_EXPIRATION_DAYS
                            _gdprDefaultExpirationDays = _Row("Parameter_Value").ToString()

                        Case C_GDPR_CONSENT_OPTOUT_ACTIVITY_TEXT
                            _gdprConsentOptOutActivityText = _Row("Parameter_Value").ToString()

                        Case C_GDPR_DEFAULT_EMAIL_STRING
                            _gdprDefaultEmailtext = _Row("Parameter_Value").ToString()

                    End Select

                Next

            End If
        Finally
            ' Runs whether the loop finished, threw or never started. Both the held DataSet and
            ' the response's DataSet are emptied, so none of the query result outlives the call.
            If Not (_DS Is Nothing) Then
                _DS.Clear()
            End If

            If Not (_Resp Is Nothing) AndAlso Not (_Resp.DataSet Is Nothing) Then
                _Resp.DataSet.Clear()
            End If

            ' Dropping the references leaves _DS as Nothing after every refresh, which is the
            ' condition Dispose tests.
            _Resp = Nothing
            _SelReq = Nothing
            _DS = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Converts a flag string to Boolean after ToUpper. Y, YES, T and TRUE give True; N, NO, F and
    ''' FALSE give False; so "yes" and "Yes" both give True. ParameterName is used only in the
    ''' exception.
    ''' </summary>
    Private Function StringParameterValueToBoolean(ByVal ParameterName As String, ByVal StringToConvert As String) As Boolean

        ' An empty string is rejected before the Select Case with the same exception as an
        ' unrecognised value, so "" and "1" both throw.
        If StringToConvert.Length = 0 OrElse StringToConvert Is Nothing Then
            Throw New InvalidApplicationParameterException(ParameterName, "Boolean (Y/N,T/F)")
        End If

        ' No trimming is applied, so " Y" with a leading space falls to Case Else and throws.
        Select Case StringToConvert.ToUpper
            Case "Y", "YES", "T", "TRUE"
                Return True

            Case "N", "NO", "F", "FALSE"
                Return False

            Case Else
                Throw New InvalidApplicationParameterException(ParameterName, "Boolean (Y/N,T/F)")

        End Select

    End Function


    ''' <summary>
    ''' Fetches the STARTUP collection from [Global] as an interface-parameter object and sets
    ''' _IsIMSRoleEnabled from it. CType raises InvalidCastException if the collection is of another
    ''' type.
    ''' </summary>
    Public Sub RefreshApplicationInterfaceParameters()
        Dim _IFParam As API.ApplicationInfo.IApplicationInterfaceParameters = CType([Global].GetCollection("STARTUP", "STARTUP", GetType(API.ApplicationInfo.IApplicationInterfaceParameters)), API.ApplicationInfo.IApplicationInterfaceParameters)
        ' All three SSO detail values must be present. For example, a username and password with
        ' an empty web service URL gives False. String.IsNullOrEmpty treats both Nothing and an
        ' empty string as missing.
        If String.IsNullOrEmpty(_IFParam.GetParamDetailValue("SSO", "SSO", "SSO USERNAME")) OrElse String.IsNullOrEmpty(_IFParam.GetParamDetailValue("SSO", "SSO", "SSO PASSWORD")) OrElse String.IsNullOrEmpty(_IFParam.GetParamDetailValue("SSO", "SSO", "IMS WEB SERVICE URL")) Then
            _IsIMSRoleEnabled = False
        Else
            _IsIMSRoleEnabled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when SSN_FORMAT was not read, because the field has no initializer.
    ''' </summary>
    Public ReadOnly Property SsnFormat() As String
        Get
            Return Me._Ssnformat
        End Get
    End Property

    ''' <summary>
    ''' Exposes the ADRINTERFACEINDICATOR value under a different name.
    ''' </summary>
    Public ReadOnly Property AddressValidationInterfaceInstalled() As Boolean
        Get
            Return _AdrInterfaceIndicator

        End Get
    End Property

    Public ReadOnly Property G1C1AddressFormat() As String
        Get
            Return _G1C1AddressFormat
        End Get

    End Property

    Public ReadOnly Property G1C1IgnoreExpiration() As Boolean
        Get
            Return _G1C1IgnoreExpiration
        End Get

    End Property

    Public ReadOnly Property G1C1MatchStrictness() As String
        Get
            Return _G1C1MatchStrictness
        End Get

    End Property

    Public ReadOnly Property G1C1MaxProblemLimit() As Short
        Get
            Return _G1C1MaxProblemLimit
        End Get

    End Property

    Public ReadOnly Property G1C1VanityIndicator() As Boolean
        Get
            Return _G1C1VanityIndicator
        End Get

    End Property

    Public ReadOnly Property DefaultMaxQuerySize() As Integer
        Get
            Return _DefaultMaxQuerySize
        End Get

    End Property

    Public ReadOnly Property PersonifyDatabaseVersion() As String
        Get
            Return _PersonifyDatabaseVersion
        End Get

    End Property

    Public ReadOnly Property CheckForDuplicateEmail() As Boolean
        Get
            Return _CheckDuplEmail
        End Get

    End Property

    Public ReadOnly Property CustomerIDLength() As Short
        Get
            Return _CustomerIDLength
        End Get

    End Property

    Public ReadOnly Property CustomerIDPrefix() As String
        Get
            Return _CustomerIDPrefix
        End Get

    End Property

    Public ReadOnly Property DefaultBillPrimaryEmployer() As Boolean
        Get
            Return _DefaultBillPrimaryEmployer
        End Get
    End Property


    Public ReadOnly Property IncludePrefixInLabelName() As Boolean
        Get
            Return _IncludePrefixInLabelName
        End Get

    End Property

    Public ReadOnly Property UseCredentialsInLabelName() As Boolean
        Get
            Return _UseCredentialsInLabelName
        End Get

    End Property

    Public ReadOnly Property OnlineDuplicateCustomerCheck() As Boolean
        Get
            Return _OnlineDupCustCheck
        End Get

    End Property

    Public ReadOnly Property OrderViewMonthLimit() As Short
        Get
            Return _OrderViewMonthLimit
        End Get

    End Property

    Public ReadOnly Property ViewForCustomerAddress() As Boolean
        Get
            Return _ViewForCustomerAddress
        End Get

    End Property

    Public ReadOnly Property UseBPAAudit() As Boolean
        Get
            Return _UseBPAAudit
        End Get

    End Property

    Public ReadOnly Property ValidateUsSsnFedtaxid() As Boolean
        Get
            Return _ValidateUsSsnFedtaxid
        End Get

    End Property

    Public ReadOnly Property ShowCommitteeCurrentOrganizationUnit() As Boolean
        Get
            Return _SHOW_COMMITTEE_CURRENT_ORGUNIT
        End Get

    End Property

    Public ReadOnly Property UseStoredProcedureForRenewal() As Boolean
        Get
            Return _USE_SP_FOR_RENEWAL
        End Get

    End Property

    Public ReadOnly Property DefaultBatchFormat() As String
        Get
            Return _DEFAULT_BATCH_FORMAT
        End Get

    End Property


    Public ReadOnly Property WriteOffOptionForCancellation() As Boolean
        Get
            Return _WRITE_OFF_OPTION
        End Get

    End Property

    Public ReadOnly Property DeferOrderCalculation() As Boolean
        Get
            Return _DEFER_CALCULATION
        End Get

    End Property

    Public ReadOnly Property OutOfStockBackOrderSplitFlag As Boolean
        Get
            Return _OUT_OF_STOCK_BACK_ORDER_SPLIT_FLAG
        End Get
    End Property


    ''' <summary>
    ''' Parses the stored text on every read. TryParse leaves 0 on failure, so "90" gives 90, while
    ''' "" or "ninety" gives 0.
    ''' </summary>
    Public ReadOnly Property PasswordExpirationPeriod() As Integer
        Get
            Dim Value As Integer
            Integer.TryParse(_PasswordExpirationPeriod, Value)
            Return Value
        End Get
    End Property

    Public ReadOnly Property PasswordValidationMask() As String
        Get
            Return _PasswordValidationMask
        End Get
    End Property

    Public ReadOnly Property PasswordReminderPeriod() As Integer
        Get
            Return _PasswordReminderPeriod
        End Get
    End Property

    Public ReadOnly Property PasswordRepeatLimit() As Integer
        Get
            Return _PasswordRepeatLimit
        End Get
    End Property

    Public ReadOnly Property ShowCodeValue() As Boolean
        Get
            Return _ShowCodeValue
        End Get
    End Property

    Public ReadOnly Property CommitteeMemberRepresentsEmployer() As Boolean
        Get
            Return _CommitteeMemberRepresentsEmployer
        End Get
    End Property

    ''' <summary>
    ''' True only for Y in any case. An absent row leaves the empty default, so the result is False;
    ''' YES or TRUE also give False here, unlike the boolean helper.
    ''' </summary>
    Public ReadOnly Property CanUserSavePassword() As Boolean
        Get
            If _CanUserSavePassword.ToUpper = "Y" Then
                Return True
            End If

            Return False
        End Get

    End Property

    ''' <summary>
    ''' True by default: only N in any case returns False, so an absent row, Y or any other text
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property ShowUnresolvedIssuesPrompt() As Boolean
        Get
            If _ShowUnresolvedIssuesPrompt.ToUpper = "N" Then
                Return False
            End If

            Return True
        End Get

    End Property

    Public ReadOnly Property WebUserNameFormat() As String
        Get
            Return _WebUserNameFormat
        End Get

    End Property

    Public ReadOnly Property WebPasswordGeneration() As String
        Get
            ' Always throws NotSupportedException. The WEB_PASSWORD_GENERATION value is still
            ' stored during the refresh but is never returned.
            Throw New NotSupportedException("WebPasswordGeneration application parameter is deprecated from 7.5.2 onwards")
        End Get

    End Property

    Public ReadOnly Property AuditLoggingComponent() As String
        Get
            Return _AuditLoggingComponent
        End Get

    End Property

    ''' <summary>
    ''' Same TryParse rule as PasswordExpirationPeriod, so unparsable or empty text gives 0.
    ''' </summary>
    Public ReadOnly Property DefaultPledgePeriod() As Integer
        Get
            Dim Value As Integer
            Integer.TryParse(_DefaultPledgePeriod, Value)
            Return Value
        End Get

    End Property

    Public ReadOnly Property DefaultPledgePayFrequency() As String
        Get
            Return _DefaultPledgePayFrequency
        End Get

    End Property

    Public ReadOnly Property CompanyTreeRelationshipType() As String
        Get
            Return _CompanyTreeRelationshipType
        End Get

    End Property

    Public ReadOnly Property CommitteeTreeRelationshipType() As String
        Get
            Return _CommitteeTreeRelationshipType
        End Get

    End Property

    Public ReadOnly Property SubgroupTreeRelationshipType() As String
        Get
            Return _SubgroupTreeRelationshipType
        End Get

    End Property


    Public ReadOnly Property RecalculateNamedAssociateDues() As String
        Get
            Return _RecalculateNamedAssociateDues
        End Get

    End Property

    Public ReadOnly Property AllowEmailingUserPassword() As Boolean
        Get
            Return _AllowEmailingUserPassword
        End Get

    End Property

    Public ReadOnly Property UseCurrencyBasedOnPrimaryAddressOfBillTo() As Boolean
        Get
            Return _UseBillAddressCurrency
        End Get

    End Property

    ''' <summary>
    ''' Parsed on each read in the same way; for example, "25" gives 25 and an absent row gives 0.
    ''' </summary>
    Public ReadOnly Property ProcessNumberOfOrdersPerReceipt() As Integer
        Get
            Dim Value As Integer
            Integer.TryParse(_ProcessNumberOfOrdersPerReceipt, Value)
            Return Value
        End Get

    End Property

    Public ReadOnly Property DedupCDQPService() As String
        Get
            Return _DedupCDQPService
        End Get

    End Property

    Public ReadOnly Property WalkerEmployment() As Boolean
        Get
            Return _WalkerEmployment
        End Get

    End Property

    Public ReadOnly Property PrimaryAddressPropagation() As String
        Get
            Return _PrimaryAddressPropagation
        End Get

    End Property

    Public ReadOnly Property AutoValidateProductSetup() As Boolean
        Get
            Return _AutoValidateProductSetup
        End Get

    End Property

    Public ReadOnly Property StopShippingOnReject() As Boolean
        Get
            Return _StopShippingOnReject
        End Get

    End Property
    Public ReadOnly Property AllowMultipleCreditCardProfiles() As Boolean
        Get
            ' Nothing, empty text and anything other than Y in any case give False; for example,
            ' "y" gives True and "YES" gives False.
            If (String.IsNullOrEmpty(_Allow_Multiple_Credit_Card_Profiles) OrElse _Allow_Multiple_Credit_Card_Profiles.ToUpper() <> "Y") Then
                Return False
            End If
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Carries the trailing slash added during the refresh, or Nothing if no HOME_PAGE_URL row was
    ''' read.
    ''' </summary>
    Public ReadOnly Property HomePageURL() As String
        Get
            Return _HomePageURL
        End Get
    End Property

    Public ReadOnly Property UnifiedSearchURL() As String
        Get
            Return _UnifiedSearchURL
        End Get
    End Property

    Public ReadOnly Property ShowMembershipCurrentOrganizationUnit() As Boolean
        Get
            Return _ShowMembershipCurrentOrganizationUnit
        End Get

    End Property

    ''' <summary>
    ''' Reflects the last RefreshApplicationInterfaceParameters call, not App_Parameter, so
    ''' RefreshApplicationParameters alone does not change it.
    ''' </summary>
    Public ReadOnly Property IsIMSRoleEnabled() As Boolean
        Get
            Return _IsIMSRoleEnabled
        End Get
    End Property

    Public ReadOnly Property UseConstituentImages() As Boolean
        Get
            Return _UseConstituentImages
        End Get

    End Property

    Public ReadOnly Property ApplicationImagesURL() As String
        Get
            Return _ApplicationImagesURL
        End Get

    End Property

    ''' <summary>
    ''' The Boolean field is returned through implicit conversion to String, so callers get the text
    ''' "True" or "False".
    ''' </summary>
    Public ReadOnly Property UseofConstituentRoles() As String
        Get
            Return _UseofConstituentRoles
        End Get
    End Property

    Public ReadOnly Property UseHouseholding() As Boolean
        Get
            Return _UseHouseholding
        End Get
    End Property

    Public ReadOnly Property PrimaryFamilyContactCaption() As String
        Get
            Return _PrimaryFamilyContactCaption
        End Get
    End Property

    Public ReadOnly Property ApplicationRoleIconImagesURL() As String
        Get
            Return _ApplicationRoleIconImagesURL
        End Get
    End Property


    ''' <summary>
    ''' Not range-checked; holds whatever Integer parsed, or 1.
    ''' </summary>
    Public ReadOnly Property CRM360YTDStartMonth() As Integer
        Get
            Return _CRM360YTDStartMonth
        End Get

    End Property
    Public ReadOnly Property ShowCertificationCurrentOrgUnit() As Boolean
        Get
            Return _ShowCertificationCurrentOrgUnit
        End Get

    End Property
    Public ReadOnly Property MultiOrgSwitch() As Boolean
        Get
            Return _MultiOrgSwitch
        End Get
    End Property

    Public ReadOnly Property AllowDiscountRecalculationOnInvoicedLines() As Boolean
        Get
            Return _AllowDiscountRecalculationOnInvoicedLines
        End Get
    End Property

    Public ReadOnly Property ExistingCustomerNewEmployerRule() As String
        Get
            Return _ExistingCustomerNewEmployerRule
        End Get
    End Property

    Public ReadOnly Property UserDefinedAddressValidationServiceName() As String
        Get
            Return _UserDefinedAddressValidationServiceName
        End Get
    End Property

    Public ReadOnly Property UserDefinedAddressValidationServicePointInPolygonDbName() As String
        Get
            Return _UserDefinedAddressValidationServicePointInPolygonDBName
        End Get
    End Property

    Public ReadOnly Property UserDefinedAddressValidationServicePointInPolygonAttributes() As String
        Get
            Return _UserDefinedAddressValidationServicePointInPolygonAttributes
        End Get
    End Property
    Public ReadOnly Property CalculateEngamentScorePoint() As Boolean
        Get
            Return _CalculateEngamentScorePoint
        End Get
    End Property

    Public ReadOnly Property RollupEmployeesToEmployer() As Boolean
        Get
            Return _RollupEmployeesToEmployer
        End Get
    End Property
    Public ReadOnly Property MultipleConcurrentEmployers() As Boolean
        Get
            Return _MultipleConcurrentEmployers
        End Get
    End Property
    Public ReadOnly Property CRM360OverviewYears() As Integer
        Get
            Return _CRM360OverviewYears
        End Get
    End Property

    ''' <summary>
    ''' True unless a refresh has seen WEB_BROWSER_SUPPRESS_JS_ERROR_FLAG equal to N.
    ''' </summary>
    Public ReadOnly Property WebBrowserSuppressJSError() As Boolean
        Get
            Return _webBrowserSuppressJSErrorFlag
        End Get
    End Property

    Public ReadOnly Property ScreenLockoutPeriod() As Integer
        Get
            Return _ScreenLockoutPeriod
        End Get
    End Property

    Public ReadOnly Property AllowDefaultSSOPasswordResetEmail() As Boolean
        Get
            Return _allowDefaultSSOPasswordResetEmail
        End Get
    End Property


    ''' <summary>
    ''' True unless a refresh has seen GDPR_ENABLE equal to N.
    ''' </summary>
    Public ReadOnly Property GDPREnable() As Boolean
        Get
            Return _gdprEnable
        End Get
    End Property

    Public ReadOnly Property GDPRHead() As String
        Get
            Return _gdprHead
        End Get
    End Property

    Public ReadOnly Property GDPR_DNN_DEFAULT_STRING() As String
        Get
            Return _gdprDNNDefaultString
        End Get
    End Property

    ''' <summary>
    ''' Returned as raw text; no numeric parsing is done for the expiration days.
    ''' </summary>
    Public ReadOnly Property GDPR_DEFAULT_EXPIRATION_DAYS() As String
        Get
            Return _gdprDefaultExpirationDays
        End Get
    End Property

    Public ReadOnly Property GDPR_CONSENT_OPTOUT_ACTIVITY_TEXT() As String
        Get
            Return _gdprConsentOptOutActivityText
        End Get
    End Property

    Public ReadOnly Property GDPR_DEFAULT_EMAIL_STRING() As String
        Get
            Return _gdprDefaultEmailtext
        End Get
    End Property

    ''' <summary>
    ''' Clears and disposes _DS if one is still held, then drops the reference. The typed fields are
    ''' left alone, so properties still return their values after Dispose.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _DS Is Nothing Then
            _DS.Clear()
            _DS.Dispose()
        End If

        _DS = Nothing

    End Sub

End Class

End Namespace
