' Holds committee member records as a typed list over BusinessObjectCollection and describes how
' each record maps to the COM_COMMITTEE_MEMBER table. InitializeClass resolves the concrete list
' and item types for the ICommitteeMembers and ICommitteeMember interfaces through [Global].App.
' InitializeSchema then builds one Schema named after that list interface, so InitializeClass must
' have run first. The schema holds value columns, code lookups that read other columns of the same
' row, HasA links to customer, address and structure-master lists, and column-less display
' properties. Fill(id) narrows the shared Filter to one key before loading, and
' PropertyDescriptors reflects over the resolved item type.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CommitteeInfo

''' <summary>
''' Serializable works together with the SerializationInfo constructor below, which hands the stored
''' state to the base class. Bindable and ListBindable expose the list to designer data binding.
''' </summary>
<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<Description("A collection of CommitteeMember objects.")> _
Public Class CommitteeMembers
    Inherits BusinessObjectCollection
    Implements ICommitteeMembers
    ''' <summary>
    ''' Creates an empty list with no name. InitializeClass then supplies the default name
    ''' "CommitteeMembers".
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Passes the organization and organization-unit identifiers to the base collection, which uses
    ''' them as the scope for this list.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates the list as a named child of ParentObject. A non-empty Name given here is kept,
    ''' because InitializeClass replaces only an empty name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor used by the serialization runtime. It is required for the
    ''' Serializable attribute to round-trip state that the base class writes itself.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Sets the per-class identity that the schema and item creation rely on. _ListInterface must
    ''' be assigned here, because InitializeSchema reads its FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced. This keeps a name supplied through the Name/ParentObject
        ' constructor.
        If Name.Length = 0 Then
            Name = "CommitteeMembers"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.CommitteeInfo
        _ListInterface = GetType(ICommitteeMembers)
        ' The concrete list type is looked up at run time rather than fixed to this class. Another
        ' implementation registered for ICommitteeMembers is therefore used if [Global].App maps
        ' the interface to it.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(ICommitteeMember)
        ' The item type is resolved the same way. Objects made by AddNew and CreateNew therefore
        ' come from whatever class is registered for ICommitteeMember.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#Region " ICommitteeMembers "
#Region " Declarations "
    ''' <summary>
    ''' Returns Nothing instead of throwing when the index is out of range. For example, with three
    ''' items an index of 3 or -1 yields Nothing. Callers must check for Nothing instead of catching
    ''' an exception.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICommitteeMember Implements ICommitteeMembers.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), ICommitteeMember)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Loads by primary key. Reset clears any criteria left from earlier calls, so the result is
    ''' limited to this single identifier. The property name added to the filter must match the
    ''' schema property "CommitteeMemberId" defined in InitializeSchema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CommitteeMemberId As Long) Implements ICommitteeMembers.Fill
        Filter.Reset()
        ' CStr turns the Long into its decimal text. For example, 42 becomes "42", which is the
        ' form the filter stores.
        Filter.Add("CommitteeMemberId", CStr(CommitteeMemberId))
        ' Calls the parameterless Fill overload, which performs the load using the filter just
        ' built.
        [Fill]()
    End Sub
    ''' <summary>
    ''' Returns Count - 1 after the add. If the base appends at the end, this is the new item's
    ''' position; adding to a list of two items returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As ICommitteeMember) As System.Int32 Implements ICommitteeMembers.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function
    ''' <summary>
    ''' Initializes, adds and returns a new object to this list.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddNew() As ICommitteeMember Implements ICommitteeMembers.AddNew
        ' Delegates creation and insertion to the base and only narrows the result to
        ' ICommitteeMember.
        Return CType(MyBase.AddNew(), ICommitteeMember)
    End Function
    ''' <summary>
    ''' Initializes and returns a new object but does not add it to the collection or mark it as an "add".
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateNew() As ICommitteeMember Implements ICommitteeMembers.CreateNew
        ' Obtains an item from the base without inserting it. IsNewObjectFlag marks the item as
        ' new, so that it counts as an unsaved record once it is later added to a list.
        Dim childObj as IBusinessObject = BaseCreateNew()
        childObj.IsNewObjectFlag = true
        Return CType(childObj, ICommitteeMember)
    End Function
    ''' <summary>
    ''' Narrows the base Remove to committee member items, as the ICommitteeMembers interface
    ''' requires.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICommitteeMember) Implements ICommitteeMembers.Remove
        MyBase.Remove(Item)
    End Sub
#End Region ' Methods
#End Region ' ICommitteeMembers
#Region " Schema "
    ''' <summary>
    ''' Builds the single schema for this list. Each property info below becomes one entry, and the
    ''' schema only takes effect once it is added to Schemas at the end. The Name comes from
    ''' _ListInterface, so calling this before InitializeClass would fail on a null reference.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objSchema As ISchema = new Schema
        objSchema.Name = _ListInterface.FullName()
        objSchema.ItemCaption = "Committee  Member"
        ' All column-mapped properties below refer to columns of this one table.
        objSchema.TableName = "COM_COMMITTEE_MEMBER"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
#Region " Property: CommitteeMemberId "
        ' Primary key, at KeyPosition 1. It is auto-numbered and read-only on both insert and
        ' update, so its value always comes from the store and callers cannot set or change it.
        ' The allowed range is 0 to 999999999999 (twelve nines).
        Dim lngCommitteeMemberIdPropertyInfo As LongValuePropertyInfo = new LongValuePropertyInfo()
        With lngCommitteeMemberIdPropertyInfo
            .Name = "CommitteeMemberId"
            .ColumnName = "COM_COMMITTEE_MEMBER_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Com Member"
            .Description = "This value property displays the committee member ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .PropertySequenceNumber = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(lngCommitteeMemberIdPropertyInfo)
#End Region ' CommitteeMemberId
#Region " Property: CommitteeMasterCustomer "
        ' First half of the committee's customer key. MaxLength follows the configured customer ID
        ' length, and the value is declared upper-case with left padding by "0". It is read-only
        ' on update only, so it can be set when the record is created but is fixed afterwards.
        Dim strCommitteeMasterCustomerPropertyInfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strCommitteeMasterCustomerPropertyInfo
            .Name = "CommitteeMasterCustomer"
            .ColumnName = "COMMITTEE_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Committee"
            .Description = "This value property displays the committee customer ID."
            .IsValueType = True
            .IsRequired = True
            ' Read-only on update but not on insert, unlike CommitteeMemberId, which is read-only
            ' in both cases.
            .IsReadOnly.OnUpdate = True
            .PropertySequenceNumber = 2
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        objSchema.Add(strCommitteeMasterCustomerPropertyInfo)
#End Region ' CommitteeMasterCustomer
#Region " Property: CommitteeSubCustomer "
        ' Second half of the committee key, limited to 0 through 999. Together with
        ' CommitteeMasterCustomer it feeds the PositionCode lookup and the CommitteeCustomer and
        ' StructureMasters links. Unlike MemberSubCustomer, it declares no default value.
        Dim intCommitteeSubCustomerPropertyInfo As IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        With intCommitteeSubCustomerPropertyInfo
            .Name = "CommitteeSubCustomer"
            .ColumnName = "COMMITTEE_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the committe subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .PropertySequenceNumber = 3
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        objSchema.Add(intCommitteeSubCustomerPropertyInfo)
#End Region ' CommitteeSubCustomer
#Region " Property: MemberMasterCustomer "
        ' First half of the member's customer key, with the same length, case and padding rules as
        ' the committee key. It is also offered for advanced search. Its sequence number, 12,
        ' places it after the representing pair even though it is declared earlier.
        Dim strMemberMasterCustomerPropertyInfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strMemberMasterCustomerPropertyInfo
            .Name = "MemberMasterCustomer"
            .ColumnName = "MEMBER_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Member"
            .Description = "This value property displays the member customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .PropertySequenceNumber = 12
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(strMemberMasterCustomerPropertyInfo)
#End Region ' MemberMasterCustomer
#Region " Property: MemberSubCustomer "
        ' Second half of the member key. Unlike the committee sub key, it defaults to 0, so a new
        ' record starts with sub ID 0 unless a caller sets it.
        Dim intMemberSubCustomerPropertyInfo As IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        With intMemberSubCustomerPropertyInfo
            .Name = "MemberSubCustomer"
            .ColumnName = "MEMBER_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the member subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .PropertySequenceNumber = 13
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(intMemberSubCustomerPropertyInfo)
#End Region ' MemberSubCustomer
#Region " Property: BeginDate "
        ' Required start date. The PositionCode lookup also reads it as a parameter, so changing
        ' the date can change which positions are valid.
        Dim datBeginDatePropertyInfo As DateValuePropertyInfo = new DateValuePropertyInfo()
        With datBeginDatePropertyInfo
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Begin Date"
            .Description = "This value property displays the begin date."
            .IsValueType = True
            .IsRequired = True
            .PropertySequenceNumber = 5
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(datBeginDatePropertyInfo)
#End Region ' BeginDate
#Region " Property: EndDate "
        ' Not required, so a membership may have no end date.
        Dim datEndDatePropertyInfo As DateValuePropertyInfo = new DateValuePropertyInfo()
        With datEndDatePropertyInfo
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "This value property displays the end date."
            .IsValueType = True
            .PropertySequenceNumber = 7
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(datEndDatePropertyInfo)
#End Region ' EndDate
#Region " Property: RepresentingMasterCustomer "
        ' Representing customer pair. Unlike the committee and member pairs, neither half is
        ' required, so a member may represent nobody.
        Dim strRepresentingMasterCustomerPropertyInfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strRepresentingMasterCustomerPropertyInfo
            .Name = "RepresentingMasterCustomer"
            .ColumnName = "REPRESENTING_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Representing"
            .Description = "This value property displays the representing customer ID."
            .IsValueType = True
            .PropertySequenceNumber = 10
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        objSchema.Add(strRepresentingMasterCustomerPropertyInfo)
#End Region ' RepresentingMasterCustomer
#Region " Property: RepresentingSubCustomer "
        ' Same range as the other sub keys, 0 through 999, but optional and without a default
        ' value.
        Dim intRepresentingSubCustomerPropertyInfo As IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        With intRepresentingSubCustomerPropertyInfo
            .Name = "RepresentingSubCustomer"
            .ColumnName = "REPRESENTING_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the representing subcustomer ID."
            .IsValueType = True
            .PropertySequenceNumber = 11
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        objSchema.Add(intRepresentingSubCustomerPropertyInfo)
#End Region ' RepresentingSubCustomer
#Region " Property: Comments "
        ' Free text limited to 2000 characters, with no case or padding rule.
        Dim strCommentsPropertyInfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strCommentsPropertyInfo
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            .PropertySequenceNumber = 17
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With
        objSchema.Add(strCommentsPropertyInfo)
#End Region ' Comments
#Region " Property: AddedBy "
        ' Audit field. It is required, at most 20 characters and upper-case. Like the other audit
        ' fields below, it has no PropertySequenceNumber.
        Dim strAddedByPropertyInfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strAddedByPropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(strAddedByPropertyInfo)
#End Region ' AddedBy
#Region " Property: AddedOn "
        ' Audit date. It is not required, unlike AddedBy.
        Dim datAddedOnPropertyInfo As DateValuePropertyInfo = new DateValuePropertyInfo()
        With datAddedOnPropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(datAddedOnPropertyInfo)
#End Region ' AddedOn
#Region " Property: ChangedBy "
        ' Audit user for the latest change. It is optional, because a record that has never been
        ' modified has no value here.
        Dim strChangedByPropertyInfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strChangedByPropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(strChangedByPropertyInfo)
#End Region ' ChangedBy
#Region " Property: ChangedOn "
        Dim datChangedOnPropertyInfo As DateValuePropertyInfo = new DateValuePropertyInfo()
        With datChangedOnPropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(datChangedOnPropertyInfo)
#End Region ' ChangedOn
#Region " Property: ConcurrencyId "
        ' Concurrency counter with the same 0 to 999999999999 range as the primary key. It is not
        ' required and not read-only in this schema.
        Dim lngConcurrencyIdPropertyInfo As LongValuePropertyInfo = new LongValuePropertyInfo()
        With lngConcurrencyIdPropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(lngConcurrencyIdPropertyInfo)
#End Region ' ConcurrencyId
#Region " Property: MemberAddressId "
        ' Optional address key. The MemberAddress link below joins on this value, matching it to
        ' CustomerAddressId.
        Dim lngMemberAddressIdpropertyinfo As LongValuePropertyInfo = new LongValuePropertyInfo()
        With lngMemberAddressIdpropertyinfo
          .Name = "MemberAddressId"
          .ColumnName = "MEMBER_ADDRESS_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Member Address ID"
          .Description = "This value property displays the member address ID."
          .IsValueType = True
          .PropertySequenceNumber = 4
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(lngMemberAddressIdpropertyinfo)
#End Region ' MemberAddressId
#Region " Property: EmployerMasterCustomerId "
        ' Employer customer pair, with the same length, case and padding rules as the other
        ' customer keys. It is optional and has no sequence number.
        Dim strEmployerMasterCustomerIdpropertyinfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strEmployerMasterCustomerIdpropertyinfo
        .Name = "EmployerMasterCustomerId"
        .ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Employer Master Customer Id"
        .Description = "This value property displays the primary employer's master customer id"
        .IsValueType = True

        .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
        End With
        objSchema.Add(strEmployerMasterCustomerIdpropertyinfo)
#End Region ' EmployerMasterCustomerId
#Region " Property: EmployerSubCustomerId "
        ' Employer sub ID, capped at 999. Like its master half, it is optional.
        Dim intEmployerSubCustomerIdpropertyinfo As IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        With intEmployerSubCustomerIdpropertyinfo
        .Name = "EmployerSubCustomerId"
        .ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Employer Sub Customer Id"
        .Description = "This value property displays the primary employer's sub customer id"
        .IsValueType = True

        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
        End With
        objSchema.Add(intEmployerSubCustomerIdpropertyinfo)
#End Region ' EmployerSubCustomerId
#Region " Code Property: PositionCode "
        ' Lookup whose valid values depend on the current row. Its parameters read the
        ' COMMITTEE_MAST_CUST, COMMITTEE_SUB_CUST and BEGIN_DATE columns, so valid positions vary
        ' by committee and start date. In every CodeParameter here, the third argument is True
        ' where the second names a column and False where it is a literal such as "COM".
        Dim cpiCommitteeMemberPositionCodePropertyInfo As CodePropertyInfo = New CodePropertyInfo()
        With cpiCommitteeMemberPositionCodePropertyInfo
            .Name = "PositionCode"
            .ColumnName = "POSITION_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CommitteePositionCode)
            .Caption = "Position"
            .Description = "Position Code"
            .PropertySequenceNumber = 6
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(new CodeParameter("MasterCustomerId", "COMMITTEE_MAST_CUST", True))
            .Parameters.Add(new CodeParameter("SubCustomerId",  "COMMITTEE_SUB_CUST", True))
            .Parameters.Add(new CodeParameter("BeginDate",  "BEGIN_DATE", True))
        End With
        objSchema.Add(cpiCommitteeMemberPositionCodePropertyInfo)
#End Region ' Property: PositionCode
#Region " Code Property: ParticipationStatusCode "
        ' Lookup against the fixed COM subsystem and PARTICIPATION_STATUS type. Its list does not
        ' depend on other columns.
        Dim cpiCommitteeMemberParticipationStatusCodePropertyInfo As CodePropertyInfo = New CodePropertyInfo()
        With cpiCommitteeMemberParticipationStatusCodePropertyInfo
            .Name = "ParticipationStatusCode"
            .ColumnName = "PARTICIPATION_STATUS_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Participation Status"
            .Description = "Participation Status Code"
            .PropertySequenceNumber = 14
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(new CodeParameter("Subsystem", "COM", False))
            .Parameters.Add(new CodeParameter("Type", "PARTICIPATION_STATUS", False))
        End With
        objSchema.Add(cpiCommitteeMemberParticipationStatusCodePropertyInfo)
#End Region ' Property: ParticipationStatusCode
#Region " Code Property: VotingStatusCode "
        ' Same fixed-literal pattern as the participation status lookup, but with the
        ' VOTING_STATUS type.
        Dim cpiCommitteeMemberVotingStatusCodePropertyInfo As CodePropertyInfo = New CodePropertyInfo()
        With cpiCommitteeMemberVotingStatusCodePropertyInfo
            .Name = "VotingStatusCode"
            .ColumnName = "VOTING_STATUS_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Voting Status"
            .Description = "Voting Status Code"
            .PropertySequenceNumber = 15
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(new CodeParameter("Subsystem", "COM", False))
            .Parameters.Add(new CodeParameter("Type", "VOTING_STATUS", False))
        End With
        objSchema.Add(cpiCommitteeMemberVotingStatusCodePropertyInfo)
#End Region ' Property: VotingStatusCode
#Region " Code Property: PositionSubcode "
        ' Sub-position lookup keyed by the row's POSITION_CODE column. The valid sub-positions
        ' therefore follow the chosen PositionCode. Unlike PositionCode, it is not required.
        Dim cpiCommitteeMemberPositionSubcodePropertyInfo As CodePropertyInfo = New CodePropertyInfo()
        With cpiCommitteeMemberPositionSubcodePropertyInfo
            .Name = "PositionSubcode"
            .ColumnName = "POSITION_SUBCODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(AppSubcode)
            .Caption = "Sub-Position"
            .Description = "Sub-Position"
            .PropertySequenceNumber = 9
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(new CodeParameter("Subsystem", "COM", False))
            .Parameters.Add(new CodeParameter("Type", "POSITION", False))
            .Parameters.Add(new CodeParameter("Code", "POSITION_CODE", True))
        End With
        objSchema.Add(cpiCommitteeMemberPositionSubcodePropertyInfo)
#End Region ' Property: PositionSubcode
#Region " Code Property: MemberAddressTypeCode "
        ' Address type lookup drawn from the CUS subsystem rather than COM. It is optional.
        Dim cpiCommitteeMemberMemberAddressTypeCodePropertyInfo As CodePropertyInfo = New CodePropertyInfo()
        With cpiCommitteeMemberMemberAddressTypeCodePropertyInfo
            .Name = "MemberAddressTypeCode"
            .ColumnName = "MEMBER_ADDRESS_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Member Address Type"
            .Description = "Member Address Type Code"
            .PropertySequenceNumber = 16
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(new CodeParameter("Type", "ADDRESS_TYPE", False))
            .Parameters.Add(new CodeParameter("Subsystem", "CUS", False))
        End With
        objSchema.Add(cpiCommitteeMemberMemberAddressTypeCodePropertyInfo)
#End Region ' Property: MemberAddressTypeCode
        ' Links to at most one customer whose MasterCustomerId and SubCustomerId equal the
        ' committee pair. Each RelationshipPair names this record's property first and the
        ' target's second. The Always flag is set on both pairs, whereas the address link uses
        ' None.
        Dim lpiCommitteeMemberCommitteeCustomerPropertyInfo As ListPropertyInfo = New ListPropertyInfo()
        With lpiCommitteeMemberCommitteeCustomerPropertyInfo
            .Name = "CommitteeCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Committee Customer"
            .Description = "This list property displays the committee customers."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(new RelationshipPair("CommitteeMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.Add(new RelationshipPair("CommitteeSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.HasA
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(lpiCommitteeMemberCommitteeCustomerPropertyInfo)
        ' Same shape as CommitteeCustomer, but joined through the member pair MemberMasterCustomer
        ' and MemberSubCustomer.
        Dim lpiCommitteeMemberMemberCustomerPropertyInfo As ListPropertyInfo = New ListPropertyInfo()
        With lpiCommitteeMemberMemberCustomerPropertyInfo
            .Name = "MemberCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Member Customer"
            .Description = "This list property displays the member customers."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(new RelationshipPair("MemberMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.Add(new RelationshipPair("MemberSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.HasA
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(lpiCommitteeMemberMemberCustomerPropertyInfo)
        ' Joins through the optional representing pair. The property is named RepresentedCustomer,
        ' while its key fields are named Representing.
        Dim lpiCommitteeMemberRepresentedCustomerPropertyInfo As ListPropertyInfo = New ListPropertyInfo()
        With lpiCommitteeMemberRepresentedCustomerPropertyInfo
            .Name = "RepresentedCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Represented Customer"
            .Description = "This list property displays the represented customer."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(new RelationshipPair("RepresentingMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.Add(new RelationshipPair("RepresentingSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.HasA
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(lpiCommitteeMemberRepresentedCustomerPropertyInfo)
#Region " Property: StructureMasters "
        ' Links to structure masters by the same-named committee key properties on both sides.
        ' Type is the collection interface itself, and MaxOccurs is 0, whereas the customer links
        ' use the item interface and MaxOccurs 1.
        Dim lpiCommitteeStructureMasterPropertyInfo As ListPropertyInfo = New ListPropertyInfo()
        With lpiCommitteeStructureMasterPropertyInfo
            .Name = "StructureMasters"
            .Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Structure Master"
            .Description = "This list property displays the structure masters."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(new RelationshipPair("CommitteeMasterCustomer", "CommitteeMasterCustomer", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.Add(new RelationshipPair("CommitteeSubCustomer", "CommitteeSubCustomer", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.HasA
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(lpiCommitteeStructureMasterPropertyInfo)
#End Region ' StructureMasters
#Region " Property: Member Address Maintenance "
    ' Joins MemberAddressId to CustomerAddressId with ValuePropogationFlags.None, unlike the
    ' customer links, which use Always. At most one address is linked.
    Dim lpiMemberAddressMaintenancePropertyInfo As ListPropertyinfo = new ListPropertyInfo()
    With lpiMemberAddressMaintenancePropertyInfo
        .Name = "MemberAddress"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddress)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Member Address"
        .Description = "This list property displays the member address."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddresses)
        .Relationship.MinOccurs =  0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(new RelationshipPair("MemberAddressId", "CustomerAddressId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.HasA
        .AccessModifier = Enumerations.AccessModifiers.Public
    End With
    objSchema.Add(lpiMemberAddressMaintenancePropertyInfo)
#End Region ' Member Address Maintenance
        ' This property and the ones after it declare no ColumnName, so none of them map to a
        ' column of COM_COMMITTEE_MEMBER. Their descriptions call them transient display values.
        Dim strCommitteeMemberLabelNamePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With strCommitteeMemberLabelNamePropertyInfo
            .Name = "CommitteeMemberLabelName"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Member Customer Name"
            .Description = "This transient property displays the committee member's customer name."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(strCommitteeMemberLabelNamePropertyInfo)
        ' Boolean flag with no column. Its description says it marks a selected member.
        Dim blnCommitteeMemberSelectMemberPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
        With blnCommitteeMemberSelectMemberPropertyInfo
            .Name = "SelectMember"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Select Member"
            .Description = "This transient property displays the selected memeber."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(blnCommitteeMemberSelectMemberPropertyInfo)
        Dim strCommitteeMemberLastandFirstNamePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With strCommitteeMemberLastandFirstNamePropertyInfo
            .Name = "CommitteeMemberLastFirstName"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Last First Name"
            .Description = "This transient property displays the committee member's first and last name."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(strCommitteeMemberLastandFirstNamePropertyInfo)
#Region " Property: PositionCodeDescriptionDisplay "
        ' Display text for the position code that, per its description, is shown whether or not
        ' the code is active.
        Dim strCommitteeMemberPositionDescriptionDisplayPropertyInfo As StringValuePropertyInfo = new StringValuePropertyInfo()
        With strCommitteeMemberPositionDescriptionDisplayPropertyInfo
            .Name = "PositionCodeDescriptionDisplay"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Position Code"
            .Description = "This transient property displays the Position code description irrespective of the Position code is active or not."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(strCommitteeMemberPositionDescriptionDisplayPropertyInfo)
#End Region ' PositionCodeDescriptionDisplay
#Region " Property: PositionCodeDisplayList "
        ' Holds an ICodeList object but is declared with IsValueType True and
        ' PropertyTypeEnum.Value, not as a code or list property.
        Dim objCommitteeMemberPositionDisplayListPropertyInfo As ObjectValuePropertyInfo = new ObjectValuePropertyInfo()
        With objCommitteeMemberPositionDisplayListPropertyInfo
            .Name = "PositionCodeDisplayList"
            .Type = GetType(ICodeList)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "PositionCodeDisplayList"
            .Description = "This transient property displays the Position code list for all active flag Position Code or with out considering active flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(objCommitteeMemberPositionDisplayListPropertyInfo)
#End Region ' PositionCodeDisplayList
        ' Display-only contact value. It has no column and no length limit.
        Dim strCommitteeMemberPrimaryPhonePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With strCommitteeMemberPrimaryPhonePropertyInfo
            .Name = "PrimaryPhone"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Primary Phone"
            .Description = "Primary Phone"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(strCommitteeMemberPrimaryPhonePropertyInfo)
        ' Same shape as PrimaryPhone: display-only and without a column.
        Dim strCommitteeMemberPrimaryEmailPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With strCommitteeMemberPrimaryEmailPropertyInfo
            .Name = "PrimaryEmail"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Primary Email"
            .Description = "Primary Email"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(strCommitteeMemberPrimaryEmailPropertyInfo)
        ' Integer display order for positions. It has no column, no range and no default value.
        Dim intCommitteeMemberDisplayOrderPropertyInfo As IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        With intCommitteeMemberDisplayOrderPropertyInfo
            .Name = "PositionDisplayOrder"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Display Order"
            .Description = "Position code Display Order"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        objSchema.Add(intCommitteeMemberDisplayOrderPropertyInfo)
        ' Registers the finished schema. Every objSchema.Add above must come before this line for
        ' its property to be part of the registered schema.
        Schemas.Add(objSchema)
    End Sub
#End Region ' Schema
    ''' <summary>
    ''' Shared, so it can be called without an instance. It resolves the concrete item type for
    ''' ICommitteeMember and looks for a public static PropertyDescriptors method on it, including
    ''' inherited ones through FlattenHierarchy.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim objType As Type = [Global].App.GetAPITypeForInterface(GetType(ICommitteeMember))
        Dim objMethod As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the descriptors come from
        ' TypeDescriptor.GetProperties for that type.
        If objMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(objType)
        Else
            ' Invokes the static method with no target and no arguments, then casts its result to
            ' PropertyDescriptorCollection.
            Return CType(objMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
