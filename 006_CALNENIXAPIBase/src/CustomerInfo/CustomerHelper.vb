' Static helpers that build SqlObjects requests and run them through [Global].App.Execute to
' update activity email data, check staff assignment rules, test whether a record exists and look
' up a household. Other helpers read handler interface parameters and configuration settings to
' decide which credit card profile fields may be edited and which address validator to call. The
' class keeps no state between calls. The query helpers read only the first table of the result
' DataSet. AddressInterfaceCheck is one of the inputs GetValidatedAddress uses to pick a
' validator.
Imports CALNENIX.API.Core
Imports CALNENIX.Server.CDQP.Messages

Namespace CustomerInfo

    <Serializable()> _
    Public Class CustomerHelper

        ''' <summary>
        ''' Writes Header and FileName onto the CUS_ACTIVITY row with this ActivityId. Nothing
        ''' happens when the id is zero or negative or the header is empty, but FileName is written
        ''' even when it is empty. The Execute result is discarded, so the caller cannot tell
        ''' whether the update failed.
        ''' </summary>
        Public Shared Sub UpdateActivityEmailHeader(ByVal ActivityId As Long, ByVal Header As String, ByVal FileName As String)
            If ActivityId > 0 AndAlso
               Not String.IsNullOrEmpty(Header) Then

                Dim clsUpdate As SqlObjects.IUpdateRequest = New SqlObjects.UpdateRequest("CUS_ACTIVITY")
                clsUpdate.UpdateParameters.Add("CUS_ACTIVITY", "EMAIL_HEADER", "p_EMAIL_HEADER", Header)
                clsUpdate.UpdateParameters.Add("CUS_ACTIVITY", "EMAIL_FILE", "p_EMAIL_FILE", FileName)
                clsUpdate.Parameters.Add("CUS_ACTIVITY", "CUS_ACTIVITY_ID", "p_CUS_ACTIVITY_ID", ActivityId)
                Call [Global].App.Execute(clsUpdate)
            End If
        End Sub

        ''' <summary>
        ''' Returns True only when assignment rows exist for this org, unit and topic and none of
        ''' them has CurrentStaff as STAFF_USER_ID. For example, if the rows hold staff A and B,
        ''' CurrentStaff "B" gives False and "C" gives True. No rows or a failed query also give
        ''' False.
        ''' </summary>
        Public Shared Function IsAutoAssignStaff(ByVal OrgId As String, _
                                                 ByVal OrgUnitId As String,
                                                 ByVal CallTopicCode As String, _
                                                 ByVal CallTopicSubcode As String, _
                                                 ByVal CurrentStaff As String) As Boolean
            Dim blnAutoAssignStaff As Boolean = False
            Dim clsSelect As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("MRM_STAFF_ASSIGNMENT")

            With clsSelect
                .Tables.Add("MRM_STAFF_ASSIGNMENT")
                .Tables("MRM_STAFF_ASSIGNMENT", "MRM_STAFF_ASSIGNMENT").ResultColumns.Add("STAFF_USER_ID", "STAFF_USER_ID")
                .Parameters.Add("MRM_STAFF_ASSIGNMENT", "ORG_ID", "ORG_ID", OrgId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                .Parameters.Add("MRM_STAFF_ASSIGNMENT", "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                ' An empty topic code does not drop the filter. It matches only rows whose
                ' CALL_TOPIC_CODE is NULL, so topic-specific rules are not picked up for calls
                ' that have no topic.
                If Not String.IsNullOrEmpty(CallTopicCode) Then
                    .Parameters.Add("MRM_STAFF_ASSIGNMENT", "CALL_TOPIC_CODE", "CALL_TOPIC_CODE", CallTopicCode, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                Else
                    .Parameters.Add("MRM_STAFF_ASSIGNMENT", "CALL_TOPIC_CODE", "CALL_TOPIC_CODE", "", ParameterDirection.Input, SqlObjects.QueryOperatorType.IsNull)
                End If

                ' The subcode works the same way as the topic code, so an empty subcode matches
                ' only rows whose CALL_TOPIC_SUBCODE is NULL.
                If Not String.IsNullOrEmpty(CallTopicSubcode) Then
                    .Parameters.Add("MRM_STAFF_ASSIGNMENT", "CALL_TOPIC_SUBCODE", "CALL_TOPIC_SUBCODE", CallTopicSubcode, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                Else
                    .Parameters.Add("MRM_STAFF_ASSIGNMENT", "CALL_TOPIC_SUBCODE", "CALL_TOPIC_SUBCODE", "", ParameterDirection.Input, SqlObjects.QueryOperatorType.IsNull)
                End If
            End With

            Dim clsResult As SqlObjects.IQueryResult = [Global].App.Execute(clsSelect)
            If clsResult IsNot Nothing AndAlso
               clsResult.Success AndAlso
               clsResult.DataSet.Tables(0).Rows.Count > 0 Then
                ' Quotes are doubled so that an id such as O'Neil keeps the DataTable.Select
                ' filter expression valid. A Nothing staff id is searched as an empty string.
                blnAutoAssignStaff = (clsResult.DataSet.Tables(0).Select(String.Format("STAFF_USER_ID='{0}'", If(CurrentStaff, String.Empty).Replace("'", "''"))).Length = 0)
            End If

            Return (blnAutoAssignStaff)
        End Function

        ''' <summary>
        ''' The result starts as True, so a Nothing table name, a Nothing value table or an
        ''' unsuccessful query all report the record as existing. Each key in ColumnNameValues
        ''' becomes one condition. An empty value table sends an exists request with no conditions.
        ''' </summary>
        Public Shared Function IsRecordExist(TableName As String, ColumnNameValues As Hashtable, ColumnOperator As Hashtable) As Boolean
            Dim bRecordExist As Boolean = True
            If ColumnNameValues IsNot Nothing AndAlso TableName IsNot Nothing Then
                Dim clsExists As New SqlObjects.ExistsRequest(TableName)
                clsExists.Tables.Add(TableName)

                Dim [Operator] As SqlObjects.QueryOperatorType
                For Each key As String In ColumnNameValues.Keys
                    ' A Hashtable returns Nothing for a missing key, so this test covers both a
                    ' missing operator table and a key that has no operator. Both cases fall back
                    ' to EqualTo.
                    If ColumnOperator IsNot Nothing AndAlso
                        ColumnOperator(key) IsNot Nothing Then
                        ' The stored Object is converted to QueryOperatorType, so every value in
                        ' ColumnOperator must be convertible to that enum or this line throws.
                        [Operator] = ColumnOperator(key)
                    Else
                        [Operator] = SqlObjects.QueryOperatorType.EqualTo
                    End If
                    clsExists.QueryParameters.Add(TableName, key, key, ColumnNameValues(key), ParameterDirection.Input, [Operator])
                Next

                Dim clsResult As SqlObjects.IQueryResult = [Global].App.Execute(clsExists)
                If clsResult.Success Then
                    If clsResult.DataSet.Tables(0).Rows.Count > 0 Then
                        bRecordExist = True
                    Else
                        bRecordExist = False
                    End If
                End If
            End If
            Return bRecordExist
        End Function

        ''' <summary>
        ''' Returns the CUS_Household_ID of one member row for the customer pair, or an empty string
        ''' when there is no row or the query fails. No ordering is requested, so if the customer
        ''' belongs to several households, the database decides which one is returned.
        ''' </summary>
        Public Shared Function GetHouseholdIdForCustomer(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As String
            Dim HouseholdId As String = String.Empty

            Dim clsSelect As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("CUS_HH_MEMBER")
            With clsSelect
                .Tables.Add("CUS_HH_MEMBER")
                .Tables("CUS_HH_MEMBER", "CUS_HH_MEMBER").ResultColumns.Add("CUS_Household_ID", "CUS_Household_ID")
                .Parameters.Add("CUS_HH_MEMBER", "MASTER_CUSTOMER_ID", "P_MASTER_CUSTOMER_ID", MasterCustomerId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                .Parameters.Add("CUS_HH_MEMBER", "SUB_CUSTOMER_ID", "P_SUB_CUSTOMER_ID", SubCustomerId, ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo)
                .MaxRows = 1
            End With

            Dim clsResult As SqlObjects.IQueryResult = [Global].App.Execute(clsSelect)
            If clsResult IsNot Nothing AndAlso
               clsResult.Success AndAlso
               clsResult.DataSet.Tables(0).Rows.Count = 1 Then
                ' ToString turns a DBNull household id into an empty string, so a NULL column
                ' reads the same as no row.
                HouseholdId = clsResult.DataSet.Tables(0).Rows(0)("CUS_Household_ID").ToString()
            End If
            Return HouseholdId
        End Function
        ''' <summary>
        ''' Returns "EXPIRATION_DATE,ADDRESS", "ADDRESS" or "NONE" based on the handler's
        ''' ALLOW_CHANGES_TO_CREDIT_CARD_PROFILE parameter. A missing parameter, NEVER, or any value
        ''' that StringInArr does not match against ALWAYS or BEFORE EXPIRATION falls through to the
        ''' final "NONE".
        ''' </summary>
        Public Shared Function AllowEditCreditCardProperties(ByVal ProfileDate As Date, ByVal ExpirationDate As Date, ByVal PaymentHandler As String) As String
            Dim PaymentValidity As String = [Global].InterfaceParameters.GetParamValue(PaymentHandler, "ALLOW_CHANGES_TO_CREDIT_CARD_PROFILE")
            If Not String.IsNullOrEmpty(PaymentValidity) Then
                If PaymentValidity.ToUpper() <> "NEVER" Then
                    If Common.Utilities.StringInArr(PaymentValidity.ToUpper(), "ALWAYS", "BEFORE EXPIRATION") Then
                        Dim sAllowExpDateChange As String = [Global].InterfaceParameters.GetParamValue(PaymentHandler, "ALLOW_EXPIRATION_DATE_CHANGE")
                        If PaymentValidity.ToUpper() = "ALWAYS" Then
                            ' The expiration flag must be exactly "Y" (case-sensitive). Any other
                            ' value restricts the ALWAYS mode to the address only.
                            If Not String.IsNullOrEmpty(sAllowExpDateChange) AndAlso sAllowExpDateChange = "Y" Then
                                Return "EXPIRATION_DATE,ADDRESS"
                            Else
                                Return "ADDRESS"
                            End If
                        Else
                            ' Under BEFORE EXPIRATION, an unset ProfileDate (Date.MinValue) grants
                            ' both fields. In that case neither the expiration flag nor the card's
                            ' expiry is checked.
                            If ProfileDate = Date.MinValue Then
                                Return "EXPIRATION_DATE,ADDRESS"
                            Else
                                ' A card whose expiration date is earlier than today's server date
                                ' is locked entirely.
                                If ExpirationDate < [Global].ServerDateTime.Date Then
                                    Return "NONE"
                                Else
                                    Dim sValidPeriod As String = [Global].InterfaceParameters.GetParamValue(PaymentHandler, "CREDIT_CARD_PROFILE_VALID_PERIOD")
                                    Dim iValidPeriod As Integer
                                    ' ALWAYS skips the period check. Otherwise the period is a
                                    ' number of days added to ProfileDate. For example, with "30",
                                    ' the card stays editable until ProfileDate plus 30 days,
                                    ' including that day, and becomes "NONE" the day after. A
                                    ' non-numeric value also gives "NONE".
                                    If sValidPeriod.ToUpper() = "ALWAYS" OrElse
                                       (Integer.TryParse(sValidPeriod, iValidPeriod) AndAlso ProfileDate.AddDays(iValidPeriod) >= [Global].ServerDateTime.Date) Then
                                        If sAllowExpDateChange = "Y" Then
                                            Return "EXPIRATION_DATE,ADDRESS"
                                        Else
                                            Return "ADDRESS"
                                        End If
                                    Else
                                        Return "NONE"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Return "NONE"
        End Function

        ''' <summary>
        ''' Returns Nothing when neither validator applies. Otherwise the result comes from
        ''' whichever validator the settings select.
        ''' </summary>
        Public Shared Function GetValidatedAddress(Address1 As String, Address2 As String, Address3 As String, Address4 As String, City As String, State As String, PostalCode As String, CountryCode As String, CompanyName As String, BaseCountryCode As String) As ValidateAddressResponse
            Dim response As ValidateAddressResponse = Nothing
            'Check if enabled in config
            Dim strEnabled As String = CALNENIX.Configuration.Settings.GetStringValue("ThirdPartyInterfaces", "GroupOneValidation", "Enabled")
            ' The GroupOne setting counts as enabled unless it reads "false", while the
            ' user-defined setting counts only when it reads "true". If GroupOne is off, or this
            ' country has no address interface, the user-defined service must be on or no
            ' validation runs.
            If strEnabled.ToLower() = "false" OrElse Not AddressInterfaceCheck(CountryCode) Then
                strEnabled = CALNENIX.Configuration.Settings.GetStringValue("ThirdPartyInterfaces", "UserDefinedAddressValidatorService", "Enabled")
                If strEnabled.ToLower() <> "true" Then
                    Return Nothing
                End If
            End If

            ' The user-defined validator takes precedence whenever it is enabled, even when
            ' GroupOne is enabled and the country qualifies for it.
            If CALNENIX.Configuration.Settings.GetStringValue("ThirdPartyInterfaces",
                                                       "UserDefinedAddressValidatorService",
                                                       "Enabled").ToLower() = "true" Then
                response = ThirdPartyInterfaces.CDQP.UserDefinedAddressValidationManger.GetValidatedAddressFromUserDefinedValidator(Address1, Address2, Address3, Address4, City, State, CountryCode, PostalCode,
                                                                                                                         CompanyName, [Global].App.ApplicationRuntimeParameters.UserDefinedAddressValidationServicePointInPolygonAttributes,
                                                                                                                         [Global].App.ApplicationRuntimeParameters.UserDefinedAddressValidationServicePointInPolygonDbName,
                                                                                                                         [Global].App.ApplicationRuntimeParameters.UserDefinedAddressValidationServiceName)
            Else
                ' Only this path uses BaseCountryCode. The user-defined path instead takes
                ' point-in-polygon attributes, a database name and a service name from the runtime
                ' parameters.
                response = ThirdPartyInterfaces.CDQP.ValidateAddressManager.ValidateAddress(BaseCountryCode, CompanyName, Address1, Address2, Address3, Address4, City, State,
                                                                           PostalCode, CountryCode)
            End If
            Return response
        End Function

        ''' <summary>
        ''' Returns False only when the country is cached and its AddressInterfaceString is empty or
        ''' NONE (in any case). Unknown country codes return True, so GetValidatedAddress still
        ''' treats them as eligible for GroupOne.
        ''' </summary>
        Public Shared Function AddressInterfaceCheck(ByVal CountryCode As String) As Boolean
            If Not CachedApplicationData.ApplicationDataCache.Country(CountryCode) Is Nothing Then
                If String.IsNullOrEmpty(CachedApplicationData.ApplicationDataCache.Country(CountryCode).AddressInterfaceString) OrElse Common.Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.Country(CountryCode).AddressInterfaceString.ToUpper(), "NONE") Then
                    Return False
                End If
            End If
            Return True
        End Function
    End Class


End Namespace
