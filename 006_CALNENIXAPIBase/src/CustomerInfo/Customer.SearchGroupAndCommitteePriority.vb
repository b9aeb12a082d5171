' Extends the generated customer business object with household naming, primary search group
' handling, VIP committee priority checks and primary contact address linking. GetPostalCodeRange
' builds _PostalCodeRange, and UpdatePostalCodeRange then reads it, so the lookup must run first.
' The update step adds new postal map children or queues UPDATE requests in
' _UpdatePrimarySearchGroup. The VIP priority setter and SetPrimaryContactAddress both use
' validation issues in two steps: a first pass asserts a question, and a later pass reads the
' response, acts on it and removes the issue.
Imports System.Text
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.DataAccess
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Base.Validation
Imports OrganizationInfo = CALNENIX.API.Base.OrganizationInfo
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports CALNENIX.Objects
Imports UpdateRequest = CALNENIX.DataAccess.UpdateRequest
Namespace CustomerInfo
  Partial Public Class Customer
    Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region " Declarations & Constants "
#End Region

#Region " Class-Level Declarations "
#End Region

#Region " Overridable Properties and Methods "
    ''' <summary>
    ''' Expects MemberIds as "master|sub,master|sub", with the primary member first and the spouse
    ''' second. Anything after the second comma-separated part is ignored, and a single part does
    ''' nothing. CInt throws if a sub customer id is not numeric.
    ''' </summary>
    Public Overrides Sub UpdateFamilyRecordDetails(ByVal MemberIds As String)


      Dim PrimaryMember As ICustomers
      Dim SpousalMember As ICustomers
      'If MemberIds="123|1" then Primary member Customer ID is 123 and sub customer is 1
      If Not String.IsNullOrEmpty(MemberIds) Then
        Dim Ids As String() = Split(MemberIds, ",")
        ' GetUpperBound(0) > 0 means Split produced at least two entries.
        If Ids.GetUpperBound(0) > 0 Then
          Dim PrimaryMemberIds As String() = Split(Ids(0), "|")
          Dim SpousalMemberIds As String() = Split(Ids(1), "|")
          Dim PrimaryMasterCustomerid As String = PrimaryMemberIds(0)
          Dim PrimarySubCustomerId As Integer = CInt(PrimaryMemberIds(1))
          Dim SpousalMasterCustomerid As String = SpousalMemberIds(0)
          Dim SpousalSubCustomerId As Integer = CInt(SpousalMemberIds(1))

          ' Each member is loaded into its own Customers collection. Item(0) below assumes each
          ' Fill found the requested record.
          PrimaryMember = GetCollection(NamespaceEnum.CustomerInfo, "Customers")
          PrimaryMember.Fill(PrimaryMasterCustomerid, PrimarySubCustomerId)
          SpousalMember = GetCollection(NamespaceEnum.CustomerInfo, "Customers")
          SpousalMember.Fill(SpousalMasterCustomerid, SpousalSubCustomerId)
          If SpousalMember IsNot Nothing AndAlso PrimaryMember IsNot Nothing Then
            ' Example: John Smith and Jane Smith give LastName "John Smith & Jane Smith" and
            ' InformalSalutation "John & Jane".
            Me.LastName = PrimaryMember.Item(0).FirstName + " " + PrimaryMember.Item(0).LastName + " & " + SpousalMember.Item(0).FirstName + " " + SpousalMember.Item(0).LastName
            Me.InformalSalutation = PrimaryMember.Item(0).FirstName + " & " + SpousalMember.Item(0).FirstName
            ' Surnames are compared in upper case, so "Smith" and "SMITH" count as the same
            ' surname.
            If StringsEqual(PrimaryMember.Item(0).LastName.ToUpper, SpousalMember.Item(0).LastName.ToUpper) Then
              'If last names are same
              If StringsEqual(PrimaryMember.Item(0).GenderCodeString.ToUpper, "MALE") AndAlso StringsEqual(SpousalMember.Item(0).GenderCodeString.ToUpper, "FEMALE") Then
                ' Example: a male primary member and a female spouse, both named Smith, give "Mr.
                ' & Mrs. Smith".
                Me.FormalSalutation = "Mr. & Mrs. " + PrimaryMember.Item(0).LastName
              ElseIf StringsEqual(PrimaryMember.Item(0).GenderCodeString.ToUpper, "FEMALE") AndAlso StringsEqual(SpousalMember.Item(0).GenderCodeString, "MALE") Then
                Me.FormalSalutation = "Mr. & Mrs. " + PrimaryMember.Item(0).LastName
              Else
                ' Without a male/female pair, both first names share the spouse's surname, for
                ' example "John & Jane Smith".
                Me.FormalSalutation = PrimaryMember.Item(0).FirstName + " & " + SpousalMember.Item(0).FirstName + " " + SpousalMember.Item(0).LastName
              End If
            Else
              ' If Spousal last name is different. 
              If StringsEqual(PrimaryMember.Item(0).GenderCodeString.ToUpper, "MALE") AndAlso StringsEqual(SpousalMember.Item(0).GenderCodeString.ToUpper, "FEMALE") Then
                ' Example: male Smith and female Jones give "Mr. Smith & Ms. Jones".
                Me.FormalSalutation = "Mr. " & PrimaryMember.Item(0).LastName & " & Ms. " & SpousalMember.Item(0).LastName
              ElseIf StringsEqual(PrimaryMember.Item(0).GenderCodeString.ToUpper, "FEMALE") AndAlso StringsEqual(SpousalMember.Item(0).GenderCodeString.ToUpper, "MALE") Then
                ' The male member is always named first, so a female primary member's surname
                ' moves after " & Ms. ".
                Me.FormalSalutation = "Mr. " & SpousalMember.Item(0).LastName & " & Ms. " & PrimaryMember.Item(0).LastName
              Else
                ' LastName here is this record's combined name set above, so the formal salutation
                ' becomes both full names.
                Me.FormalSalutation = LastName
              End If
            End If
            'If both members are MALE 
            If StringsEqual(PrimaryMember.Item(0).GenderCodeString.ToUpper, "MALE") AndAlso StringsEqual(SpousalMember.Item(0).GenderCodeString.ToUpper, "MALE") Then
              Me.FormalSalutation = "Mr. " & PrimaryMember.Item(0).LastName & " & Mr. " & SpousalMember.Item(0).LastName
            ElseIf StringsEqual(PrimaryMember.Item(0).GenderCodeString.ToUpper, "FEMALE") AndAlso StringsEqual(SpousalMember.Item(0).GenderCodeString.ToUpper, "FEMALE") Then
              Me.FormalSalutation = "Ms. " & PrimaryMember.Item(0).LastName & " & Ms. " & SpousalMember.Item(0).LastName
            End If

            'Update Primary Address from the Family members address
            Me.AddressDetails.Item(0).Address.Address1 = PrimaryMember.Item(0).AddressDetails.Item(0).Address.Address1
            ' The copy assumes both this record and the primary member have at least one address
            ' detail, and it always writes into this record's first one.
            Me.AddressDetails.Item(0).Address.Address2 = PrimaryMember.Item(0).AddressDetails.Item(0).Address.Address2
            Me.AddressDetails.Item(0).Address.Address3 = PrimaryMember.Item(0).AddressDetails.Item(0).Address.Address3
            Me.AddressDetails.Item(0).Address.Address4 = PrimaryMember.Item(0).AddressDetails.Item(0).Address.Address4
            Me.AddressDetails.Item(0).Address.PostalCode = PrimaryMember.Item(0).AddressDetails.Item(0).Address.PostalCode
            Me.AddressDetails.Item(0).Address.City = PrimaryMember.Item(0).AddressDetails.Item(0).Address.City
            Me.AddressDetails.Item(0).Address.State = PrimaryMember.Item(0).AddressDetails.Item(0).Address.State
            Me.AddressDetails.Item(0).Address.CountryCode.Code = PrimaryMember.Item(0).AddressDetails.Item(0).Address.CountryCode.Code
          End If
        End If

      End If

    End Sub

#Region " PrimarySearchGroup Handling "
    ''' <summary>
    ''' Changing the group through this setter keeps the cached display name in step with the code.
    ''' </summary>
    Public Overrides Property PrimarySearchGroup() As String
      Get
        Return MyBase.PrimarySearchGroup

      End Get
      Set(ByVal value As String)
        ' The cached name is cleared when the value is emptied or changes. Setting the same
        ' non-empty value keeps the cache.
        If String.IsNullOrEmpty(value) OrElse value <> MyBase.PrimarySearchGroup Then
          _PrimarySearchGroupName = String.Empty
        End If
        MyBase.PrimarySearchGroup = value
      End Set
    End Property
    ''' <summary>
    ''' The group can be edited only for a subgroup or when the override flag is set; otherwise it
    ''' is read-only.
    ''' </summary>
    Private Sub SetPrimarySearchControlsReadOnly()
      MyBase.ReadOnly("PrimarySearchGroup") = (Not (IsCustomerASubgroup OrElse PrimarySearchGroupOverrideFlag))
    End Sub
    ''' <summary>
    ''' Lazily rebuilds the display name. A cached value is kept only while its text before " - "
    ''' equals the current group code. When the group is empty, the cached value is returned
    ''' unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property PrimarySearchGroupName() As String
      Get
        If PrimarySearchGroup.Length > 0 Then
          If String.IsNullOrEmpty(_PrimarySearchGroupName) OrElse _
          _PrimarySearchGroupName.Substring(0, _PrimarySearchGroupName.IndexOf(" - ", 0)) <> PrimarySearchGroup Then
            SetPrimarySearchGroupName()
          End If
        End If
        Return _PrimarySearchGroupName
      End Get
    End Property

    ''' <summary>
    ''' Returns the postal codes in a range together with their current group owner, and keeps the
    ''' table in _PostalCodeRange for UpdatePostalCodeRange. It returns Nothing when any input is
    ''' empty, the range is inverted, or the query yields no single table.
    ''' </summary>
    Public Overrides Function GetPostalCodeRange(ByVal Country As String, ByVal StartZipCode As String, ByVal EndZipCode As String) As System.Data.DataTable
      Dim ResultDS As DataSet
      Dim SelectRequest As New CALNENIX.DataAccess.SelectRequest
      Dim dr As DataRow
      _PostalCodeRange = Nothing
      If Not String.IsNullOrEmpty(Country) AndAlso Not String.IsNullOrEmpty(StartZipCode) AndAlso Not String.IsNullOrEmpty(EndZipCode) Then
        ' A subgroup record (type "S") without a group cannot claim postal codes, so the issue is
        ' raised and the lookup stops. Otherwise the issue is cleared.
        If String.Equals(MyBase.RecordType, "S") And String.IsNullOrEmpty(PrimarySearchGroup) Then
          PrimarySearchGroupNotFound.Assert(True, Me, LabelName)
          Return Nothing
        Else
          PrimarySearchGroupNotFound.Assert(False, Me, LabelName)
        End If
      End If

      ' The range check compares strings, not numbers. "9000" to "10001" counts as inverted
      ' because "1" sorts before "9".
      If Not String.IsNullOrEmpty(Country) AndAlso Not String.IsNullOrEmpty(StartZipCode) AndAlso Not String.IsNullOrEmpty(EndZipCode) AndAlso EndZipCode >= StartZipCode Then
        With SelectRequest
          .AddTable("PrimarySearchGroupPostalMap_vw")
          .AddColumn("COUNTRY_CODE")
          .AddColumn("POSTAL_CODE")
          .AddColumn("LABEL_NAME")
          .AddColumn("PRIMARY_SEARCH_GROUP")
          .AddCondition(String.Format("COUNTRY_CODE = {0}", QuoteString(Country)))
          ' BETWEEN is inclusive at both ends and compares the postal codes as text in the
          ' database.
          .AddCondition(String.Format("POSTAL_CODE BETWEEN {0} AND {1}", QuoteString(StartZipCode), QuoteString(EndZipCode)))
        End With
        ResultDS = ReturnDataTableQuery(SelectRequest)
        If ResultDS IsNot Nothing AndAlso ResultDS.Tables.Count = 1 Then
          _PostalCodeRange = ResultDS.Tables(0)
          ' Every row starts selected. AllowEdit is false only for rows already owned by this
          ' customer's group, so the caller can untick Select on the other rows.
          _PostalCodeRange.Columns.Add("Select", GetType(Boolean))
          _PostalCodeRange.Columns.Add("AllowEdit", GetType(Boolean))
          For Each dr In _PostalCodeRange.Rows
            dr("Select") = True
            dr("AllowEdit") = Not StringsEqual(dr("PRIMARY_SEARCH_GROUP").ToString, PrimarySearchGroup)
          Next
          ' AcceptChanges leaves every row Unchanged after the two added columns are filled.
          _PostalCodeRange.AcceptChanges()
        End If
      End If
      Return _PostalCodeRange
    End Function

    ''' <summary>
    ''' Acts only for subgroup records, and only after GetPostalCodeRange has built the table. Rows
    ''' with Select cleared are skipped.
    ''' </summary>
    Public Overrides Sub UpdatePostalCodeRange()

      If RecordType = "S" AndAlso _PostalCodeRange IsNot Nothing Then

        Dim PrimarySearchPostalMapUpdated As Boolean
        Dim Obj As ICustomerPostalMap

        Dim MarkDirty As Boolean
        'Need to add the PSG table for all records with select as true
        'Also may have to update the PSG for records which have the changed PSG field
        For Each drBRLTC As DataRow In _PostalCodeRange.Rows
          If CBool(drBRLTC("Select")) Then
            ' Matching is case-insensitive on the owning group. "unassigned" is tested first, so
            ' it wins even if this customer's group has that name.
            Select Case drBRLTC("PRIMARY_SEARCH_GROUP").ToString.ToLower

              ' A postal code with no owner becomes a new child postal map row on this customer.
              Case "unassigned"
                ' New unassigned record, insert it 
                Obj = PrimarySearchPostalMap.AddNew
                Obj.CountryCode.Code = CStr(drBRLTC("COUNTRY_CODE"))
                Obj.PostalCode = CStr(drBRLTC("POSTAL_CODE"))
              ' Rows already owned by this group need no change.
              Case PrimarySearchGroup.ToLower
                ' Record already exists
              Case Else
                ' Record exists, see if we need to update
                ' the Primary Search Group
                UpdatePrimarySearchGroup(CStr(drBRLTC("COUNTRY_CODE")), CStr(drBRLTC("POSTAL_CODE")))
                ' A code owned by another group is reassigned through a queued UPDATE, which does
                ' not touch the PrimarySearchPostalMap collection.
                PrimarySearchPostalMapUpdated = True
            End Select
          Else
            ' Nothing to do, it has no relationship
          End If
        Next
        ' Queued updates leave the child collection clean. If nothing else changed it, this
        ' customer is marked dirty by reassigning AllowFaxFlag to itself and calling MakeMeDirty.
        If PrimarySearchPostalMapUpdated AndAlso Not PrimarySearchPostalMap.IsDirty Then
          ' Update the AllowFaxFlag to dirty the object
          MarkDirty = AllowFaxFlag
          AllowFaxFlag = MarkDirty
          MakeMeDirty()
        End If
      End If

    End Sub
    ''' <summary>
    ''' Inherits the parent's group only when this customer has none and the parent lookup returns a
    ''' non-empty value. The assignment goes through the property setter, so the cached name is
    ''' cleared.
    ''' </summary>
    Private Sub SetPrimarySearchGroupOfParent(ByVal ParentMasterCustomerId As String, ByVal ParentSubCustomerId As Integer)
      If String.IsNullOrEmpty(PrimarySearchGroup) Then
        Dim psg As String = GetPrimarySearchGroupFromParent(ParentMasterCustomerId, ParentSubCustomerId)
        If psg.Length > 0 Then
          PrimarySearchGroup = psg
        End If
      End If
    End Sub
    ''' <summary>
    ''' The local PrimarySearchGroup shadows the property inside this function. The function returns
    ''' an empty string when no row matches.
    ''' </summary>
    Private Function GetPrimarySearchGroupFromParent(ByVal ParentMasterCustomerId As String, ByVal ParentSubCustomerId As Integer) As String
      Dim rsParentPSG As IResultSet
      Dim PrimarySearchGroup As String = String.Empty
      Dim ResultDS As DataSet
      Dim CustomerAddressId As String = String.Empty
      Dim PostalCode As String = String.Empty

      '**********************************************************************************************************************
      ' NOTE: WILL NOT EXECUTE ON CLIENT. IF DATABASE INTERACTION IS NEEDED, PLACE IN PROTECTED IMPLEMENTATION METHOD
      '**********************************************************************************************************************
      ' ================================================================================================
      ' Get default PSG for this customer from the PSG defined to the address zip code
      ' ================================================================================================
      Dim LrsqlPSG As New System.Text.StringBuilder
      With LrsqlPSG
        .Append(" SELECT C.PRIMARY_SEARCH_GROUP  ")
        .Append(" FROM CUSTOMER C ")
        .Append(" WHERE  C.PRIMARY_SEARCH_GROUP = ")
        ' If the parent's override flag is 'N', its stored group matches itself; a NULL stored
        ' group never matches. Otherwise a row is returned only when the stored group equals the
        ' group mapped to one of the parent's address postal codes.
        .Append("   ( CASE C.PRIMARY_SEARCH_GROUP_OVERRIDE_FLAG ")
        .Append("       WHEN 'N' THEN C.PRIMARY_SEARCH_GROUP ")
        .Append("                ELSE ")
        .Append("                   (SELECT TOP 1 CP.PRIMARY_SEARCH_GROUP FROM CUS_POSTAL_MAP CP ")
        .Append("                       INNER JOIN CUS_ADDRESS_VW CAV ON C.MASTER_CUSTOMER_ID = CAV.MASTER_CUSTOMER_ID ")
        .Append("                        AND  C.SUB_CUSTOMER_ID = CAV.SUB_CUSTOMER_ID ")
        .Append("                        AND  CP.COUNTRY_CODE = CAV.COUNTRY_CODE")
        .Append("                        AND  CP.POSTAL_CODE = ")
        ' US postal codes are cut to five characters before matching. Example: "12345-6789" is
        ' matched as "12345".
        .Append("                            (CASE WHEN CAV.COUNTRY_CODE = 'USA' AND LEN(CAV.POSTAL_CODE) > 5")
        .Append("                                   THEN SUBSTRING(CAV.POSTAL_CODE, 1, 5) ")
        .Append("                                   ELSE CAV.POSTAL_CODE ")
        .Append("                             END) ")
        .Append("                   )")
        .Append("     END")
        .Append("    )")
        .Append(" AND C.MASTER_CUSTOMER_ID = ")
        .Append(Functions.QuoteString(ParentMasterCustomerId))
        .Append(" AND C.SUB_CUSTOMER_ID =  ")
        ' The sub customer id is appended as a bare integer, while the master id is quoted.
        .Append(ParentSubCustomerId)
      End With
      ' Get a resultset from the database using the Request
      ' you just built.
      rsParentPSG = App.GetData(New SimpleRequest("ParentSearchGroup", LrsqlPSG.ToString()))
      ' Unpack the result set into a DataSet.
      ResultDS = rsParentPSG.Unpack
      If ResultDS IsNot Nothing AndAlso ResultDS.Tables.Count = 1 Then
        If ResultDS.Tables(0).Rows.Count > 0 Then
          ' Only the first column of the first row is read.
          PrimarySearchGroup = ResultDS.Tables(0).Rows(0).Item(0).ToString
        End If
      End If

      Return PrimarySearchGroup

    End Function

    ''' <summary>
    ''' Queues an UPDATE that moves the country/postal key in CUS_POSTAL_MAP to this customer's
    ''' group and ids, and stamps the operator and server time. It silently does nothing if the
    ''' country, postal code or group is empty.
    ''' </summary>
    Private Sub UpdatePrimarySearchGroup(ByVal Country As String, ByVal ZipCode As String)
      If Not String.IsNullOrEmpty(Country) AndAlso Not String.IsNullOrEmpty(ZipCode) AndAlso Not String.IsNullOrEmpty(PrimarySearchGroup) Then
        Dim req As New UpdateRequest("CUS_POSTAL_MAP")
        req.AddColumn("PRIMARY_SEARCH_GROUP", QuoteString(PrimarySearchGroup))
        req.AddColumn("MASTER_CUSTOMER_ID", Functions.QuoteString(MasterCustomerId))
        req.AddColumn("SUB_CUSTOMER_ID", SubCustomerId)
        req.AddColumn("ORG_ID", Functions.QuoteString(OrganizationId))
        req.AddColumn("ORG_UNIT_ID", Functions.QuoteString(OrganizationUnitId))
        req.AddColumn("MODOPER", Functions.QuoteString(AddModOperatorAlias))
        req.AddColumn("MODDATE", Functions.InvariantDateFormat(ServerDateTime), True)
        req.AddCondition(String.Format(" COUNTRY_CODE={0} AND POSTAL_CODE = {1}", QuoteString(Country), QuoteString(ZipCode)))
        ' The request set is created on first use and collects one request per reassigned postal
        ' code.
        If _UpdatePrimarySearchGroup Is Nothing Then _UpdatePrimarySearchGroup = New RequestSet
        _UpdatePrimarySearchGroup.Add(req)
      End If
    End Sub


#Region " Validation "
#End Region
#End Region

    Public Overrides Property PrimarySearchGroupOverrideFlag() As Boolean
      Get
        Return MyBase.PrimarySearchGroupOverrideFlag
      End Get
      Set(ByVal value As Boolean)
        MyBase.PrimarySearchGroupOverrideFlag = value
        ' Read-only state depends on this flag, so it is recomputed on every assignment.
        SetPrimarySearchControlsReadOnly()
      End Set
    End Property
#End Region

    ''' <summary>
    ''' The value is stored before the duplicate check because IsVipCommitteePriorityAlreadyExists
    ''' reads MyBase.VipCommitteePriority. Zero or negative values skip the check.
    ''' </summary>
    Public Overrides Property VipCommitteePriority As Integer
      Get
        Return MyBase.VipCommitteePriority
      End Get
      Set(ByVal value As Integer)
        MyBase.VipCommitteePriority = value
        Dim AnotherCommitteeExistWithSamePrirityIssueExists As Boolean = (value > 0) AndAlso IsVipCommitteePriorityAlreadyExists()
        Dim newPriority As Integer
        ' Example: setting 3 while type "T" records in the org unit hold priorities up to 5 makes
        ' newPriority 6, which is passed to the issue.
        If (AnotherCommitteeExistWithSamePrirityIssueExists) Then newPriority = GetNextPriority()
        AnotherCommitteeExistWithSamePrirityIssue.Assert(AnotherCommitteeExistWithSamePrirityIssueExists, Me, newPriority)

        Dim vldtn As IIssue = ValidationIssues.Item(AnotherCommitteeExistWithSamePrirityIssue.GetKey(Me))
        If Not vldtn Is Nothing Then
          ' Only an OK response replaces the entered value with the next free priority. With any
          ' other response, the entered duplicate stays.
          If vldtn.Responded AndAlso vldtn.Response.StandardResponseValue = StandardResponseEnum.OK Then
            MyBase.VipCommitteePriority = newPriority
          End If
          ' The issue is removed whether or not it was answered, so the next assignment starts
          ' fresh.
          ValidationIssues.Remove(vldtn)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Checks for any CUSTOMER row with record type "T" in the current org and org unit that holds
    ''' the stored priority. It returns False unless the request succeeds and its first table has
    ''' rows.
    ''' </summary>
    Private Function IsVipCommitteePriorityAlreadyExists() As Boolean
      Dim RunQueryRequest As New ExistsRequest("CUSTOMER")
      With RunQueryRequest
        .Tables.Add("CUSTOMER")
        .QueryParameters.Add("CUSTOMER",
                           "ORG_ID",
                           "ORG_ID",
                           BusinessContext.OrgId.ToString,
                           ParameterDirection.Input, SqlObjects.QueryOperatorType.Equals)
        .QueryParameters.Add("CUSTOMER",
                           "ORG_UNIT_ID",
                           "ORG_UNIT_ID",
                           BusinessContext.OrgUnitId.ToString,
                           ParameterDirection.Input, SqlObjects.QueryOperatorType.Equals)
        .QueryParameters.Add("CUSTOMER",
                             "VIP_COMMITTEE_PRIORITY",
                             "VIP_COMMITTEE_PRIORITY",
                             MyBase.VipCommitteePriority,
                             ParameterDirection.Input, SqlObjects.QueryOperatorType.Equals)
        .QueryParameters.Add("CUSTOMER",
                             "RECORD_TYPE",
                             "RECORD_TYPE",
                             "T",
                             ParameterDirection.Input, SqlObjects.QueryOperatorType.Equals)
      End With
      Dim ResultSet = App.Execute(RunQueryRequest)
      If ResultSet IsNot Nothing Then
        If ResultSet.Success Then
          If Not ResultSet.DataSet Is Nothing Then
            If ResultSet.DataSet.Tables.Count > 0 Then
              IsVipCommitteePriorityAlreadyExists = ResultSet.DataSet.Tables(0).Rows.Count > 0
            End If
          End If
        End If
      End If
    End Function

    ''' <summary>
    ''' Returns one more than the highest priority among type "T" customers in the current org and
    ''' org unit. ISNULL makes the result 1 when none is set.
    ''' </summary>
    Private Function GetNextPriority() As Integer
      Dim CustomerDS As DataSet
      Dim MaxPriority As Integer = 0
      Dim sqlBuilder As New StringBuilder
      CustomerDS = New DataSet
      With sqlBuilder
        .Append(" SELECT ISNULL(MAX(VIP_COMMITTEE_PRIORITY),0) VIP_COMMITTEE_PRIORITY  ")
        .Append(" FROM CUSTOMER ")
        .Append(" WHERE ORG_ID = ")
        .Append(Functions.QuoteString(BusinessContext.OrgId.ToString))
        .Append(" AND ORG_UNIT_ID = ")
        .Append(Functions.QuoteString(BusinessContext.OrgUnitId.ToString))
        .Append(" AND RECORD_TYPE = ")
        .Append(Functions.QuoteString("T"))
      End With
      Dim MaxVIPCOMMITTEEPRIORITYRequest As SimpleRequest = New SimpleRequest("MaxVIPCOMMITTEEPRIORITY", sqlBuilder.ToString)
      CustomerDS = ReturnDataTableQuery(MaxVIPCOMMITTEEPRIORITYRequest)
      With CustomerDS
        If .Tables.Count > 0 AndAlso .Tables(0).Rows.Count > 0 Then
          ' The column value is added to 1 late-bound and then converted, so a maximum of 5 gives
          ' 6.
          MaxPriority = CInt(.Tables(0).Rows(0).Item("VIP_COMMITTEE_PRIORITY") + 1)
        End If
      End With
      If Not CustomerDS Is Nothing Then
        CustomerDS.Clear()
        CustomerDS.Dispose()
        CustomerDS = Nothing
      End If
      MaxVIPCOMMITTEEPRIORITYRequest = Nothing
      sqlBuilder = Nothing
      Return MaxPriority

    End Function
    ''' <summary>
    ''' Shows priorities of zero or less as an empty string. The setter maps text back onto
    ''' VipCommitteePriority, so every change passes through its duplicate check.
    ''' </summary>
    Public Overrides Property DisplayVIPCommitteePriority As String
      Get
        If (VipCommitteePriority > 0) Then
          DisplayVIPCommitteePriority = Me.VipCommitteePriority
        Else
          Return String.Empty
        End If
      End Get
      Set(ByVal value As String)
        Dim priority As String = Me.VipCommitteePriority
        If String.IsNullOrEmpty(value) Then
          ' Nothing becomes 0 for an Integer, which the priority setter treats as no priority.
          Me.VipCommitteePriority = Nothing
        Else
          ' The property is passed ByRef, so its setter runs with the parsed value on success. On
          ' failure it runs with 0, and the saved old value is then assigned back. Example: "abc"
          ' leaves the previous priority in place.
          If Not Int32.TryParse(value, Me.VipCommitteePriority) Then
            Me.VipCommitteePriority = priority
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' Uses the new primary contact's primary address label only when the contact id differs from
    ''' its original value and that contact has a primary address. Otherwise this customer's own
    ''' primary address label is used.
    ''' </summary>
    Public Overrides ReadOnly Property SubGroupAddressLabel As String
      Get
        If Not String.IsNullOrEmpty(PrimaryContactMasterCustomerId) AndAlso Not StringsEqual(GetOriginalPropertyValue("PrimaryContactMasterCustomerId"), PrimaryContactMasterCustomerId) AndAlso PrimaryContactCustomer IsNot Nothing AndAlso PrimaryContactCustomer.PrimaryAddress IsNot Nothing Then
          Return PrimaryContactCustomer.PrimaryAddress.AddressLabel
        Else
          Return PrimaryAddress.AddressLabel
        End If
      End Get
    End Property

    ''' <summary>
    ''' Replaces any pending request with one UPDATE. It marks this customer's address details
    ''' linked to the original primary contact, the value before editing, as BAD.
    ''' </summary>
    Private Sub UpdatePrimaryContactAddress()
      Dim req As UpdateRequest = Nothing
      _UpdatePrimaryContactAddress = Nothing

      req = New UpdateRequest("CUS_ADDRESS_DETAIL")
      req.AddColumn("ADDRESS_STATUS_CODE", QuoteString("BAD"))
      req.AddColumn("MODOPER", QuoteString(AddModOperatorAlias))
      req.AddColumn("MODDATE", Functions.InvariantDateFormat(ServerDateTime), True)
      req.AddCondition(String.Format(" MASTER_CUSTOMER_ID={0} AND SUB_CUSTOMER_ID = {1} AND COMPANY_MAST_CUST={2} AND COMPANY_SUB_CUST = {3}", QuoteString(MasterCustomerId), SubCustomerId,
                                     QuoteString(CStr(GetOriginalPropertyValue("PrimaryContactMasterCustomerID"))), GetOriginalPropertyValue("PrimaryContactSubCustomerID")))
      If _UpdatePrimaryContactAddress Is Nothing Then _UpdatePrimaryContactAddress = New RequestSet
      _UpdatePrimaryContactAddress.Add(req)
    End Sub

    ''' <summary>
    ''' Searches the loaded details first and refills the collection only when nothing matches. The
    ''' result can still be Nothing or empty.
    ''' </summary>
    Public Overrides Function GetAddressDetailArray(ByVal AddressId As Long) As IBusinessObject()
      Dim retVal As IBusinessObject() = Nothing
      retVal = AddressDetails.FindAll("CustomerAddressId", AddressId)
      If retVal Is Nothing OrElse retVal.Length = 0 Then
        AddressDetails.Fill(False, True)
        retVal = AddressDetails.FindAll("CustomerAddressId", AddressId)
      End If
      Return retVal
    End Function

    ''' <summary>
    ''' Returns the first detail whose type code matches. It returns Nothing for an empty array, an
    ''' empty type code or no match.
    ''' </summary>
    Public Overrides Function GetAddressDetail(ByVal AddressDetailArray() As IBusinessObject, ByVal AddressTypeCode As String) As ICustomerAddressDetail
      Dim retVal As ICustomerAddressDetail = Nothing
      If AddressDetailArray IsNot Nothing AndAlso AddressDetailArray.Length > 0 AndAlso
         Not String.IsNullOrEmpty(AddressTypeCode) Then
        Dim Address As ICustomerAddressDetail
        For Each Address In AddressDetailArray
          If StringsEqual(Address.AddressTypeCodeString, AddressTypeCode) Then
            retVal = Address
            Exit For
          End If
        Next
      End If
      Return retVal
    End Function

    ''' <summary>
    ''' Runs in two passes when a previous primary contact existed. The first call asserts
    ''' MarkLinkedAddressAsBadIssue, and a later call acts on the response and removes the issue.
    ''' </summary>
    Private Sub SetPrimaryContactAddress()
      Dim addressDetail As ICustomerAddressDetail
      Dim CreateAddressIssue As IIssue = ValidationIssues(MarkLinkedAddressAsBadIssue.GetKey(Me))

      ' With no original contact there is nothing to mark bad, so linking proceeds without asking.
      If CreateAddressIssue IsNot Nothing OrElse String.IsNullOrEmpty(GetOriginalPropertyValue("PrimaryContactMasterCustomerId")) Then
        ' Only a Yes response queues marking the old linked addresses as BAD.
        If CreateAddressIssue IsNot Nothing AndAlso CreateAddressIssue.Responded AndAlso CreateAddressIssue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
          UpdatePrimaryContactAddress()
        End If

        If Not String.IsNullOrEmpty(PrimaryContactMasterCustomerId) AndAlso PrimaryContactCustomer IsNot Nothing AndAlso PrimaryContactCustomer.PrimaryAddress IsNot Nothing Then
          ' Reuses an existing link to the new contact's primary address. Otherwise it creates a
          ' new detail linked with status "GOOD".
          addressDetail = CType(AddressDetails.FindObject("CustomerAddressId", PrimaryContactCustomer.PrimaryAddress.CustomerAddressId), ICustomerAddressDetail)
          If addressDetail Is Nothing Then
            addressDetail = CreateDefaultAddress()
            addressDetail.LinkAddress(PrimaryContactMasterCustomerId,
                                                          PrimaryContactSubCustomerId,
                                                          RecordType,
                                                          LabelName,
                                                          "GOOD",
                                                          PrimaryContactCustomer.PrimaryAddress.CustomerAddressId)
          Else
            ' The status code may be read-only, so it is unlocked only for the copy and then
            ' restored to its previous state.
            Dim ReadOnlyFlag As Boolean = addressDetail.ReadOnly("AddressStatusCode")
            addressDetail.ReadOnly("AddressStatusCode") = False
            addressDetail.AddressStatusCodeString = PrimaryContactCustomer.PrimaryAddress.AddressStatusCodeString
            addressDetail.ReadOnly("AddressStatusCode") = ReadOnlyFlag
          End If
          ' The linked address becomes primary after a Yes, or when no question was asked. After a
          ' No, the address is linked but not made primary.
          If (CreateAddressIssue IsNot Nothing AndAlso CreateAddressIssue.Responded AndAlso CreateAddressIssue.Response.StandardResponseValue = StandardResponseEnum.Yes) OrElse CreateAddressIssue Is Nothing Then
            addressDetail.MakeAddressPrimary()
          End If
        End If

        ValidationIssues.Remove(CreateAddressIssue)
      ElseIf String.IsNullOrEmpty(PrimaryContactMasterCustomerId) Then
        ' The contact was removed, so only marking the old links is asked about.
        MarkLinkedAddressAsBadIssue.Assert(True, Me, "Do you want to mark the current address(es) linked to the previous primary contact as bad?")
      Else
        ' The contact was replaced, so the question also says that new links will be created.
        MarkLinkedAddressAsBadIssue.Assert(True, Me, "When the prior primary contact is removed, new address link(s) will be created to the new primary contact’s address(es).  Do you want the addresses linked to the previous contact to be marked as 'bad'?")
      End If
    End Sub


    ''' <summary>
    ''' Lazily loads this customer's activities whose Subsystem is not "MRM", newest first. It
    ''' reloads whenever the cached collection is missing or not filled.
    ''' </summary>
    Public Overrides ReadOnly Property NonMRMActivities As ICustomerActivities
      Get
        If _NonMRMActivities Is Nothing OrElse Not _NonMRMActivities.IsFilled Then
          _NonMRMActivities = GetCollection(NamespaceEnum.CustomerInfo, "CustomerActivities")
          _NonMRMActivities.Filter.Add("MasterCustomerId", MasterCustomerId)
          _NonMRMActivities.Filter.Add("SubCustomerId", SubCustomerId)
          _NonMRMActivities.Filter.Add("Subsystem", QueryOperatorEnum.NotEqual, "MRM")
          _NonMRMActivities.Fill()
          _NonMRMActivities.Sort("ActivityDate", System.ComponentModel.ListSortDirection.Descending)
        End If
        Return _NonMRMActivities
      End Get
    End Property

  End Class
End Namespace
