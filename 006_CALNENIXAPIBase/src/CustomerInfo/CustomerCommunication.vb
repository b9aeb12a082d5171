#Region " Imports "
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports System.Text
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.SSOWebService
Imports CALNENIX.API.SSOLoginManager
Imports CALNENIX.Interfaces
Imports CALNENIX.API.CustomerInfo
#End Region

Namespace CustomerInfo

''' <summary>
''' A customer contact entry (phone, mobile, fax or email) that keeps one primary entry per type,
''' checks and formats phone parts per country, and keeps the SSO login email in step with the
''' primary email.
''' </summary>
<Serializable()> Public Class CustomerCommunication
	Inherits CALNENIX.API.Generated.CustomerInfo.CustomerCommunication

#Region " Private Members "

	''' <summary>
	''' When set, GetCommands first demotes every primary email row with this search address, unless
	''' the customer is being added.
	''' </summary>
	Private _RemovePrimaryFlagForEmail As Boolean = False
    Private _NewPrimaryEmail As Boolean = False

	' used to hold input phone number in order to return it to user in format specified in format mask
	Private _InputPhoneNumber As String

	' serves as cache, storing reference to object when not already returned from the ModelCatalogCache
	Private _oCustomerPhoneStructures As ICustomerPhoneStructures

#End Region

#Region " Constructors "

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
		With Me
			' Rows created inside a collection start with blank type and location codes.
			.CommLocationCode.Code = ""
			.CommTypeCode.Code = ""
		End With
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

#End Region

#Region " Checking Process "

	Protected Overrides Sub BuildRow()
		Dim CountryTempCode As String = ""
		MyBase.BuildRow()
		' A blank country takes the organization's default. The value goes through the CountryCode
		' property, so the phone country code is derived as well.
		If (Me.CountryCode.Length = 0) Then
			CountryTempCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString
			If CountryTempCode.Trim.Length > 0 Then
				Me.CountryCode = CountryTempCode
			End If
		End If

		SetReadOnlyAndRequired()
	End Sub

	Public Overrides Sub OnFillComplete()
		MyBase.OnFillComplete()
		' The read-only states depend on loaded values, so they are recomputed after a fill.
		SetReadOnlyAndRequired()

	End Sub

	Public Overridable Sub PerformSSOSyncOperation()

		' Sync runs only when validation left no errors, so a rejected record never changes the
		' SSO login.
		If (Me.ValidationIssues.ErrorCount = 0) Then
			'First Check if SSO sync is required.
			'Perform Sync operation
			Dim oSSOLoginManager As SSOLoginManager = GetSSOLoginManagerHelpInstance()
            If (oSSOLoginManager.IsSSOEnable AndAlso Me.PrimaryFlag AndAlso Me.CommTypeCodeString = "EMAIL") Then
                Dim oSSOCustomerGetResult As SSOCustomerGetResult = Nothing

                Try
					'First Check if customer record
					'exists at SSO DB with same email address which is used to login. We are using MasterCustomerId and Sub_CustomerId for it.
					oSSOCustomerGetResult = oSSOLoginManager.GetSSOCustomerRecordByVendorCustomerId(Me.MasterCustomerId, Me.SubCustomerId)
					If (oSSOCustomerGetResult.UserExists) Then
						' Sync SSO and DB of Email Address if SSO Customer already exists and SSO-UserName and email address in DB were same (No Change of SSO Username flag )
						' It should also sync cases if user is trying change SSO-UserName-email as s/he is CALNENIX and primary email(username)
						If (oSSOLoginManager.UpdateSSOUserEmailByCalnenixCustomerId(oSSOCustomerGetResult.Email, Me.SearchPhoneAddress, Me.MasterCustomerId, Me.SubCustomerId)) Then
                            ' sync success , now check if SSO user name has been changed successfully
                            Dim ErrorMessage As String = String.Empty
                            ' The user name is only checked when this record became the single
                            ' primary email and the SSO user name differs from the new address.
                            If (Me._NewPrimaryEmail AndAlso Not Utilities.StringsEqual(oSSOCustomerGetResult.UserName, Me.SearchPhoneAddress)) Then
                                ' The vendor customer id is passed as "MasterId|SubId", for
                                ' example "000123|0".
                                Dim DoesSSOUserNameExistsResponse As CALNENIX.Enumerations.SSOUserNameExistsResponse = oSSOLoginManager.DoesSSOUserNameExists(Me.SearchPhoneAddress, Me.MasterCustomerId & "|" & Me.SubCustomerId.ToString, ErrorMessage, "")
                                If (DoesSSOUserNameExistsResponse = CALNENIX.Enumerations.SSOUserNameExistsResponse.SSOUserNameExist) Then
                                    Me.WebUserIdChanged = True
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure while talking to the SSO service becomes a generic issue on this
                    ' record. ClearPrimaryEmailIssues removes it again at the start of the next
                    ' Validate.
                    SSO_GenericErrorIssue.Assert(True, Me, "Unable to connect to authentication service. Please try again.")
                End Try
            End If
        End If
    End Sub

    Public Overrides Sub Validate()
        MyBase.Validate()
        Dim IsDigitalSubscriptionEmailRecordDuplicateCheckRequired As Boolean = False
        Dim isFieldValueChanged As Boolean = False
        Dim isNewEmail As Boolean = False
        Dim IsPrimaryEmailAddressChangeEvent As Boolean = False
        ' Issues raised by earlier passes are removed first, so each pass reports only what is
        ' still true.
        ClearPrimaryEmailIssues()
        ' A record already marked as validated drops every issue, including those raised by
        ' MyBase.Validate, and skips all checks below.
        If Me.IsCommunicationValidated = True Then
            Me.ValidationIssues.RemoveAll()
            Exit Sub
        End If

        'if this is new record being created via addrow method on customer communication collection, the new record won't be associated to parent customer object and parent customer object will be nothig,
        'The CUSTOMER IS NEW field will be used to determine whether customer is new in such case
        ' checking its raw value may result in error if customer field is configured as read only
        If (Not Me.ParentObject Is Nothing) AndAlso (TypeOf Me.ParentObject Is API.CustomerInfo.ICustomer) Then
            isNewEmail = CType(Me.ParentObject, API.CustomerInfo.ICustomer).IsNewObjectFlag
        End If
        ' The duplicate check runs only for added records of an existing customer. A new customer
        ' has no saved rows to collide with.
        If (Not isNewEmail AndAlso Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added AndAlso IsRecordDuplicate()) Then
            CommunicationRecordAlreadyExistsIssue.Assert(True, Me.ValidationIssues, Me)
        Else
            CommunicationRecordAlreadyExistsIssue.Assert(False, Me.ValidationIssues, Me)
        End If

        If (Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added) Then
            ' for new Emails ,check if digital subscription flag is true
            IsDigitalSubscriptionEmailRecordDuplicateCheckRequired = Me.SourceRow.Item("USE_FOR_DIGITAL_SUBSCRIPTION_FLAG") = "Y"
        End If

        If (Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified) Then
            ' check if the primary flag is being changed
            IsPrimaryEmailAddressChangeEvent = Me.SourceRow.Item("Primary_Flag", DataRowVersion.Original) <> Me.SourceRow.Item("Primary_Flag")
            ' for modified Emails ,check if digital subscription flag value has changed and is true
            IsDigitalSubscriptionEmailRecordDuplicateCheckRequired = ((Me.SourceRow.Item("USE_FOR_DIGITAL_SUBSCRIPTION_FLAG", DataRowVersion.Original) <> Me.SourceRow.Item("USE_FOR_DIGITAL_SUBSCRIPTION_FLAG") AndAlso Me.SourceRow.Item("USE_FOR_DIGITAL_SUBSCRIPTION_FLAG") = "Y"))
            ' if email address has been changed then validate for duplicate primary email address 
            ' search phone address is a computed field and can be changed by changing email adrress
            isFieldValueChanged = Not (IsDBNull(Me.SourceRow.Item("SEARCH_PHONE_ADDRESS")) OrElse String.IsNullOrEmpty(Me.SourceRow.Item("SEARCH_PHONE_ADDRESS")) OrElse (Me.SourceRow.Item("SEARCH_PHONE_ADDRESS", DataRowVersion.Original).ToString = Me.SourceRow.Item("SEARCH_PHONE_ADDRESS").ToString))
        End If
        'CALNENIX supports only one primary communication method per type 
        '(one primary phone, one primary email, one primary fax, one primary mobile)
        If ((Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added OrElse IsPrimaryEmailAddressChangeEvent) AndAlso Not isNewEmail) Then
            ' Returning here also skips the phone format checks and the SSO sync until the
            ' duplicate primary prompt is resolved.
            If (IsPrimaryRecordDuplicate()) Then Exit Sub
        End If

        ' Records already saved skip the duplicate primary email check unless the primary flag or
        ' the search address changed.
        If (Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Added AndAlso Not (IsPrimaryEmailAddressChangeEvent OrElse isFieldValueChanged)) Then
            GoTo SkipDuplicatePrimaryEmailCheck
            ' no need to check for duplicate primary email record duplicacy
        End If
        'There is/was a primary communication record for communication type=email, do not permit multiple primary email communication methods
        'Findobject will not work in case of added and modified record state (clear issue logged for old record scenariio if it was new/modified object)
        'Compare old and new record for defaut value to write in issue


        If (IsPrimaryEmailRecordDuplicate()) Then Exit Sub
SkipDuplicatePrimaryEmailCheck:


        ' _NewPrimaryEmail is only assigned here, so it keeps its last value across later Validate
        ' calls that skip this branch. PerformSSOSyncOperation reads it to decide whether to check
        ' the SSO user name.
        If IsPrimaryEmailAddressChangeEvent AndAlso Utilities.StringsEqual(Me.CommTypeCodeString, "EMAIL") AndAlso _
                        Not Me.CustomerInfo Is Nothing AndAlso _
                        Not String.IsNullOrEmpty(Me.CustomerInfo.SSOWebUserID) AndAlso _
                        Not Me.Container Is Nothing AndAlso Me.Container.Count > 0 Then

            'Counting the collection to determine that all email fields are ACTIVE FLAG = Y, PRIMARY FLAG = Y, COMM_TYPE_CODE = EMAIL 
            Dim isSinglePrimaryEmail As Boolean = (From email As CALNENIX.API.CustomerInfo.ICustomerCommunication In Me.Container
                                   Where email.ActiveFlag AndAlso _
                                   email.CommTypeCodeString = "EMAIL" AndAlso _
                               email.PrimaryFlag
                                   Select email).Count() = 1

            _NewPrimaryEmail = isSinglePrimaryEmail
        End If
        If (IsDigitalSubscriptionEmailRecordDuplicateCheckRequired AndAlso IsDigitalSubscriptionEmailRecordDuplicate()) Then
            ' only one digital subscription should only be allowed at a time for a customer record
            Exit Sub
        End If

        ' The phone parts are checked in the order area, country, extension, number. Checking
        ' stops at the first invalid part, so only that part's issues appear in this pass.
        If Me.CommTypeCodeString.ToUpper = "PHONE" OrElse Me.CommTypeCodeString.ToUpper = "MOBILE" OrElse Me.CommTypeCodeString.ToUpper = "FAX" Then

            'Start to check the phone format work--------------------
            If Not IsPhoneFormatValid("PHONE_AREA_CODE", Me.PhoneAreaCode) Then Exit Sub
            If Not IsPhoneFormatValid("PHONE_COUNTRY_CODE", Me.PhoneCountryCode) Then Exit Sub
            If Not IsPhoneFormatValid("PHONE_EXTENSION", Me.PhoneExtension) Then Exit Sub
            If Not IsPhoneFormatValid("PHONE_NUMBER", Me.PhoneNumber) Then Exit Sub
            'End the "end to check the phone format work-----------------------------------------
        End If
        'Start to Sync customer EmailAddress with SSO DB if PRIMARY FLAG - on ,
        ' COMM_TYPE_CODE - EMAIL and USE FOR WEB PASSWORD - on.
        PerformSSOSyncOperation()
    End Sub

	''' <summary>
	''' The read-only state is lifted only for this assignment and restored afterwards. This lets
	''' ActiveFlag change the flag even where SetReadOnlyAndRequired has locked it.
	''' </summary>
	Private Sub SetPrimaryFlag(ByVal boolPrimaryFlag As Boolean)
		Dim OldReadOnly As Boolean = Me.ReadOnly("PrimaryFlag")
		Dim OldReadOnlyUpdate As Boolean = Me.Schema.Item("PrimaryFlag").IsReadOnly.OnUpdate
		Dim OldReadOnlyInsert As Boolean = Me.Schema.Item("PrimaryFlag").IsReadOnly.OnInsert
		Me.ReadOnly("PrimaryFlag") = False
		Me.Schema.Item("PrimaryFlag").IsReadOnly.OnUpdate = False
		Me.PrimaryFlag = boolPrimaryFlag
		Me.ReadOnly("PrimaryFlag") = OldReadOnly
		Me.Schema.Item("PrimaryFlag").IsReadOnly.OnUpdate = OldReadOnlyUpdate
		Me.Schema.Item("PrimaryFlag").IsReadOnly.OnInsert = OldReadOnlyInsert
	End Sub

	Private Sub ClearPrimaryEmailIssues()
		If Me.ValidationIssues.Contains(SSO_EmailAlreadyExistForAnotherCustomerIssue.GetKey(Me)) Then
			Me.ValidationIssues.Remove(SSO_EmailAlreadyExistForAnotherCustomerIssue.GetKey(Me))
		End If
		If Me.ValidationIssues.Contains(PrimaryEmailAlreadyExistForAnotherCustomerIssue.GetKey(Me)) Then
			Me.ValidationIssues.Remove(PrimaryEmailAlreadyExistForAnotherCustomerIssue.GetKey(Me))
		End If
		If Me.ValidationIssues.Contains(SSO_GenericErrorIssue.GetKey(Me)) Then
			Me.ValidationIssues.Remove(SSO_GenericErrorIssue.GetKey(Me))
		End If
		If Me.ValidationIssues.Contains(DigitalSubscriptionEmailAlreadyExists.GetKey(Me)) Then
			Me.ValidationIssues.Remove(DigitalSubscriptionEmailAlreadyExists.GetKey(Me))
		End If
		If Me.ValidationIssues.Contains(PrimaryEmailRequiredForSSOUser.GetKey(Me)) Then
			Me.ValidationIssues.Remove(PrimaryEmailRequiredForSSOUser.GetKey(Me))
		End If
	End Sub

	Public Overrides Function IsRecordDuplicate() As Boolean
		Dim sr As New SelectRequest()
		Try
			With sr
				.AddColumn("count(*)")
				.AddTable("cus_communication", "")
				.AddCondition(" Master_Customer_Id=" & CALNENIX.Common.Functions.QuoteString(Me.MasterCustomerId))
				.AddCondition(" Sub_Customer_Id=" & Me.SubCustomerId.ToString)
				.AddCondition(" comm_type_code=" & CALNENIX.Common.Functions.QuoteString(Me.CommTypeCodeString))
				.AddCondition(" comm_location_code=" & CALNENIX.Common.Functions.QuoteString(Me.CommLocationCodeString))

			End With
			' Any saved row with the same customer, type and location counts, active or not. On a
			' query error, a SQL issue is added and the method returns False.
			Return RowsExistForQuery(sr)
		Catch ex As SystemException
			Me.ValidationIssues.Add(New ValidationIssues.SQLValidationIssue(ex.Message + " IsRecordDuplicate " + Me.GetType.ToString))
		Finally
			sr = Nothing
		End Try
		Return False
	End Function

	Private Function IsPrimaryActiveRecordExistForCommTypeCode() As Boolean
		Dim bResult As Boolean = True
		' The default is True, so a failed query counts as an existing active primary. ActiveFlag
		' then leaves the record non-primary.
		Dim exists As New SqlObjects.ExistsRequest("cus_communication")

		With exists
			.Tables.Add("cus_communication")
			.QueryParameters.Add("cus_communication", "Master_Customer_Id", "Master_Customer_Id", Me.MasterCustomerId)
			.QueryParameters.Add("cus_communication", "Sub_Customer_Id", "Sub_Customer_Id", Me.SubCustomerId)
			.QueryParameters.Add("cus_communication", "comm_type_code", "comm_type_code", Me.CommTypeCodeString)
			.QueryParameters.Add("cus_communication", "active_flag", "active_flag", "Y")
			.QueryParameters.Add("cus_communication", "primary_flag", "primary_flag", "Y")
		End With

		Dim result As SqlObjects.IQueryResult = App.Execute(exists)
		If (result.Success = True) Then
			bResult = result.DataSet.Tables(0).Rows.Count > 0
		End If
		Return bResult
	End Function

	Private Function IsPrimaryRecordDuplicate() As Boolean
		'Duplicate email validation should not be run when this record has not been marked the PRIMARY PHONE for this customer.
		Dim IsDuplicate As Boolean = False
		Dim sKey As String = "PRIMARY_RECORD" & Me.MasterCustomerId & Me.SubCustomerId.ToString & Me.CommTypeCodeString & Me.CommLocationCodeString
		Dim oIssues As IIssuesCollection = Me.ValidationIssues
		Dim DuplicatePrimaryCommunicationMethodSpecifiedIssueIssue As API.Core.Validation.IIssue
    
        ' You can have only one primary receord duplicate fax, phone, mobile(phone), email record
		IsDuplicate = False

		If (Not Me.PrimaryFlag) Then
			DuplicatePrimaryCommunicationMethodSpecifiedIssue.Assert(False, Me.ValidationIssues, Me)
			Return False
		End If

		' check database for duplicate primary record
		IsDuplicate = CheckDBIfExistsDuplicatePrimariesForCustomer()

		sKey = DuplicatePrimaryCommunicationMethodSpecifiedIssue.GetKey(Me)
		DuplicatePrimaryCommunicationMethodSpecifiedIssueIssue = Me.ValidationIssues.Item(sKey)
        ' The first pass raises the issue as a prompt and returns True, which makes Validate stop
        ' early. The answer is handled on the next pass.
        If (DuplicatePrimaryCommunicationMethodSpecifiedIssueIssue Is Nothing) Then
            ' issue does not exist
            ' check if customer id of existing primary record is the same as this record's customer id
			If IsDuplicate Then
				Me.ValidationIssues.Add(New DuplicatePrimaryCommunicationMethodSpecifiedIssue(Me))
			Else
				' not case of duplicate object
			End If
		Else
			' issue does exist, check if user answered 'No' to prompt 
			If IsDuplicate AndAlso DuplicatePrimaryCommunicationMethodSpecifiedIssueIssue.Responded AndAlso DuplicatePrimaryCommunicationMethodSpecifiedIssueIssue.Response.StandardResponseValue = StandardResponseEnum.No Then
				Me.PrimaryFlag = False
			End If

            ' Any response to the prompt, Yes or No, removes the issue and lets the save go on.
            ' With Yes the flag stays set, and GetCommands adds the demotion of the existing
            ' primary. With No the flag was cleared just above.
            If (Not IsDuplicate OrElse DuplicatePrimaryCommunicationMethodSpecifiedIssueIssue.Responded) Then
                Me.ValidationIssues.Remove(DuplicatePrimaryCommunicationMethodSpecifiedIssueIssue)
				Return False
			Else
				'no need to do anything, duplicate issue was logged for this object
			End If
		End If
		Return IsDuplicate
	End Function

	Private Function CheckDBIfExistsDuplicatePrimariesForCustomer() As Boolean
		Dim sr As New SelectRequest()
		Try
			With sr
				.AddColumn("count(*)")
				.AddTable("cus_communication", "")
				.AddCondition(" Master_Customer_Id=" & CALNENIX.Common.Functions.QuoteString(Me.MasterCustomerId))
				.AddCondition(" Sub_Customer_Id=" & Me.SubCustomerId.ToString)
				.AddCondition(" primary_flag='Y' ")
				.AddCondition(" comm_type_code= " & CALNENIX.Common.Functions.QuoteString(Me.CommTypeCodeString))
			End With
			Return RowsExistForQuery(sr)
		Catch ex As SystemException
			Me.ValidationIssues.Add(New ValidationIssues.SQLValidationIssue(ex.Message + " CheckDBIfExistsDuplicatePrimariesForCustomer " + Me.GetType.ToString))
		Finally
			sr = Nothing
		End Try
		Return False
	End Function

	' This method verifies whether or not the EMAIL already exists as the primary or secondary record for ANOTHER customer.
	Private Function IsPrimaryEmailRecordDuplicate() As Boolean
		If Not Me.PrimaryFlag OrElse Not Me.CommTypeCodeString = "EMAIL" Then Return False
		If Not App.ApplicationRuntimeParameters.CheckForDuplicateEmail Then
			'do nothing if business does not want to check email duplication
			Return False
		End If
		' Tribute donors skip the check only while their customer row is Modified. New tribute
		' donors are still checked.
		If Not Me.CustomerInfo Is Nothing AndAlso _
			Me.CustomerInfo.SourceRow.RowState = DataRowState.Modified AndAlso _
			Me.CustomerInfo.CustomerClassCodeString = "TRIBUTE_DONOR" Then
			'bypassing email validation for tribute donor while changing his other other information
			Return False
		End If

		Dim strCustomerId As String = CheckDBIfExistsDuplicateEmail()
		Dim IsDuplicate As Boolean = (Not String.IsNullOrEmpty(strCustomerId))
		' if IsDuplicate is TRUE, the issue will fire. if the issue already fired for this property, no new instance of the issue is made.
		'Else, the property no longer is duplicate and the issue will not fire. If the issue exists from before, it is deleted from 
		'the system
		PrimaryEmailAlreadyExistForAnotherCustomerIssue.Assert(IsDuplicate, Me)

		Return IsDuplicate
	End Function

	Private Function IsSSOEmailRecordDuplicate() As SSOLoginManager.SyncEmailEnum
		Dim oSyncEmailEnum As SSOLoginManager.SyncEmailEnum = SSOLoginManager.SyncEmailEnum.None
		' The result is None unless the record is a primary email and SSO is enabled.
		If Not Me.PrimaryFlag OrElse Not Me.CommTypeCodeString = "EMAIL" Then Return oSyncEmailEnum
		Dim oSSOLoginManager As SSOLoginManager = GetSSOLoginManagerHelpInstance()
		If oSSOLoginManager.IsSSOEnable() Then
			oSyncEmailEnum = oSSOLoginManager.MatchSSOEmailAndVendorCustomerId(Me.SearchPhoneAddress, Me.MasterCustomerId, Me.SubCustomerId)
		End If

		Return oSyncEmailEnum

	End Function

	''' <summary>
	''' Returns "master-sub" of the first other customer that uses this address as a primary email.
	''' It returns Nothing when there is none or the query fails.
	''' </summary>
	Private Function CheckDBIfExistsDuplicateEmail() As String
		Dim sr As New SelectRequest()
		Try
			With sr
				.AddColumn("master_customer_id")
				.AddColumn("sub_customer_id")
				.AddTable("cus_communication", "")
				.AddCondition(" comm_type_code= 'EMAIL'")
				.AddCondition(" primary_flag='Y'")
				.AddCondition(" search_phone_address= " & CALNENIX.Common.Functions.QuoteString(Me.SearchPhoneAddress))
				' condition checks to see that this email is primary for another customer.
				.AddCondition(" master_customer_id + convert(char ,sub_customer_id) <> " & CALNENIX.Common.Functions.QuoteString(Me.MasterCustomerId & Me.SubCustomerId))
			End With
			Return GetCustomerIdForExisingPrimaryFlag(sr)

		Catch ex As SystemException
			Me.ValidationIssues.Add(New ValidationIssues.SQLValidationIssue(ex.Message + " CheckDBIfExistsDuplicateEmail " + Me.GetType.ToString))

		Finally
			sr = Nothing
		End Try
		Return Nothing
	End Function

	''' <summary>
	''' The issue is cleared on this record first. Every item in the collection is counted, whatever
	''' its type or active flag, because unsaved items are not visible to a filter. More than one
	''' flagged item is a duplicate, and the issue goes on the parent when there is one.
	''' </summary>
	Private Function IsDigitalSubscriptionEmailRecordDuplicate() As Boolean
		''Other Email with USE_FOR_DIGITAL_SUBSCRIPTION_FLAG should not exist
		''Issue is not set for other commtypes other than EMAIL
		Dim IsDuplicate As Boolean = False
		Dim CountDigitalSubscriptionEmail As Integer = 0

		DigitalSubscriptionEmailAlreadyExists.Assert(False, Me)

		If (Not Me.CommTypeCodeString = "EMAIL") Then
			Return False
		End If
		'As container may contain unsaved object,from action prospective we should not rely on filter and should add our own row for counts
        Dim Oitem As API.CustomerInfo.ICustomerCommunication

        For Each Oitem In CType(Me.Container, API.CustomerInfo.ICustomerCommunications)
            If (Oitem.UseForDigitalSubscriptionFlag) Then
                CountDigitalSubscriptionEmail += 1
            End If
        Next

        If (CountDigitalSubscriptionEmail > 1) Then
            IsDuplicate = True
        End If

        If Not Me.ParentObject Is Nothing Then
            DigitalSubscriptionEmailAlreadyExists.Assert(IsDuplicate, Me.ParentObject)
        Else
            DigitalSubscriptionEmailAlreadyExists.Assert(IsDuplicate, Me)
        End If

        Return IsDuplicate
    End Function

    ''' <summary>
    ''' Reads the first cell of the first row as a count. An empty result means no rows.
    ''' </summary>
    Private Function RowsExistForQuery(ByVal pSelectRequest As SelectRequest) As Boolean
        Dim ds As DataSet
        Dim rs As New RequestSet
        Dim result As IResultSet

        result = App.GetData(pSelectRequest)

        ds = result.Unpack
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso _
                CType(ds.Tables(0).Rows(0)(0), Integer) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function GetCustomerIdForExisingPrimaryFlag(ByVal pSelectRequest As SelectRequest) As String
        Dim ds As DataSet
        Dim rs As New RequestSet
        Dim result As IResultSet

        result = App.GetData(pSelectRequest)

        ds = result.Unpack
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            Return String.Format("{0}-{1}", ds.Tables(0).Rows(0)(0).ToString(), ds.Tables(0).Rows(0)(1).ToString())
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The order of commands in the returned set is the order of the writes: first the address-wide
    ''' email demotion, then the demotion of this customer's other primaries of the same type, then
    ''' this row's own insert, update or delete, then the children's commands. The demotions must
    ''' come first, because the database constraint would reject a second primary record.
    ''' </summary>
    Public Overrides Function GetCommands() As IRequestSet

        '' NOTE!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!
        '' if an email communication primary flag is being set to N because of a 
        '' new primary email address being specified, the record must be updated
        '' FIRST to set the primary flag to N so that the database constraint added
        '' for this purpose does not throw an error.

        '' the code below handles this condition.
        Dim rs As New DataAccess.RequestSet
        Dim userequest As DataAccess.UpdateRequest()
        Dim bIsCustomerBeingAdded As Boolean

        ' if this is new record being created via addrow method on customer communication collection, the new record won't be associated to parent customer object and parent customer object will be nothig,call of getcommands will be made during set of parent(customer being added) operation
        ' The CUSTOMER IS NEW field will be used to determine whether customer is new in such case
        ' checking its raw value may result in error if customer field is configured as read only
        If (Not Me.ParentObject Is Nothing) AndAlso (TypeOf Me.ParentObject Is API.CustomerInfo.ICustomer) Then
            ' For a customer being added there are no saved rows to demote yet, so both demotion
            ' commands are skipped.
            bIsCustomerBeingAdded = Me.ParentObject.IsNewObjectFlag
        End If

		' if a new primary email was specified, there exists a flag to remove the primary
		' setting from the current primary email of the customer communication record.
		' the code below handles this condition
		If _RemovePrimaryFlagForEmail AndAlso Not bIsCustomerBeingAdded Then
			rs.Add(GetCommandToRemovePrimaryFlagForEmail())
		End If

		Select Case Me.ObjectState
			Case CALNENIX.Enumerations.BusinessObjectState.Added
				' remove primary flag setting if the 
				' new communication is being set as primary
                If (Not bIsCustomerBeingAdded AndAlso Me.PrimaryFlag) Then
                    userequest = GetUpdateCommandToRemovePrimaryFlagSetting("primary_flag")
					rs.Add(userequest(0))
				End If

				rs.Add(GetInsertCommand())

			Case CALNENIX.Enumerations.BusinessObjectState.Modified
				' remove primary flag setting if the 
				' communication is being set as primary
                If (Not bIsCustomerBeingAdded AndAlso Me.IsPropertyValueChanged("PrimaryFlag") AndAlso Me.PrimaryFlag) Then
                    userequest = GetUpdateCommandToRemovePrimaryFlagSetting("primary_flag")
					rs.Add(userequest(0))
				End If
				rs.Add(GetUpdateCommand)

			Case CALNENIX.Enumerations.BusinessObjectState.Deleted
				rs.Add(GetDeleteCommand)
		End Select

		Dim key As String
		For Each key In Me.Children.Keys
			rs.Add(Me.Children.Item(key).GetCommands)
		Next

		Return rs
    End Function

    ''' <summary>
    ''' Demotes every primary EMAIL row with the same search address. There is no customer
    ''' condition, so matching rows of any customer are affected.
    ''' </summary>
    Private Function GetCommandToRemovePrimaryFlagForEmail() As DataAccess.UpdateRequest
        Dim eResult As New DataAccess.UpdateRequest()
        With eResult
            .TableName = Me.Schema.TableName
            .AddColumn("primary_flag", "'N'")
            .AddColumn("modoper", CALNENIX.Common.Functions.QuoteString(Me.AddModOperatorAlias))
            .AddColumn("moddate", CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(App.ServerDateTime)))
            .AddCondition("search_phone_address=" & CALNENIX.Common.Functions.QuoteString(Me.SearchPhoneAddress))
            .AddCondition(" comm_type_code='EMAIL'")
            .AddCondition("primary_flag='Y'")
        End With
        Return eResult
	End Function

	''' <summary>
	''' Builds one update that sets the given flag to 'N' on every row of this customer and
	''' communication type where it is 'Y'. This record's own saved row is included, but the update
	''' or insert that follows in GetCommands writes this row's flag back. Only element 0 of the
	''' returned array is filled in.
	''' </summary>
	Private Function GetUpdateCommandToRemovePrimaryFlagSetting(ByVal FlagToSet As String) As IRequest()
		Dim eResult(1) As DataAccess.UpdateRequest

		eResult(0) = New DataAccess.UpdateRequest()
		With eResult(0)
			.TableName = Me.Schema.TableName
			.AddColumn(FlagToSet, "'N'")
			.AddColumn("modoper", CALNENIX.Common.Functions.QuoteString(Me.AddModOperatorAlias))
			.AddColumn("moddate", CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(App.ServerDateTime)))
            .AddCondition("master_customer_id=" & CALNENIX.Common.Functions.QuoteString(Me.MasterCustomerId))
            .AddCondition("sub_customer_id=" & Me.SubCustomerId.ToString())
            .AddCondition(FlagToSet & "='Y'")
            .AddCondition(" comm_type_code=" & CALNENIX.Common.Functions.QuoteString(Me.CommTypeCodeString))
        End With

        Return eResult
    End Function

    Public Overrides ReadOnly Property OutlookCode() As String
        Get
            Dim mysod As IBusinessObject
            Dim mycommlocn As API.ApplicationInfo.IApplicationCodes
            Dim strOption4 As String = String.Empty
            mysod = Nothing
            mycommlocn = CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "COMM_LOCATION")
            ' The result is Option4 of the matching COMM_LOCATION code, or empty when the location
            ' code is unknown.
            mysod = mycommlocn.FindObject("Code", Me.CommLocationCodeString)
            If Not mysod Is Nothing Then
                strOption4 = CType(mysod, API.ApplicationInfo.IApplicationCode).Option4
            End If
            Return strOption4
        End Get
    End Property

    Public Overrides Property CommTypeCode() As API.Core.ICode
        Get
            Return MyBase.CommTypeCode
        End Get
        Set(ByVal Value As API.Core.ICode)
            MyBase.CommTypeCode = Value
            BuildComputedFields()
            ' DoNotCallFlag is editable only when the type's Option1 is PHONE.
            Me.ReadOnly("DoNotCallFlag") = Not IsAppCodeOption1PhoneForCommTypeCode()
        End Set
    End Property

    Public Overrides Property CommLocationCode() As API.Core.ICode
        Get
            Return MyBase.CommLocationCode
        End Get
        Set(ByVal Value As API.Core.ICode)
            MyBase.CommLocationCode = Value
            ' The check uses the current communication type, so set the type before the location.
            ' A fax location on a non-FAX type raises the issue.
            InvalidCommunicationLocationIssue.Assert((StringInArr(Value.Code, {"BUSINESSFAX", "HOMEFAX"}) AndAlso Not StringsEqual(Me.CommTypeCodeString.ToUpper(), "FAX")), Me)
            BuildComputedFields()
        End Set
    End Property

    Public Overrides ReadOnly Property DoNotCallDateString() As String
        Get
            ' do not invoke ShortDateString if no dateime value
            ' otherwise value will be 1/1/1901
            If DoNotCallDate = DateTime.MinValue Then
				Return String.Empty
			Else
				Return DoNotCallDate.ToShortDateString()
			End If
		End Get
	End Property

    Public Overrides Property CountryCode() As String
        Get
            Return MyBase.CountryCode
        End Get
        Set(ByVal Value As String)
            ' For saved records, a country change prompts first. No answer yet, or Yes, clears the
            ' area code, number and extension and applies the country. No drops the change. Either
            ' way the issue is removed, so the next change prompts again.
            If Value <> MyBase.CountryCode Then
                If Not Me.IsNewObjectFlag Then
                    PhoneCountryCodeChangeIssue.Assert(True, Me)
                    Dim iss As IIssue = Me.ValidationIssues(PhoneCountryCodeChangeIssue.GetKey(Me))
                    If iss IsNot Nothing Then
                        If Not iss.Responded OrElse (iss.Responded AndAlso iss.Response.StandardResponseValue = StandardResponseEnum.Yes) Then
                            ' clear area code, phone number and extension
                            Me.PhoneAreaCode = String.Empty
                            Me.PhoneNumber = String.Empty
							Me.PhoneExtension = String.Empty
						Else
							Me.ValidationIssues.Remove(iss)
							Exit Property
						End If
						Me.ValidationIssues.Remove(iss)
					End If
				End If
				MyBase.CountryCode = Value
				' The cached phone structures belong to the old country. Resetting the cache makes
				' MyCustomerPhoneStructures reload for the new one.
				_oCustomerPhoneStructures = Nothing

				Dim ApplicationInfoCountry As CALNENIX.API.ApplicationInfo.IApplicationCountry = CachedApplicationData.ApplicationDataCache.Country(CountryCode)

                ' An unknown country keeps the current phone country code.
                If Value.Length > 0 AndAlso Not ApplicationInfoCountry Is Nothing Then
                    ' set the phone country code to to the country's phone country code
                    Me.PhoneCountryCode = ApplicationInfoCountry.PhoneCountryCode
                End If
                BuildComputedFields()
            End If
        End Set
    End Property

    Public Overrides Property PhoneCountryCode() As String
        Get
            Return MyBase.PhoneCountryCode
        End Get
        Set(ByVal Value As String)
            If Value <> MyBase.PhoneCountryCode Then
                If Not Me.IsFieldValueValid("PHONE_COUNTRY_CODE", Value) Then
                    Exit Property
                End If

                ' if not new record, clear area code, phone number and extension
                If Not Me.IsNewObjectFlag Then
                    Me.PhoneAreaCode = String.Empty
                    Me.PhoneNumber = String.Empty
                    Me.PhoneExtension = String.Empty
                End If
                MyBase.PhoneCountryCode = Value
                BuildComputedFields()
            End If
        End Set
    End Property

    Public Overrides Property PhoneAreaCode() As String
        Get
            Return MyBase.PhoneAreaCode
        End Get
        Set(ByVal Value As String)
			' A previous invalid value issue is cleared on every assignment, even an unchanged
			' one. A rejected value keeps the old one and raises the issue again.
			InvalidValueIssue.Assert(False, Me, "Phone Area Code", String.Empty)
			If Value <> MyBase.PhoneAreaCode Then
				If Not IsFieldValueValid("PHONE_AREA_CODE", Value) Then
                    InvalidValueIssue.Assert(True, Me, "Phone Area Code", "Invalid value of Phone Area Code")
                    Exit Property
                End If

                MyBase.PhoneAreaCode = Value
                BuildComputedFields()
            End If
        End Set
    End Property

	Public Overrides Property ActiveFlag() As Boolean
		Get
				Return MyBase.ActiveFlag
			End Get
			Set(ByVal Value As Boolean)
            If MyBase.ActiveFlag <> Value Then
                MyBase.ActiveFlag = Value
                'we need to check if there is any active primary present for specified communication code
                'if yes then we should not allow making this email record primary
                If Value AndAlso Not IsPrimaryActiveRecordExistForCommTypeCode() Then
                    SetPrimaryFlag(True)
                Else
                    SetPrimaryFlag(False)
                End If
            End If
        End Set
    End Property

    Public Overrides Property PhoneNumber() As String
        Get
            Return MyBase.PhoneNumber
        End Get
        Set(ByVal Value As String)
			InvalidValueIssue.Assert(False, Me, "Phone Number", String.Empty)
			If Value <> MyBase.PhoneNumber Then
				If Not IsFieldValueValid("PHONE_NUMBER", Value) Then
                    InvalidValueIssue.Assert(True, Me, "Phone Number", "Invalid value of Phone Number")
                    Exit Property
                End If
                MyBase.PhoneNumber = Value
                BuildComputedFields()
            End If
        End Set
    End Property

    Public Overrides Property PhoneExtension() As String
        Get
            Return MyBase.PhoneExtension
        End Get
        Set(ByVal Value As String)
			InvalidValueIssue.Assert(False, Me, "Phone Extension", String.Empty)
			If Value <> MyBase.PhoneExtension Then
				If Not IsFieldValueValid("PHONE_EXTENSION", Value) Then
                    InvalidValueIssue.Assert(True, Me, "Phone Extension", "Invalid value of Phone Extension")
                    Exit Property
                End If
                MyBase.PhoneExtension = Value
                BuildComputedFields()
            End If
        End Set
    End Property

    Public Overrides Function IsPhoneFormatValid(ByVal PhoneFieldName As String, ByVal FieldValue As String) As Boolean
        Dim PhoneStructure As ICustomerPhoneStructure
		Dim PhoneLengthInvalid As Boolean
		Dim dblTemp As Decimal
		Dim PhoneFieldNameComponent As String = String.Empty

		Dim PhoneLenghtValidationMessage As String = String.Empty
		Dim InvalidFormat As Boolean

		' check if maxlength of component exceeds maxlength in structure.  If so, send warning.
		If Not Me.MyCustomerPhoneStructures Is Nothing Then
			PhoneStructure = CType(Me.MyCustomerPhoneStructures.FindObject("FieldName", PhoneFieldName), ICustomerPhoneStructure)
			Select Case PhoneFieldName
                Case "PHONE_AREA_CODE"
                    PhoneFieldNameComponent = "Area Code"
                Case "PHONE_COUNTRY_CODE"
                    PhoneFieldNameComponent = "Country Code"
                Case "PHONE_EXTENSION"
                    PhoneFieldNameComponent = "Phone Extension"
                Case "PHONE_NUMBER"
                    PhoneFieldNameComponent = "Phone Number"
            End Select

            ' get maxlength based on format mask

            If Not PhoneStructure Is Nothing Then
                ' A MinLength of zero or less turns the length check off. For example, min 3 and
                ' max 4 gives "Area Code length must be 3 or 4 digits."
                PhoneLengthInvalid = Not (PhoneStructure.MinLength <= 0 OrElse (FieldValue.Length >= PhoneStructure.MinLength AndAlso FieldValue.Length <= PhoneStructure.MaxLength))
                If PhoneLengthInvalid Then
                    If (PhoneStructure.MaxLength - PhoneStructure.MinLength) = 0 Then
                        PhoneLenghtValidationMessage = PhoneFieldNameComponent & " length must be " & PhoneStructure.MinLength.ToString & " digits."
                    ElseIf (PhoneStructure.MaxLength - PhoneStructure.MinLength) = 1 Then
                        PhoneLenghtValidationMessage = PhoneFieldNameComponent & " length must be " & PhoneStructure.MinLength.ToString & " or " & PhoneStructure.MaxLength.ToString & " digits."
                    Else
                        PhoneLenghtValidationMessage = PhoneFieldNameComponent & " length must be between " & PhoneStructure.MinLength.ToString & " and " & PhoneStructure.MaxLength.ToString & " digits."
                    End If
                End If
                InvalidLengthIssue.Assert(PhoneLengthInvalid, Me, PhoneFieldNameComponent, PhoneLenghtValidationMessage)

                ' The digits-only check applies only when the structure's Format itself parses as
                ' a number. A mask such as "###-####" does not parse, so that part skips it.
                InvalidFormat = Decimal.TryParse(PhoneStructure.Format, dblTemp) AndAlso Not String.IsNullOrEmpty(FieldValue) AndAlso Not Decimal.TryParse(FieldValue, dblTemp)
                InvalidFormatIssue.Assert(InvalidFormat, Me, PhoneFieldNameComponent, String.Format("Invalid format of {0}", PhoneFieldNameComponent))
                If PhoneLengthInvalid OrElse InvalidFormat Then
                    _InputPhoneNumber = ""
                End If
            Else
                PhoneLengthInvalid = True
            End If
        End If


        Return Not (PhoneLengthInvalid OrElse InvalidFormat)

    End Function

    ''' <summary>
    ''' An empty value is always valid. Otherwise the record must be a phone record with structures.
    ''' Outside [ALL], only letters and digits are allowed, and the length may not exceed MaxLength.
    ''' MinLength is enforced only by IsPhoneFormatValid.
    ''' </summary>
    Public Function IsFieldValueValid(ByVal PhoneFieldName As String, ByVal Value As String) As Boolean

        If Value = "" Then Return True

        If Not IsPhoneRecord OrElse Me.MyCustomerPhoneStructures Is Nothing Then
            Return False
        End If
        Dim PhoneStructure As ICustomerPhoneStructure

        PhoneStructure = CType(Me.MyCustomerPhoneStructures.FindObject("FieldName", PhoneFieldName.ToUpper), ICustomerPhoneStructure)

        ' for country code [ALL] all characters are allowed,
        ' for other countries any character that is not a letter or digit is rejected
        If Not PhoneStructure Is Nothing AndAlso Not StringsEqual(PhoneStructure.CountryCode, "[ALL]") Then
            For Each c As Char In Value
                If Not Char.IsLetterOrDigit(c) Then
                    Return False
                End If
            Next
        End If

        If Not PhoneStructure Is Nothing AndAlso PhoneStructure.AvailableFlag AndAlso PhoneStructure.MaxLength >= Value.Length Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Overrides Property FormattedPhoneAddress() As String
        Get
            Return MyBase.FormattedPhoneAddress
        End Get
        Set(ByVal value As String)
            If value <> MyBase.FormattedPhoneAddress Then
                MyBase.FormattedPhoneAddress = value

                If IsWebRecord Then
                    'check if this is in email format
                    If Me.CommTypeCodeString = "EMAIL" Then
                        EmailAddressIncompleteIssue.Assert(value.Length > 0 AndAlso Not CALNENIX.API.Core.Functions.IsEmailAddressValid(value), Me.ValidationIssues, Me, value)
                    End If
                    ' For web records the typed value also becomes the search address. Records
                    ' that are neither phone nor web keep no formatted address.
                    MyBase.SearchPhoneAddress = value
                ElseIf Not IsPhoneRecord AndAlso Not IsWebRecord Then
                    MyBase.FormattedPhoneAddress = String.Empty
                End If
            End If
        End Set
    End Property


    Public Overrides Property InputPhoneNumber() As String
        Get

            ' The value is rebuilt from the stored parts on each read. The setter compares against
            ' the last value read or written.
            _InputPhoneNumber = Me.BuildComputedInputPhoneNumber()
            Return _InputPhoneNumber
        End Get
        Set(ByVal Value As String)
            If Value <> _InputPhoneNumber Then
                _InputPhoneNumber = Value
                Dim PhoneStructure As ICustomerPhoneStructure
                Dim ApplicationInfoCountry As CALNENIX.API.ApplicationInfo.IApplicationCountry
                Dim PhoneStructures As CALNENIX.API.CustomerInfo.ICustomerPhoneStructures
                Dim LengthCounter As Integer = 0
                Dim PhoneExtention As String
                Dim PhoneAreaCode As String
                Dim PhoneNumber As String

                Dim phoneMask As String = Me.GetPhoneStructureMask

                ' The input must have exactly the mask's length. For example, with area "(" "###"
                ' ") " and number "###-####", the mask is "(999) AAA-AAAA", so 14 characters are
                ' needed.
                InvalidPhoneFormat.Assert((Value.Length <> phoneMask.Length), phoneMask, Me)

                If Value.Length <> phoneMask.Length Then
                    'Phone Number not in correct format.  Either not fully numeric or not
                    '    correct length.
                    ApplicationInfoCountry = CachedApplicationData.ApplicationDataCache.Country(CountryCode)
                    ' The parts are reset through their property setters, which also rebuild the
                    ' computed fields.
                    PhoneStructures = ApplicationInfoCountry.GetPhoneStructures
                    PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_AREA_CODE"), ICustomerPhoneStructure)
                    If PhoneStructure.AvailableFlag Then Me.PhoneAreaCode = ""

                    PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_NUMBER"), ICustomerPhoneStructure)
                    If PhoneStructure.AvailableFlag Then Me.PhoneNumber = ""

                    PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_EXTENSION"), ICustomerPhoneStructure)
                    If PhoneStructure.AvailableFlag Then Me.PhoneExtension = ""

                Else

                    ApplicationInfoCountry = CachedApplicationData.ApplicationDataCache.Country(CountryCode)
                    PhoneStructures = ApplicationInfoCountry.GetPhoneStructures
                    PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_AREA_CODE"), ICustomerPhoneStructure)
                    If PhoneStructure.AvailableFlag Then
                        LengthCounter += PhoneStructure.Prefix.Length
                        ' Each part is cut at its own position: prefix, then format width, then
                        ' suffix. In the example, the area is read from index 1 for 3 characters,
                        ' and the number from index 6 for 8. Then "123-4567" is stripped to
                        ' "1234567".
                        PhoneAreaCode = StripStringOfSpecialChars(Value.Substring(LengthCounter, PhoneStructure.Format.Length), PhoneStructure.CountryCode)
                        LengthCounter += PhoneStructure.Format.Length + PhoneStructure.Suffix.Length
                        Me.PhoneAreaCode = PhoneAreaCode
                    End If

                    PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_NUMBER"), ICustomerPhoneStructure)
                    If PhoneStructure.AvailableFlag Then
                        LengthCounter += PhoneStructure.Prefix.Length
                        PhoneNumber = StripStringOfSpecialChars(Value.Substring(LengthCounter, PhoneStructure.Format.Length), PhoneStructure.CountryCode)
                        LengthCounter += PhoneStructure.Format.Length + PhoneStructure.Suffix.Length
                        Me.PhoneNumber = PhoneNumber
                    End If

                    PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_EXTENSION"), ICustomerPhoneStructure)
                    If PhoneStructure.AvailableFlag Then
                        ' The extension prefix is trimmed here and in GetPhoneStructureMask, so
                        ' both count its length the same way.
                        LengthCounter += PhoneStructure.Prefix.Trim.Length
                        PhoneExtention = StripStringOfSpecialChars(Value.Substring(LengthCounter, PhoneStructure.Format.Length), PhoneStructure.CountryCode)
                        LengthCounter += PhoneStructure.Format.Length + PhoneStructure.Suffix.Length
                        Me.PhoneExtension = PhoneExtention
                    End If
                End If
            End If
        End Set
    End Property

    Public Overrides Property DoNotCallFlag() As Boolean
        Get
            Return MyBase.DoNotCallFlag
        End Get
        Set(ByVal Value As Boolean)
            MyBase.DoNotCallFlag = Value
            ' DoNotCallDate is unlocked so the assignments below go through. Setting the flag
            ' stamps today's server date only when no date is set. Clearing the flag resets the
            ' date to MinValue, and the date stays editable only while the flag is on.
            Me.ReadOnly("DoNotCallDate") = False
            If MyBase.DoNotCallFlag AndAlso Me.DoNotCallDate = DateTime.MinValue Then
                Me.DoNotCallDate = App.ServerDateTime.Date
            ElseIf Not MyBase.DoNotCallFlag Then
                Me.DoNotCallDate = DateTime.MinValue
            End If
            Me.ReadOnly("DoNotCallDate") = Not MyBase.DoNotCallFlag
        End Set
    End Property

    Public ReadOnly Property MyCustomerPhoneStructures() As ICustomerPhoneStructures
        Get

            ' find the structure for the customer's selected communication's country

            If _oCustomerPhoneStructures Is Nothing AndAlso CountryCode.Length > 0 Then
                _oCustomerPhoneStructures = CachedApplicationData.ApplicationDataCache.PhoneStructures(CountryCode)
                ' if phone structure not found use the structure for all countries
                If _oCustomerPhoneStructures.Count = 0 Then
                    _oCustomerPhoneStructures = CachedApplicationData.ApplicationDataCache.PhoneStructures("[ALL]")
                End If
            End If

            Return _oCustomerPhoneStructures

        End Get
    End Property

    Protected Overridable Sub BuildComputedFields()
        If Me.IsPhoneRecord Then
            ' clear out formatted phone address since its a computed field
            Me.FormattedPhoneAddress = ""

            ' build all computed phone fields
            BuildComputedPhoneFields()

            ' update SearchPhoneAddress so it's always up to date
            Me.SearchPhoneAddress = Me.PhoneAreaCode & Me.PhoneNumber & Me.PhoneExtension
        ElseIf Me.IsWebRecord AndAlso StringsEqual(Me.FormattedPhoneAddress, GetFormattedPhoneAddress()) Then
            ' a web record whose address equals the formatted phone address:
            ' clear the address and all phone related fields
            Me.FormattedPhoneAddress = String.Empty
            If Not String.IsNullOrEmpty(Me.CountryCode) Then
                MyBase.CountryCode = String.Empty
            End If
            If Not String.IsNullOrEmpty(Me.PhoneCountryCode) Then
                MyBase.PhoneCountryCode = String.Empty
            End If
            If Not String.IsNullOrEmpty(Me.PhoneAreaCode) Then
                MyBase.PhoneAreaCode = String.Empty
            End If
            If Not String.IsNullOrEmpty(Me.PhoneNumber) Then
                MyBase.PhoneNumber = String.Empty
            End If
            If Not String.IsNullOrEmpty(Me.PhoneExtension) Then
                MyBase.PhoneExtension = String.Empty
            End If


        End If

    End Sub

    Protected Overridable Sub BuildComputedPhoneFields()

        If Not Me.MyCustomerPhoneStructures Is Nothing Then

            ' build the formatted phone address, combining country code, area code, number and extension
            MyBase.FormattedPhoneAddress = GetFormattedPhoneAddress()

        End If

    End Sub

    Private Function GetFormattedPhoneAddress() As String

        ' now build formatted phone address, combining country code, area code, number and extension
        Dim PhoneField As ICustomerPhoneStructure
        Dim Iterator As Integer
        Dim PhoneFieldNames() As String = {"PHONE_COUNTRY_CODE", "PHONE_AREA_CODE", "PHONE_NUMBER", "PHONE_EXTENSION"}
        Dim PhoneFieldPropertyNames() As String = {"PhoneCountryCode", "PhoneAreaCode", "PhoneNumber", "PhoneExtension"}
        Dim ReturnPhoneAddress As New StringBuilder

        If Me.MyCustomerPhoneStructures Is Nothing Then Return String.Empty

        For Iterator = 0 To 3
            PhoneField = Nothing
            PhoneField = CType(Me.MyCustomerPhoneStructures.FindObject("FieldName", PhoneFieldNames(Iterator)), ICustomerPhoneStructure)
            If Not PhoneField Is Nothing AndAlso PhoneField.AvailableFlag Then
                ' add the phone part to the formatted phone addresss in between the element's suffix and prefix
                ReturnPhoneAddress.Append(ComputeFormattedPhoneComponent(PhoneField, CType(Me.Getter(PhoneFieldPropertyNames(Iterator)), String)))
            End If
        Next

        ' The parts are joined in the order country, area, number, extension. For example, "+" "1"
        ' " ", "(" "555" ") " and "123-4567" give "+1 (555) 123-4567". Trailing suffix blanks are
        ' trimmed.
        Return ReturnPhoneAddress.ToString.TrimEnd
    End Function

    Private Function ComputeFormattedPhoneComponent(ByRef pCustomerPhoneStructure As ICustomerPhoneStructure, ByVal pstrPhoneComponent As String, Optional ByVal pGetInputPhoneNumber As Boolean = False) As String
        Dim intCount As Integer
        Dim intStr As Integer
        Dim strReturn As String = ""
        Dim strChar As String
        Dim PhoneField As ICustomerPhoneStructure = pCustomerPhoneStructure

        ' if phone component is empty no action necessary, return
        If pstrPhoneComponent = "" Then Return ""

        With PhoneField
            ' get the value of the prefix and add it to the phone address
            If .Prefix <> "" Then
                If pGetInputPhoneNumber Then
                    ' In input mode, the prefix becomes blanks of the same width, which keeps
                    ' positions aligned with the mask.
                    strReturn = strReturn.PadLeft(.Prefix.Length)
                Else
                    strReturn &= .Prefix
                End If
            End If

            ' Get the value of the phone field.  Parse through both it and the format
            '    mask to build the phone number.
            intCount = 1
            intStr = 1
            ' Each format character consumes one position. '-', ' ' and '.' are copied as they
            ' are, and any other character takes the next character of the component. Characters
            ' beyond the format are dropped, so format "###-####" turns "12345678" into
            ' "123-4567".
            Do While intCount <= Len(pstrPhoneComponent)
                If .Format.Length > intStr - 1 Then
                    strChar = .Format.Substring(intStr - 1, 1)
                    Select Case strChar
                        Case "-"
                            strReturn &= "-"
                            intStr = intStr + 1
                        Case " "
                            strReturn &= " "
                            intStr = intStr + 1
                        Case "."
                            strReturn &= "."
                            intStr = intStr + 1
                        Case Else
                            strReturn &= pstrPhoneComponent.Substring(intCount - 1, 1)
                            intCount = intCount + 1
                            intStr = intStr + 1
                    End Select
                Else
                    intCount = intCount + 1
                End If
            Loop

            ' get the value of the suffix and add it to the phone address
            If .Suffix.ToString <> "" Then
                If pGetInputPhoneNumber Then
                    strReturn = strReturn.PadRight(strReturn.Length + .Suffix.Length)
                Else
                    strReturn &= .Suffix
                End If
            End If

        End With
        Return strReturn
    End Function

    '' READONLY PROPERTIES '''''''''''''''''
    Public ReadOnly Property MyCommunicationTypeCodes() As CALNENIX.API.ApplicationInfo.IApplicationCodes
        Get

            ' find the application data for the communication types
            Return CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "COMM_TYPE")

        End Get
    End Property

    Public Overrides ReadOnly Property IsPhoneRecord() As Boolean
        Get
            If CommTypeCodeInfo Is Nothing Then
                Return False
            Else
                ' Phone and web handling follow the type code's Option1, not the code string
                ' itself.
                Return CommTypeCodeInfo.Option1.ToUpper.Equals("PHONE")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property IsWebRecord() As Boolean
        Get
            If CommTypeCodeInfo Is Nothing Then
                Return False
            Else
                Return CommTypeCodeInfo.Option1.ToUpper.Equals("WEB")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property CommTypeCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationCode
        Get
            Return CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "COMM_TYPE", Me.CommTypeCodeString)
        End Get
    End Property

    ' returns a stripped version of the phone mask
    Public Overrides Function GetPhoneStructureMask() As String
        Dim PhoneStructure As ICustomerPhoneStructure
        Dim PhoneStructures As CALNENIX.API.CustomerInfo.ICustomerPhoneStructures
        Dim strMask As New StringBuilder
        ' get the phone structure for the current phone country
        PhoneStructures = CachedApplicationData.ApplicationDataCache.PhoneStructures(Me.CountryCode)

        ' if phone structure not found use the structure for all countries
        If PhoneStructures.Count = 0 Then
            PhoneStructures = CachedApplicationData.ApplicationDataCache.PhoneStructures("[ALL]")
        End If

        ' create the user-friendly phone mask without separator characters (-, ., etc.)
        PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_AREA_CODE"), ICustomerPhoneStructure)
        ' only add prefix, format, suffix if the AvailableFlag is set to True
        If PhoneStructure.AvailableFlag Then
            strMask.Append(PhoneStructure.Prefix)
            strMask.Append(PhoneStructure.Format.Replace("#", "9"))
            strMask.Append(PhoneStructure.Suffix)
        End If

        PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_NUMBER"), ICustomerPhoneStructure)
        ' only add prefix, format, suffix if the AvailableFlag is set to True
        If PhoneStructure.AvailableFlag Then
            strMask.Append(PhoneStructure.Prefix)
            strMask.Append(PhoneStructure.Format.Replace("#", "A"))
            strMask.Append(PhoneStructure.Suffix)
        End If

        PhoneStructure = CType(PhoneStructures.FindObject("FieldName", "PHONE_EXTENSION"), ICustomerPhoneStructure)
        ' only add prefix, format, suffix if the AvailableFlag is set to True
        If PhoneStructure.AvailableFlag Then
            strMask.Append(PhoneStructure.Prefix.Trim)
            strMask.Append(PhoneStructure.Format.Replace("#", "A"))
            strMask.Append(PhoneStructure.Suffix)
        End If

        ' return the stripped mask
        Return strMask.ToString
    End Function

    Private Function StripStringOfSpecialChars(ByVal InputString As String, Optional ByVal pCountryCode As String = "[ALL]") As String
        Dim intI As Integer
        Dim strReturn As New StringBuilder


        ' check if country code is [ALL]
        ' if not check each char in InputString for validity

        ' if country code is not [ALL] remove any invalid characters from input number
        If Not StringsEqual(pCountryCode, "[ALL]") Then

            ' check each character of the phone number for invalid characters.
            ' any character that is not a letter or digit is unacceptable.

            For intI = 0 To InputString.Length - 1
                ' Outside [ALL], any character that is not a letter or digit is removed, so
                ' "123-4567" becomes "1234567".
                If Char.IsLetterOrDigit(InputString.Chars(intI)) Then strReturn.Append(InputString.Chars(intI))
            Next
        Else
            strReturn.Append(InputString)
        End If


        Return strReturn.ToString()
    End Function

    Private Sub SetReadOnlyAndRequired()

        Me.ReadOnly("DoNotCallFlag") = Not IsAppCodeOption1PhoneForCommTypeCode()
        Me.ReadOnly("DoNotCallDate") = Not MyBase.DoNotCallFlag

        ' A saved primary email record has its primary flag locked. It changes only through
        ' SetPrimaryFlag.
        Me.ReadOnly("PrimaryFlag") = StringsEqual(Me.CommTypeCodeString, "EMAIL", True) _
            AndAlso Me.PrimaryFlag AndAlso Not Me.IsNewObjectFlag

    End Sub

    Private Function IsAppCodeOption1PhoneForCommTypeCode() As Boolean
        Dim ApplicationCodes As CALNENIX.API.ApplicationInfo.IApplicationCodes
        Dim ApplicationCode As CALNENIX.API.ApplicationInfo.IApplicationCode

        ApplicationCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "COMM_TYPE")
        ApplicationCode = CType(ApplicationCodes.FindObject("Code", Me.CommTypeCode.Code), CALNENIX.API.ApplicationInfo.IApplicationCode)

        ' An unknown type code counts as not PHONE.
        Return Not ApplicationCode Is Nothing AndAlso StringsEqual(ApplicationCode.Option1, "PHONE")
    End Function
    Private Function BuildComputedInputPhoneNumber() As String
        Dim ReturnInputPhoneNumber As New StringBuilder
        Dim PhoneFieldNames() As String = {"PHONE_AREA_CODE", "PHONE_NUMBER", "PHONE_EXTENSION"}
        Dim PhoneFieldPropertyNames() As String = {"PhoneAreaCode", "PhoneNumber", "PhoneExtension"}
        Dim Iterator As Integer
        Dim MyInputPhoneNumber As String = String.Empty
        Dim CustomerPhoneStructure As ICustomerPhoneStructure

        If Me.MyCustomerPhoneStructures Is Nothing Then Return String.Empty

        For Iterator = 0 To 2
            MyInputPhoneNumber = String.Empty
            CustomerPhoneStructure = Nothing
            CustomerPhoneStructure = CType(Me.MyCustomerPhoneStructures.FindObject("FieldName", PhoneFieldNames(Iterator)), ICustomerPhoneStructure)

            If Not CustomerPhoneStructure Is Nothing AndAlso CustomerPhoneStructure.AvailableFlag Then
                MyInputPhoneNumber = CType(Me.Getter(PhoneFieldPropertyNames(Iterator)), String)
                If (String.IsNullOrEmpty(MyInputPhoneNumber)) Then
                    ReturnInputPhoneNumber.Append("")
                Else
                    ' Padding to the format width keeps later parts at fixed positions. Empty
                    ' parts add nothing, not even their prefix.
                    MyInputPhoneNumber = MyInputPhoneNumber.PadRight(CustomerPhoneStructure.Format.Length)
                    ' ComputeFormattedPhoneComponent adds structure-specific prefixes and suffixes to the phone number
                    ReturnInputPhoneNumber.Append(ComputeFormattedPhoneComponent(CustomerPhoneStructure, MyInputPhoneNumber, True))
                End If
            End If
        Next

        Return ReturnInputPhoneNumber.ToString
    End Function

    Private Function GetSSOLoginManagerHelpInstance() As SSOLoginManager
        Dim SSOUsername As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO USERNAME")
        Dim SSOPassword As String = Encryption.Decrypt(InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO PASSWORD"))
        Dim SSOWebServiceURL As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO WEB SERVICE URL")
        Dim SSOEnableStr As String = InterfaceParameters.GetParamDetailValue("SSO", "SSO", "Enable SSO")
        ' SSO counts as enabled only when the "Enable SSO" parameter is "Y", in any case. The
        ' parameters are read and a new manager is built on every call.
        Dim SSOEnabled As Boolean = (Not String.IsNullOrEmpty(SSOEnableStr) AndAlso SSOEnableStr.ToUpper = "Y")
        Dim oSSOLoginManager As New SSOLoginManager(SSOUsername, SSOPassword, SSOWebServiceURL, SSOEnabled)
        Return oSSOLoginManager
    End Function
#End Region

End Class
End Namespace
