Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities

Namespace CustomerInfo
Partial Public Class Customer
  Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region "  Fill Behaviors  "
  ' Preferred communication method code Fill Behavior - Lookup descriptions for the Preferred Communication Code property.
  ' This should happen on create or on fill.
#End Region

#Region " Properties "

  Private Property InvalidCredentials As String
    Get
      Return Me._InvalidCredentials
    End Get
    Set(ByVal value As String)
      Me._InvalidCredentials = value
    End Set
  End Property


#End Region

#Region "Business Object Properties"

  Public Overrides Property WebSegmentCreationFlag As Boolean
    Get
      Return MyBase.WebSegmentCreationFlag
    End Get
    Set(ByVal value As Boolean)
      ' The segment fields are unlocked first so the SegmentRuleCode assignments below can be
      ' written.
      SetSegmentControlReadOnly(False)
      MyBase.WebSegmentCreationFlag = value
      If MyBase.WebSegmentCreationFlag Then
        Select Case Me.RecordType.ToUpper
          Case "I", "C"
            Me.SegmentRuleCode = Me.SegmentRuleCode.List.Item("EMPLOYEE").ToCodeObject()
          Case "T"
            Me.SegmentRuleCode = Me.SegmentRuleCode.List.Item("COMMITTEE").ToCodeObject()
          Case "S"
            Me.SegmentRuleCode = Me.SegmentRuleCode.List.Item("SUBGROUP").ToCodeObject()
        End Select
        MyBase.CanCreateSegmentsFlag = True
      ElseIf Not Me.CanDeleteSegmentMemberExist() Then
        Me.SegmentRuleCode = New Code("")
        MyBase.CanCreateSegmentsFlag = False
      Else
        ' Members exist and the change was not confirmed, so the flag is forced back on. The rule
        ' code and CanCreateSegmentsFlag are left as they were.
        MyBase.WebSegmentCreationFlag = True
      End If
      ' The segment fields stay editable only when the flag is on and the rule is not SUBGROUP.
      ' For example, flag True with rule SUBGROUP leaves them read-only.
      Me.SetSegmentControlReadOnly(Not (value AndAlso Not String.Equals(Me.SegmentRuleCodeString, "SUBGROUP")))
    End Set
  End Property

  Public Overrides ReadOnly Property NonOrgUnitCustomerSegmentMembers As ICustomerSegmentMemberViewList
    Get
      With Me

        Dim oCustSegments As ICustomerSegmentMemberViewList = MyBase.NonOrgUnitCustomerSegmentMembers
        ' Only a list with no unsaved changes is refilled, so pending edits to segment members are
        ' never discarded by this getter.
        If Not oCustSegments Is Nothing AndAlso Not oCustSegments.IsDirty Then
          With oCustSegments
            .Clear()                                  ' Added to prevent organization unit segments, segment rule code is 'Organization unit'
            .Filter.Reset()                        ' Data integrity issue.  Segments for the organizional unit are being added when they shouldn't.
            .FillMode = CollectionFillModeEnum.UsingCollectionFilter
            ' Organization unit segments are excluded from this list.
            .Filter.Add(New FilterItem("Segment_Rule_Code Not in ('Org_Unit')"))
            .Fill(True)
          End With
        End If

        Return oCustSegments
      End With
    End Get
  End Property

#End Region


#Region "Validations"

  Private Sub SetSegmentControlReadOnly(ByVal disable As Boolean)
    'all disabled
    MyBase.ReadOnly("SegmentRuleCode") = disable
    MyBase.ReadOnly("SegmentQualifier1") = disable
    MyBase.ReadOnly("SegmentQualifier2") = disable
  End Sub

  Private Function CanDeleteSegmentMemberExist() As Boolean
    With Me
      Dim blnSegmentMemberCanBeDisabled As Boolean = False
      Dim blnSegmentMemberExist As Boolean = False
      Dim oCustSegmentMembers As ICustomerSegmentMembers
      Dim key As String
      Dim strValues(3) As String

      ' Members are only looked up for an unchanged persisted record. In any other state this
      ' returns False and the segment can be turned off.
      If Me.ObjectState = BusinessObjectState.PersistentUnchanged Then
        strValues(0) = .SegmentRuleCodeString
        strValues(1) = .SegmentQualifier1
        strValues(2) = .SegmentQualifier2
        strValues(3) = .SegmentDescription
        oCustSegmentMembers = .ReturnCusSegmentMembers(strValues(0), strValues(1), strValues(2))
        blnSegmentMemberExist = oCustSegmentMembers.Count > 0
      End If
      key = SegmentWithMembersDisabledIssue.GetKey(Me)
      Dim issue As Validation.IIssue = .ValidationIssues(key)
      ' If an issue with this key is already present, no check is made and False is returned.
      If issue Is Nothing Then

        If blnSegmentMemberExist Then
          .ValidationIssues.Add(New SegmentWithMembersDisabledIssue(Me, strValues(0), strValues(3), strValues(1), strValues(2)))
          ' Returns True, meaning the segment must stay enabled, when members exist and the issue
          ' is unanswered or answered No.
          If Not _
              .ValidationIssues(key).Responded OrElse
              .ValidationIssues(key).Response.StandardResponseValue = Validation.StandardResponseEnum.No Then
            'do not allow user to change the segment record.
            blnSegmentMemberCanBeDisabled = True
          End If
          ' The issue is removed as soon as its response has been read, so it never stays in the
          ' collection and the next call raises it again.
          .ValidationIssues.Remove(key)
        Else
          blnSegmentMemberCanBeDisabled = False
        End If
      End If
      Return blnSegmentMemberCanBeDisabled
    End With
  End Function

  Private Function CanChangeSegmentMemberExist(ByVal NewValue As ICode) As Boolean
    With Me
      Dim blnSegmentMemberExist As Boolean
      Dim blnMatchSegmentChangeAllowed As Boolean = True
      Dim oCustSegmentMembers As ICustomerSegmentMembers
      Dim key As String
      Dim strOldValues(3) As String
      Dim strNewValues(3) As String
      strOldValues(0) = .SegmentRuleCodeString
      strOldValues(1) = .SegmentQualifier1
      strOldValues(2) = .SegmentQualifier2
      strOldValues(3) = .SegmentDescription

      strNewValues(0) = NewValue.Code
      strNewValues(1) = .SegmentQualifier1
      strNewValues(2) = .SegmentQualifier2
      ' Example: a new rule whose description is "Employee" and a LabelName of "Acme" give
      ' "Employee - Acme".
      strNewValues(3) = MyBase.SegmentRuleCode.List.Item(NewValue.Code).Description & " - " & .LabelName

      oCustSegmentMembers = .ReturnCusSegmentMembers(strOldValues(0), strOldValues(1), strOldValues(2))
      blnSegmentMemberExist = oCustSegmentMembers.Count > 0

      key = SegmentChangeWithMembersIssue.GetKey(Me)
      Dim issue As Validation.IIssue = .ValidationIssues(key)
      If issue Is Nothing Then

        If blnSegmentMemberExist Then
          .ValidationIssues.Add(New SegmentChangeWithMembersIssue(Me, strNewValues(0), strNewValues(3), strNewValues(1), strNewValues(2)))
          If Not _
            .ValidationIssues(key).Responded OrElse
            .ValidationIssues(key).Response.StandardResponseValue = Validation.StandardResponseEnum.No Then
            'do not allow user to change the segment record.
            blnMatchSegmentChangeAllowed = False
          End If
          .ValidationIssues.Remove(key)
        Else
          blnMatchSegmentChangeAllowed = True
        End If
      End If
      ' Returns False only when the current segment has members and the change was not confirmed.
      ' With no members the change is always allowed.
      Return blnMatchSegmentChangeAllowed
    End With

  End Function

  'SegmentSecurityFeature - Changes to this property should be reflected in all classes that expose the 
  'affected comp segmentation properties.
  Overrides Property SegmentRuleCode() As ICode

    Get

      Return MyBase.SegmentRuleCode
    End Get
    Set(ByVal Value As ICode)

      ' An unchanged code does nothing, so the qualifiers are not overwritten. A Nothing value
      ' throws here.
      If Not StringsEqual(MyBase.SegmentRuleCodeString, Value.Code) Then
        If Me.CanChangeSegmentMemberExist(Value) Then
          MyBase.SegmentRuleCode = Value

          ' An empty rule clears the qualifiers. Any other rule points them at this customer, e.g.
          ' MasterCustomerId "000123" and SubCustomerId 0 give "000123" and "0".
          If Me.SegmentRuleCodeString = "" Then
            Me.SegmentQualifier1 = ""
            Me.SegmentQualifier2 = ""
            Me.SegmentDescription = ""

          Else
            Me.SegmentQualifier1 = Me.MasterCustomerId
            Me.SegmentQualifier2 = CStr(Me.SubCustomerId)
            Me.SegmentDescription = String.Concat(Me.SegmentRuleCode, " - ", Me.LabelName)
          End If

        End If

      End If

    End Set
  End Property

  Overrides Property MasterCustomerId() As String
    Get
      Return MyBase.MasterCustomerId
    End Get
    Set(ByVal Value As String)
      If Value.Trim <> "" Then

        ' Once a sub-customer id is set, non-blank ids are ignored without error. Blank values are
        ' still assigned by the Else branch.
        If Me.SubCustomerId > 0 Then
          Exit Property
        End If
        ''ICUSTOMER-407 - since the database column is numeric change, it was decided to apply default implicit
        ''left padding on save, this has the added benefit that an IImportAdapter with no customization regarding zero padding 
        ''will continue to work
        If System.Text.RegularExpressions.Regex.IsMatch(Value, "[^0-9]") Then
          ' A value containing any non-digit is stored with left padding for this one assignment.
          ' The padding direction is then set back to right padding for later assignments.
          Dim oStringPropertyInfo As IStringValuePropertyInfo = CType(Me.Schema.ValueProperties("MasterCustomerID"), IStringValuePropertyInfo)
          oStringPropertyInfo.PaddingDirection = StringPaddingDirectionEnum.LeftPad
          MyBase.MasterCustomerId = Value
          oStringPropertyInfo.PaddingDirection = StringPaddingDirectionEnum.RightPad
          oStringPropertyInfo = Nothing
          Exit Property
        Else
          MyBase.MasterCustomerId = Value
        End If
      Else
        MyBase.MasterCustomerId = Value
      End If

    End Set
  End Property

  'CALNENIX75-293 / ICUSTOMER-461: accomodate conversion subtype flavors
  Public Overrides Property RecordType() As String
    Get
      Return MyBase.RecordType
    End Get
    Set(value As String)
      ' Blank values skip the check and are assigned. Anything longer than one character, or any
      ' character other than upper-case I, C, T or S, throws, so "i" is rejected.
      If value.Trim <> "" Then
        'CALNENIX75-293 / ICUSTOMER-461: accomodate conversion subtype flavors
        If value.Length > 1 Or System.Text.RegularExpressions.Regex.IsMatch(value, "[^ICTS]") Then
          Throw New ApplicationException("Invalid Record Type")
        End If
      End If

      ' The old value is captured before assignment so the address details are only re-evaluated
      ' on a real change.
      Dim strRecordTypeOldValue As String = Me.RecordType
      MyBase.RecordType = value

      'If record type changes, force the the address lines to re-evaluate.
      If Not StringsEqual(strRecordTypeOldValue, Me.RecordType) AndAlso Me.AddressDetails IsNot Nothing Then
        If Me.AddressDetails.Count > 0 Then
          Dim oAddressDetail As ICustomerAddressDetail
          For Each oAddressDetail In Me.AddressDetails
            oAddressDetail.ImposeRequiredAndMaxLength()
          Next
        End If
      End If

      ' Apply defaults
      If Me.IsNewObjectFlag Then
        ' Apply defaults to credit list.
        Dim oCreditInfo As ICustomerCreditInfo
        For Each oCreditInfo In Me.CreditInfoList
          oCreditInfo.SetDefaults()
        Next
        ' Apply the default customer_class_code based on Record Type, if available.
        With Me.CustomerClassCode
          ' A class code that is not in the list for the new record type is reset, and then the
          ' list default is applied if the list has one.
          If (Not String.IsNullOrEmpty(.Code)) AndAlso String.IsNullOrEmpty(.List.GetCode(.Code)) Then
            .ResetCodeValue()
          End If
          If String.IsNullOrEmpty(.Code) AndAlso (Not String.IsNullOrEmpty(.List.DefaultCode)) Then
            .Code = .List.DefaultCode
          End If
        End With
        If StringsEqual(Me.RecordType, "I") OrElse StringsEqual(Me.RecordType, "C") Then
          Me.BillPrimaryEmployerFlag = [Global].App.ApplicationRuntimeParameters.DefaultBillPrimaryEmployer
          'CALNENIX75 - 289: Default to include in mobile directory
          Me.IncludeInWebMobileDirectoryFlag = True
        End If
        ' ICUSTOMER-282
        If CBool([Global].App.ApplicationRuntimeParameters.UseofConstituentRoles) Then
          If StringInArr(Me.RecordType, "I", "C") Then
            Me.AutoPopulateConstituentRoles()
          End If
        End If
      End If

      ' #50992: Official committee default value is true if adding a record with record_type = "T"
      If Me.ObjectState = BusinessObjectState.Added AndAlso Me.RecordType = "T" Then
        ' Official committee default value is true if adding a record with record_type = "T"
        Me.OfficialCommitteeFlag = True
      End If

      'Clean up Name Prefix, Name Suffix when is changing to something else other than Individual.
      If Me.ObjectState = BusinessObjectState.Added AndAlso Me.RecordType <> "I" Then
        Me.NamePrefix.ResetCodeValue()
        Me.NameSuffix.ResetCodeValue()
      End If

      'CALNENIX75-286 / ICUSTOMER-455: Set Organization columns when record type is T or S, otherwise leave them as is for individual/corporate
      If Me.ObjectState = BusinessObjectState.Added Then
        If Me.RecordType = "T" OrElse Me.RecordType = "S" Then
          'When record type is Segment, assign descriptor org.
          Me.OrganizationId = Me.BusinessContext.OrgId
          Me.OrganizationUnitId = Me.BusinessContext.OrgUnitId
        ElseIf Not [Global].IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
          If Me.RecordType = "I" OrElse Me.RecordType = "C" Then
            Me.OrganizationId = ""
            Me.OrganizationUnitId = ""
          End If
        End If
      End If

      'Non numeric Subgroup primary search group would violate schema's numeric rule -- otherwise if it's numeric it's
      'not necessarily zero padded, and may have erroneous leading zeros
      '  so set PSG to MasterCustomerId which is derived from SubgroupDescription, and then convert to numeric before assigning to PSG
      '  to avoid validation error or bad assignment
      Dim lPrimarySearchGroup As Long

      ' This tests the assigned value rather than the stored one. Example: MasterCustomerId
      ' "000123" gives "123", "ABC" is kept as is, and a number too large for Long is also kept as
      ' text.
      If (StringsEqual(value, "S")) Then
        If Long.TryParse(Me.MasterCustomerId, lPrimarySearchGroup) Then
          Me.PrimarySearchGroup = lPrimarySearchGroup.ToString
        Else
          Me.PrimarySearchGroup = Me.MasterCustomerId
        End If
      Else
        ' Any record type other than S clears the primary search group.
        Me.PrimarySearchGroup = String.Empty
      End If

    End Set
  End Property

  Public Overrides Property LastName() As String
    Get
      Return MyBase.LastName
    End Get
    Set(ByVal value As String)
      MyBase.LastName = value
      Me.ComputeNameFields()
    End Set
  End Property

  Public Overrides Property FirstName() As String
    Get
      Return MyBase.FirstName
    End Get
    Set(ByVal value As String)
      MyBase.FirstName = value
      ' For individuals, every first-name change overwrites the nickname.
      If Me.InternalRecordType = InternalRecordTypeEnum.Individual Then
        Me.Nickname = value
        Me.ComputeInformalSalutation()
      End If
      Me.ComputeNameFields()
    End Set
  End Property

  Public Overrides Property MiddleName() As String
    Get
      Return MyBase.MiddleName
    End Get
    Set(ByVal value As String)
      MyBase.MiddleName = value
      Me.ComputeNameFields()
      Me.ValidateIsColumnSettableForRecordType(C_MIDDLE_NAME, Me.MiddleName)
    End Set
  End Property

  Public Overrides Property NamePrefix() As ICode
    Get
      Return MyBase.NamePrefix
    End Get
    Set(ByVal value As ICode)
      MyBase.NamePrefix = value
      Me.ComputeNameFields()
      Me.ValidateIsColumnSettableForRecordType(C_NAME_PREFIX, Me.NamePrefixString)
    End Set
  End Property

  Public Overrides Property NameSuffix() As ICode
    Get
      Return MyBase.NameSuffix
    End Get
    Set(ByVal value As ICode)
      MyBase.NameSuffix = value
      Me.ComputeNameFields()
      Me.ValidateIsColumnSettableForRecordType(C_NAME_SUFFIX, Me.NameSuffixString)
    End Set
  End Property

  Public Overrides Property NameCredentials() As String
    Get
      Return MyBase.NameCredentials
    End Get
    Set(ByVal value As String)
      ' The value is stored even when invalid. Only the issue is raised, and the description and
      ' name fields are recomputed only for a valid value.
      MyBase.NameCredentials = value
      Dim blnValidCredentials As Boolean = Me.IsNameCredentialsValid(value)
      ' The invalid tokens are joined without separators, e.g. "MD,XYZ,QQ" with XYZ and QQ unknown
      ' gives "XYZQQ". An empty token shows as ",".
      InvalidNameCredentialsIssue.Assert(Not blnValidCredentials, Me, "Invalid credentials – " & Me.InvalidCredentials)
      If blnValidCredentials Then
        Me.EvaluateNameCredentialsDesc()
        Me.ComputeNameFields()
        Me.ValidateIsColumnSettableForRecordType(C_NAME_CREDENTIALS, Me.NameCredentials)
      End If
    End Set
  End Property

  Private Sub EvaluateNameCredentialsDesc()
    Dim arrCredentials As String()
    Dim lstCredentialCodes As New List(Of IApplicationCode)
    ' NameCredentialsDesc is unlocked only while it is rebuilt and is locked again at the end.
    Me.ReadOnly("NameCredentialsDesc") = False
    Me.NameCredentialsDesc = String.Empty
    arrCredentials = Split(Me.NameCredentials, ",")
    Dim oCredentialCode As IApplicationCode
    Dim lstDescriptions As List(Of String)
    For Each strCredential As String In arrCredentials
      oCredentialCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CREDENTIALS", strCredential.ToUpper.Trim)
      If oCredentialCode IsNot Nothing Then
        lstCredentialCodes.Add(oCredentialCode)
      End If
    Next
    If lstCredentialCodes.Count > 0 Then
      ' The description follows DisplayOrder then Code, not the order entered. Unknown tokens are
      ' dropped, and a repeated token repeats its description.
      lstDescriptions = lstCredentialCodes.OrderBy(Function(oCode) oCode.DisplayOrder).ThenBy(Function(oCode) oCode.Code).Select(Function(oCode) oCode.Description).ToList()
      Me.NameCredentialsDesc = String.Join(", ", lstDescriptions)
    End If
    Me.ReadOnly("NameCredentialsDesc") = True
  End Sub

  Public Overrides Function IsNameCredentialsValid(ByVal pstrNameCredentials As String) As Boolean
    If String.IsNullOrEmpty(pstrNameCredentials) Then
      Return True
    End If
    Me.InvalidCredentials = String.Empty
    Dim arrCredentials As String() = Split(pstrNameCredentials, ",")
    Dim intStart As Integer = 0
    Dim oCredentialCode As IApplicationCode
    Dim strCredential As String
    For i As Integer = intStart To arrCredentials.Length - 1
      strCredential = arrCredentials(i).ToUpper.Trim
      oCredentialCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CREDENTIALS", strCredential)
      ' Unknown codes and inactive codes are both invalid. Lookup uses the upper-cased, trimmed
      ' token.
      If oCredentialCode Is Nothing OrElse Not oCredentialCode.ActiveFlag Then
        If String.IsNullOrEmpty(strCredential) Then
          strCredential = ","
        End If
        Me.InvalidCredentials = Me.InvalidCredentials & strCredential
      End If
    Next
    Return String.IsNullOrEmpty(Me.InvalidCredentials)
  End Function

  Public Overrides Property BirthDate() As Date
    Get
      Return MyBase.BirthDate
    End Get
    Set(ByVal value As Date)
      ' Dates after the server date are ignored without error.
      If value > [Global].App.ServerDateTime.Date Then
        Exit Property
      End If
      ' An unchanged date skips the settable check.
      If MyBase.BirthDate <> value Then
        MyBase.BirthDate = value
        Me.ValidateIsColumnSettableForRecordType(C_BIRTH_DATE, CStr(Me.BirthDate))
      End If
    End Set
  End Property

  Public Overrides Property CustomerStatusCode() As ICode
    Get
      Return MyBase.CustomerStatusCode
    End Get
    Set(ByVal value As ICode)
      ' Reassigning the current code exits early, so CustomerStatusDate only moves on a real
      ' change.
      If value.Code = MyBase.CustomerStatusCodeString Then
        Exit Property
      End If
      ' DUPL raises an invalid-value issue but is still assigned and date-stamped below.
      Me.ValidationIssues.Assert(value.Code = "DUPL", New Validation.InvalidPropertyValue(Me, "CustomerStatusCode"))
      MyBase.CustomerStatusCode = value
      Me.CustomerStatusDate = [Global].App.ServerDateTime.Date
      Dim oIssue As Validation.IIssue
      Dim strKey As String
      ' The sub-customer issue is raised only for a master record (SubCustomerId 0) that is
      ' persisted, unchanged and has sub-customers, with a non-empty status other than DUPL. It is
      ' added at most once per key.
      If value.Code.Length > 0 AndAlso value.Code <> "DUPL" AndAlso Me.ObjectState = BusinessObjectState.PersistentUnchanged AndAlso Me.SubCustomerList IsNot Nothing AndAlso Me.SubCustomerList.Count > 0 AndAlso Me.SubCustomerId = 0 Then
        strKey = UpdateSubCustomerStatusToReflectMasterCustomerStatusIssue.GetKey(Me)
        oIssue = New UpdateSubCustomerStatusToReflectMasterCustomerStatusIssue(Me)
        If Not Me.ValidationIssues.Contains(strKey) Then
          Me.ValidationIssues.Add(oIssue)
        End If
      End If
    End Set
  End Property

  Public Overrides Property PreferredCommMethodCode() As String
    Get
      Return MyBase.PreferredCommMethodCode
    End Get
    Set(ByVal value As String)
      Dim blnHasMatchingActiveCommTypeCode As Boolean = False

      ' An empty value counts as a match. A Nothing value throws here.
      If value.Length = 0 Then
        blnHasMatchingActiveCommTypeCode = True

      Else

        'Determine if value matches the comm_type_code in comm records.
        Select Case value
          Case "MAIL"
            ' MAIL matches when any address exists. Other codes need a communication record with
            ' the same comm type code.
            blnHasMatchingActiveCommTypeCode = Me.AddressDetails.Count > 0
          Case Else
            For Each oCommunication As ICustomerCommunication In Me.Communications
              blnHasMatchingActiveCommTypeCode = oCommunication.CommTypeCodeString = value
              If blnHasMatchingActiveCommTypeCode Then Exit For
            Next
        End Select

      End If

      ' The value is stored even when nothing matches. The issue below reports it.
      MyBase.PreferredCommMethodCode = value

      'Apply validation.
      Me.ValidationIssues.Assert(Not blnHasMatchingActiveCommTypeCode, _
                                 New Validation.InvalidPropertyValue(Me, "PreferredCommMethodCode"))
      'CALNENIX75-293 / ICUSTOMER-461: accomodate conversion subtype flavors

      Me.ValidateIsColumnSettableForRecordType(C_PREFERRED_COMM_METHOD_CODE, Me.PreferredCommMethodCode)
    End Set
  End Property

#End Region


  Public Overrides Property PreferredCommMethodCodeList() As ICodeList
    Get
      ' The list is built once and cached, so communications added later do not appear until the
      ' setter replaces it. MAIL is always appended.
      If Me.oPreferredCommMethodCodeList Is Nothing Then
        Me.oPreferredCommMethodCodeList = New CodeList()

        ' add the comm code associtated to the customer comm records
        For Each oCustComm As ICustomerCommunication In Me.Communications
          If Not Me.oPreferredCommMethodCodeList.Contains(oCustComm.CommTypeCodeString) Then
            ' the preferred communcation method list should display descriptions. 
            Me.oPreferredCommMethodCodeList.Add(oCustComm.CommTypeCodeString, oCustComm.CommTypeCode.Description)
          End If
        Next

        ' add the customer address
        If Not Me.oPreferredCommMethodCodeList.Contains("MAIL") Then Me.oPreferredCommMethodCodeList.Add("MAIL", "Mail")
      End If

      Return Me.oPreferredCommMethodCodeList
    End Get
    Set(ByVal value As ICodeList)
      Me.oPreferredCommMethodCodeList = value
    End Set
  End Property

  Public Overrides Property PreferredLanguageCodeList() As ICodeList
    Get
      ' Built once and cached. Only languages with ActiveFlag Y are loaded, and duplicate language
      ' codes keep their first name.
      If Me._PreferredLanguageCodeList Is Nothing Then
        Me._PreferredLanguageCodeList = New CodeList()
        Dim oPrefLangCodes As IApplicationLanguages = Nothing

        Dim oLanguage As IApplicationLanguage
        oPrefLangCodes = CType(Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationLanguages"), IApplicationLanguages)
        With oPrefLangCodes
          'ApplicationLanguages.List does not provide us with a Active but not yet in effect check 
          '(does all other application type codes), so we have a collection filter for those for now.
          With .Filter
            .Add("ActiveFlag", "Y")
          End With
          .Fill()
        End With

        For Each oLanguage In oPrefLangCodes
          If Not Me._PreferredLanguageCodeList.Contains(oLanguage.Language) Then
            Me._PreferredLanguageCodeList.Add(oLanguage.Language, oLanguage.LanguageName)
          End If
        Next

      End If

      Return Me._PreferredLanguageCodeList
    End Get
    Set(ByVal value As ICodeList)
      Me._PreferredLanguageCodeList = value
    End Set
  End Property


  Public Overrides Property BillPrimaryEmployerFlag() As Boolean
    Get
      Return MyBase.BillPrimaryEmployerFlag
    End Get
    Set(ByVal value As Boolean)
      'CALNENIX75-293 / ICUSTOMER-461: accomodate conversion subtype flavors
      ' When the the billPrimaryEmployerFlag set as false, clear the invalid message.
      Dim key As String = CustomerAttributeCannotBeSetIssue.GetKey(Me, C_BILL_PRIMARY_EMPLOYER_FLAG)
      ' When a responded cannot-be-set issue exists, this assignment only removes that issue and
      ' the new value is dropped. The next assignment is the one that is stored.
      If Me.ValidationIssues.Contains(key) AndAlso Me.ValidationIssues(key).Responded Then
        Me.ValidationIssues.Remove(key)
      Else
        MyBase.BillPrimaryEmployerFlag = value
      End If

    End Set
  End Property

  Public Overrides Property AllowSolicitationFlag() As Boolean
    Get
      Return MyBase.AllowSolicitationFlag
    End Get
    Set(ByVal value As Boolean)
      MyBase.AllowSolicitationFlag = value
      SetSolicitationFlags()
    End Set
  End Property

  'CALNENIX-5700 / ICUSTOMER-873: Always read/write fields for GUEST record
  ''' <summary>
  ''' Adjust the solicitation flags' visibility when the customer record is detached or allows solicitation has been modified.
  ''' </summary>
  ''' <remarks>This function is created for Baseline7.</remarks>
  Private Sub SetSolicitationFlags()
    Dim IsGuest As Boolean = String.Equals(CustomerClassCodeString, "GUEST")
    'CALNENIX75-294 / ICUSTOMER-460: Always hide and clear sub fields when Detached
    If Not AllowSolicitationFlag Then
      Me.AllowEmailFlag = False
      Me.AllowFaxFlag = False
      Me.AllowLabelSalesFlag = False
      Me.AllowPhoneFlag = False
      ' ICUSTOMER-407
      Me.ReadOnly("SolicitationRemovalDate") = False
      Me.SolicitationRemovalDate = [Global].App.ServerDateTime.Date
      ' end  ICUSTOMER-407
      If Not IsGuest Then
        Me.AllowInternalMailFlag = False
      End If

      MakeSolicitationFlagsReadonly()

    ElseIf AllowSolicitationFlag Then
      'CALNENIX75-294 / ICUSTOMER-460: Always show and default sub field to Yes when Opt-In
      MakeSolicitationFlagsWriteonly()
      Me.AllowEmailFlag = True
      Me.AllowFaxFlag = True
      Me.AllowLabelSalesFlag = True
      Me.AllowPhoneFlag = True
      'ICUSTOMER-571
      Me.AllowSystemNotificationFlag = True
      Me.AllowAdvocacyFlag = True
      ' The removal date is cleared by writing DBNull to the source row directly, bypassing the
      ' property setter. Date.MinValue is treated as already empty.
      Me.ReadOnly("SolicitationRemovalDate") = False
      If Me.SolicitationRemovalDate <> Date.MinValue Then
        Me.SourceRow("solicitation_removal_date") = DBNull.Value
      End If
      Me.ReadOnly("SolicitationRemovalDate") = True

      If Not IsGuest Then
        Me.AllowInternalMailFlag = True
      End If
    End If

    ' The final state locks the sub-flags when opted out and locks the removal date when opted in.
    ' Internal mail stays editable for GUEST records.
    MakeSolicitationFlagsReadonly()

  End Sub
  'ICUSTOMER-873

  ''' <summary>
  ''' Sets the subFlags to Readonly
  ''' </summary>
  ''' <remarks>This function is created for Baseline7.</remarks>
  Private Sub MakeSolicitationFlagsReadonly()
    Me.ReadOnly("AllowEmailFlag") = Not AllowSolicitationFlag
    Me.ReadOnly("AllowFaxFlag") = Not AllowSolicitationFlag
    Me.ReadOnly("AllowLabelSalesFlag") = Not AllowSolicitationFlag
    Me.ReadOnly("AllowPhoneFlag") = Not AllowSolicitationFlag
    ' ICUSTOMER-876 - Solicitation Removal date should be read only if AllowSolicitationFlag true only,
    'if AllowSolicitationFlag is false than it should have the read/write,
    Me.ReadOnly("SolicitationRemovalDate") = AllowSolicitationFlag
    ' end ICUSTOMER-876
    Dim IsGuest As Boolean = String.Equals(CustomerClassCodeString, "GUEST")
    Me.ReadOnly("AllowInternalMailFlag") = Not (AllowSolicitationFlag OrElse IsGuest)
  End Sub
  'ICUSTOMER-873

  ''' <summary>
  ''' Sets the subFlags to Writable
  ''' </summary>
  ''' <remarks>This function is created for Baseline7.</remarks>
  Private Sub MakeSolicitationFlagsWriteonly()
    ' Same as MakeSolicitationFlagsReadonly except that SolicitationRemovalDate is editable
    ' whenever solicitation is allowed.
    Me.ReadOnly("AllowEmailFlag") = Not AllowSolicitationFlag
    Me.ReadOnly("AllowFaxFlag") = Not AllowSolicitationFlag
    Me.ReadOnly("AllowLabelSalesFlag") = Not AllowSolicitationFlag
    Me.ReadOnly("AllowPhoneFlag") = Not AllowSolicitationFlag
    Me.ReadOnly("SolicitationRemovalDate") = Not AllowSolicitationFlag
    Dim IsGuest As Boolean = String.Equals(CustomerClassCodeString, "GUEST")
    Me.ReadOnly("AllowInternalMailFlag") = Not (AllowSolicitationFlag OrElse IsGuest)
  End Sub
  'ICUSTOMER-873

  Public Overrides Property Ssn() As String
    Get
      Return MyBase.Ssn

    End Get
    Set(ByVal Value As String)

      Dim blnValidSsn As Boolean = True
      Dim blnIsStaffIndividual As Boolean = False
      Dim lngSsnValueToParse As Int64

      Select Case [Global].App.ApplicationRuntimeParameters.SsnFormat.ToUpper

        Case "LAST_FOUR"
          ' LAST_FOUR accepts exactly four digits. Empty input stays valid and any other non-empty
          ' input is invalid.
          If Value.Length = 4 AndAlso Int64.TryParse(Value, lngSsnValueToParse) Then
            blnValidSsn = True
          Else
            If Value.Length > 0 Then
              blnValidSsn = False
            End If
          End If
        Case Else 'Default to Full.
          ' Nine digits are reformatted, e.g. "123456789" becomes "123-45-6789".
          If Value.Length = 9 AndAlso Int64.TryParse(Value, lngSsnValueToParse) Then
            Value = Value.Substring(0, 3) & "-" & Value.Substring(3, 2) & "-" & Value.Substring(5, 4)
          Else
            If Value.Length > 0 Then
              blnValidSsn = False
            End If
          End If
          ' Raised when the parameter is neither FULL nor LAST_FOUR, in which case the value is
          ' still handled as FULL.
          ApplicationParameterSSNFormatIssue.Assert( _
            Not Utilities.StringInArr([Global].App.ApplicationRuntimeParameters.SsnFormat.ToUpper, "FULL", "LAST_FOUR"), Me)
      End Select

      ' The value is stored even when invalid. InvalidSSNIssue reports it below.
      MyBase.Ssn = Value
      'CALNENIX75-293 / ICUSTOMER-461: accomodate conversion subtype flavors
      Me.ValidateIsColumnSettableForRecordType(C_SSN, Me.Ssn)
      If Value.Length > 0 AndAlso [Global].App.ApplicationRuntimeParameters.ValidateUsSsnFedtaxid Then
        'Sort Address detail
        With Me.AddressDetails
          ' Sorting happens in place, so reading the SSN check reorders AddressDetails by
          ' priority_seq for every later reader. Item(0) is then the highest-priority address.
          .Sort("priority_seq")
        End With
        If Me.AddressDetails.Count > 0 AndAlso Me.AddressDetails.Item(0).Address.CountryCodeString = "USA" Then
          'CALNENIX_112 check only most important address
          'validate Ssn according to SsnFormat application parameter value
          If [Global].App.ApplicationRuntimeParameters.SsnFormat.ToUpper = "LAST_FOUR" Then
            blnValidSsn = System.Text.RegularExpressions.Regex.IsMatch(Value, "^\d{4}$")
          Else
            ' This result replaces the earlier format check. A pre-formatted value such as
            ' "123-45-6789" has length 11, so it fails the nine-digit test above, but when the
            ' first address is in the USA this anchored pattern matches it and the SSN is
            ' accepted.
            blnValidSsn = System.Text.RegularExpressions.Regex.IsMatch(Value, "^\d{3}\-\d{2}\-\d{4}$")
          End If
        End If
      End If
      InvalidSSNIssue.Assert(Not blnValidSsn, Me)

    End Set
  End Property

  Public Overrides Property SsnEncrypted() As String
    Get
      Dim strEncryptedSsn As String
      Dim oSsnBuilder As New System.Text.StringBuilder

      strEncryptedSsn = ""
      ' All but the last four characters are masked, e.g. "123-45-6789" becomes "*******6789".
      ' Values shorter than four give an empty string.
      If Me.Ssn.Length > 4 Then
        oSsnBuilder.Insert(0, "*", Me.Ssn.Length - 4)
        oSsnBuilder.Append(Me.Ssn.Substring(Me.Ssn.Length - 4, 4))
        strEncryptedSsn = oSsnBuilder.ToString
      ElseIf Me.Ssn.Length = 4 Then
        strEncryptedSsn = Me.Ssn
      End If

      Return strEncryptedSsn
    End Get
    Set(ByVal Value As String)
      ' Assignment goes through Ssn, so the same formatting and validation apply.
      Me.Ssn = Value
    End Set
  End Property

  Public Overrides Property FederalTaxId() As String
    Get
      Return MyBase.FederalTaxId
    End Get
    Set(ByVal Value As String)
      MyBase.FederalTaxId = Value
    End Set
  End Property

#Region "Property Overrides"

  Public Overrides ReadOnly Property CommunicationsCorporate() As ICustomerCommunications
    Get
      ' The flag is set only after the fill returns, so a fill that throws is retried on the next
      ' read.
      If Not _boolCommunicationsCorporateFilled Then
        FillCommunicationsCorporateData()
        _boolCommunicationsCorporateFilled = True
      End If
      Return _CommunicationsCorporate
    End Get
  End Property

#End Region

End Class
End Namespace
