' Loads and holds rows from a database view that pairs customer household members with fund
' raising solicitor teams, one row per team and member. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then reads the list interface to name a schema that lists each view column, the
' two-part key, and three optional lookups to appeal, campaign and fund records. Fill with a team
' id resets the filter, adds that id and then runs the parameterless Fill, so the list holds only
' that team's rows. The typed Item, Add, AddNew, CreateNew and Remove members pass through to the
' base collection and cast to the item interface, and the shared PropertyDescriptors returns the
' item type's descriptors for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' Serializable together with the deserialization constructor below lets the collection be
''' serialized, and the two list binding attributes let it be used as a bound data source.
''' </summary>
<Serializable(), _
 ComponentModel.Bindable(True), _
ComponentModel.ListBindable(True), _
ComponentModel.Description("A collection of Fund Raising Solicitor Team Household Member objects")> _
Public Class FundRaisingSolicitorTeamHouseholdMemberViewList
    Inherits BusinessObjectCollection
    Implements IFundRaisingSolicitorTeamHouseholdMemberViewList

#Region " Methods, Properties, New "
    ''' <summary>
    ''' Passes straight to the base constructor, so Name and the rest come from InitializeClass and
    ''' the base defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The organization and unit ids are only handed to the base class; nothing in this class reads
    ''' them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' A Name given here is kept, because InitializeClass applies its default name only when Name
    ''' is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    'This constructor is used during the serialization deserialization process
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passes the serialized state to the base unchanged; this class adds no fields of its own
        ' to serialize.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the class-level values that InitializeSchema and typed lookups depend on; a
    ''' caller-supplied name survives because the default is written only for an empty Name.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        'set the name and other class level defaults
        If Name.Length = 0 Then
            Name = "FundRaisingSolicitorTeamHouseholdMemberViewList"
        End If
        ' Groups the list under the fund raising namespace of the API.
        Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
        ' Must be assigned before the next line, which resolves the concrete list type from it,
        ' and before InitializeSchema, which reads its FullName for the schema name and would fail
        ' on Nothing.
        Me._ListInterface = GetType(IFundRaisingSolicitorTeamHouseholdMemberViewList)
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        ' The item interface is set first for the same reason: the following line maps it to the
        ' concrete item type.
        Me._ItemInterface = GetType(IFundRaisingSolicitorTeamHouseholdMemberView)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Loads the rows of one solicitor team, for example team 1042 becomes the filter value "1042"
    ''' on FundRaisingCustomerSolicitorTeamId; the filter name has to match the schema property of
    ''' that name exactly.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerSolicitorTeamId As Long)
        ' Clears any criteria left from an earlier Fill so they do not narrow this load as well.
        Filter.Reset()
        Filter.Add("FundRaisingCustomerSolicitorTeamId", CStr(FundRaisingCustomerSolicitorTeamId))
        ' Calls the parameterless Fill, which runs with the single criterion just placed in the
        ' filter.
        Me.Fill()
    End Sub

    'Define a default collection property
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingSolicitorTeamHouseholdMemberView
        Get
            ' We need to check the index, because Validate generates a -1 
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' Cast to the item interface so callers get typed access; an element of another
                ' type would make the cast fail.
                Return CType(MyBase.Item(nIndex), IFundRaisingSolicitorTeamHouseholdMemberView)
            Else
                ' Out-of-range indexes give Nothing instead of an exception, e.g. -1, or 3 when
                ' the list holds 3 items.
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "Collection Management Methods"
    ''' <summary>
    ''' Returns Count - 1 after the add, which is the new item's index when the base Add appends it
    ''' to the end.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IFundRaisingSolicitorTeamHouseholdMemberView) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Lets the base create and add the item, then casts it to the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As IFundRaisingSolicitorTeamHouseholdMemberView Implements IFundRaisingSolicitorTeamHouseholdMemberViewList.AddNew
        Return CType(MyBase.AddNew(), IFundRaisingSolicitorTeamHouseholdMemberView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, goes through BaseCreateNew and marks the item as new itself before returning
    ''' it.
    ''' </summary>
    Public Overloads Function CreateNew() As IFundRaisingSolicitorTeamHouseholdMemberView Implements IFundRaisingSolicitorTeamHouseholdMemberViewList.CreateNew
        Dim item As IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return CType(item, IFundRaisingSolicitorTeamHouseholdMemberView)
    End Function

    ''' <summary>
    ''' Typed wrapper so only items of this view type are passed to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IFundRaisingSolicitorTeamHouseholdMemberView)
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Private Methods, Properties, etc. "
    ''' <summary>
    ''' Builds one schema describing every view column and reference in order, then registers it;
    ''' rows are keyed first by solicitor team and second by household member.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim si As ISchema = New Schema()
        Dim sp As IPropertyInfo

        ' Uses the interface full name, so InitializeClass must already have set _ListInterface.
        si.Name = Me._ListInterface.FullName
        si.ItemCaption = "Fund Raising Solicitor Team Household Member"
        si.TableName = "FND_SOLICITOR_TEAM_HH_MEMBER_VW"
        ' CBool("False") yields False, so the primary search group is not used for this list.
        si.UsePrimarySearchGroup = CBool("False")
        ' Marks the source as a database view rather than a table.
        si.DatabaseObjectType = DatabaseObjectTypeEnum.View

        sp = New LongValuePropertyInfo()
        With CType(sp, LongValuePropertyInfo)
            .Name = "CustomerHouseholdMemberId"
            .ColumnName = "CUS_HH_MEMBER_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Customer Household Member Id"
            .Description = "Customer Household Member Id"
            ' Second part of the key; together with the team id at key position 1 it identifies
            ' one row.
            .KeyPosition = 2
            .IsValueType = True
            .IsRequired = True
            ' Caps the id at twelve decimal digits; the same limit applies to the team id.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "NUMERIC_ID"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "CustomerHouseholdId"
            .ColumnName = "CUS_HOUSEHOLD_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Customer Household Id"
            .Description = "Customer Household Id"
            .IsValueType = True
            .IsRequired = True
            ' Length comes from the runtime customer id length; values are set to be uppercased
            ' and left padded with "0", with no prefix.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .PaddingDirection = StringPaddingDirectionEnum.LEFT
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "CUSTOMER_ID"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "LastFirstName"
            .ColumnName = "LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Last First Name"
            .Description = "Last First Name"
            .IsValueType = True
            ' Optional display name of up to 80 characters; no key or required flag.
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "FULL_NAME"
        End With
        si.Add(sp)

        sp = New LongValuePropertyInfo()
        With CType(sp, LongValuePropertyInfo)
            .Name = "FundRaisingCustomerSolicitorTeamId"
            .ColumnName = "FND_CUSTOMER_SOLICITOR_TEAM_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund Raising Customer Solicitor Team Id"
            .Description = "Fund Raising Customer Solicitor Team Id"
            .IsValueType = True
            .IsRequired = True
            ' This is the first key position and the household member id is the second, so rows
            ' are keyed by team and member. It is the same property Fill filters on, so renaming it
            ' means changing the filter name in Fill as well.
            .KeyPosition = 1
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "NUMERIC_ID"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            ' Eight-character uppercase organization id, also used to match the appeal, campaign
            ' and fund lookups further down.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "ORG"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            ' Same rules as OrganizationId; both ids are part of every lookup below.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "ORG"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' Uses the same customer id length, casing and zero padding as CustomerHouseholdId.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .PaddingDirection = StringPaddingDirectionEnum.LEFT
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "CUSTOMER_ID"
        End With
        si.Add(sp)

        sp = New IntegerValuePropertyInfo()
        With CType(sp, IntegerValuePropertyInfo)
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' Sub customer numbers are capped at 999 and carry no default.
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "SUB_SEQUENCE"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "SolicitorMasterCustomer"
            .ColumnName = "SOLICITOR_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Solicitor Master Customer"
            .Description = "Solicitor Master Customer"
            .IsValueType = True
            .IsRequired = True
            ' The solicitor's customer id follows the same length, casing and padding rules as the
            ' member's.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .PaddingDirection = StringPaddingDirectionEnum.LEFT
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "CUSTOMER_ID"
        End With
        si.Add(sp)

        sp = New IntegerValuePropertyInfo()
        With CType(sp, IntegerValuePropertyInfo)
            .Name = "SolicitorSubCustomer"
            .ColumnName = "SOLICITOR_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Solicitor Sub Customer"
            .Description = "Solicitor Sub Customer"
            .IsValueType = True
            .IsRequired = True
            ' Unlike SubCustomerId, the solicitor sub customer defaults to 0.
            .DefaultValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "SUB_SEQUENCE"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "Team"
            .ColumnName = "TEAM"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Team"
            .Description = "Team"
            .IsValueType = True
            ' Team code of up to 24 characters with no casing rule, unlike Campaign, Appeal and
            ' Fund.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "TEAM_CODE"
        End With
        si.Add(sp)

        sp = New DateValuePropertyInfo()
        With CType(sp, DateValuePropertyInfo)
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Begin Date"
            .Description = "Begin Date"
            .IsValueType = True
            .IsRequired = True
            ' ServerDateTime.Date is read once while the schema is built, so the default is the
            ' server's date at that moment with the time part dropped, not the date a row is
            ' created.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "datetime"
        End With
        si.Add(sp)

        sp = New DateValuePropertyInfo()
        With CType(sp, DateValuePropertyInfo)
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "End Date"
            .Description = "End Date"
            .IsValueType = True
            ' EndDate is optional and has no default, so open-ended memberships can leave it
            ' empty.
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "datetime"
        End With
        si.Add(sp)

        sp = New BooleanValuePropertyInfo()
        With CType(sp, BooleanValuePropertyInfo)
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Active"
            .Description = "Active"
            .IsValueType = True
            ' New rows default to active.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "YES_NO"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Campaign"
            .Description = "Campaign"
            .IsValueType = True
            .MaxLength = 24
            ' Campaign is uppercased, and its value is what the CampaignInfo lookup matches on.
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "CAMPAIGN_CODE"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "Appeal"
            .ColumnName = "APPEAL"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Appeal"
            .Description = "Appeal"
            .IsValueType = True
            .MaxLength = 24
            ' Appeal is uppercased, and the AppealInfo lookup matches on this value.
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "APPEAL_CODE"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund"
            .Description = "Fund"
            .IsValueType = True
            .MaxLength = 24
            ' Fund is uppercased, and the FundInfo lookup matches on this value.
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "FUND_CODE"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            ' Free text of up to 2000 characters.
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "COMMENTS_LONG"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "SolicitorLastFirstName"
            .ColumnName = "SOLICITOR_LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Solicitor Last First Name"
            ' Empty description, unlike the earlier columns that repeat their caption.
            .Description = ""
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "FULL_NAME"
        End With
        si.Add(sp)

        sp = New StringValuePropertyInfo()
        With CType(sp, StringValuePropertyInfo)
            .Name = "SolicitorLabelName"
            .ColumnName = "SOLICITOR_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Solicitor Name"
            ' Also has an empty description; the caption shown is "Solicitor Name".
            .Description = ""
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            .TypeRef = "FULL_NAME"
        End With
        si.Add(sp)

        ' A code property rather than a plain string: its value is an AppCode constrained by the
        ' Type and Subsystem parameters added below.
        sp = New CodePropertyInfo()
        With CType(sp, CodePropertyInfo)
            .Name = "TeamClassCode"
            .ColumnName = "TEAM_CLASS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Team Class"
            .Description = "Team Class"
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
            ' Restricts valid codes to the SOLICITOR_ROLE type in the FND subsystem.
            .Parameters.Add(New CodeParameter("Type", "SOLICITOR_ROLE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        si.Add(sp)

        ' Not a view column, so no ColumnName; it describes a zero-or-one association to an appeal
        ' record.
        sp = New ListPropertyInfo()
        With CType(sp, ListPropertyInfo)
            .Name = "AppealInfo"
            .Type = GetType(IFundRaisingAppeal)
            .PropertyType = PropertyTypeEnum.OneToOneOrZeroReference
            .Caption = "Appeal Information"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingAppeals)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Each pair copies this row's value into the search criteria of the target collection,
            ' so the appeal is found by organization, unit and appeal code together.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
        End With
        si.Add(sp)

        ' Same pattern as AppealInfo, matching the campaign by organization, unit and campaign
        ' code.
        sp = New ListPropertyInfo()
        With CType(sp, ListPropertyInfo)
            .Name = "CampaignInfo"
            .Type = GetType(IFundRaisingCampaign)
            .PropertyType = PropertyTypeEnum.OneToOneOrZeroReference
            .Caption = "Campaign Information"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingCampaigns)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
        End With
        si.Add(sp)

        ' Same pattern again, matching the fund by organization, unit and fund code.
        sp = New ListPropertyInfo()
        With CType(sp, ListPropertyInfo)
            .Name = "FundInfo"
            .Type = GetType(IFundRaisingFund)
            .PropertyType = PropertyTypeEnum.OneToOneOrZeroReference
            .Caption = "Fund Information"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingFunds)
            .Relationship.MinOccurs = 0
            ' MinOccurs 0 and MaxOccurs 1 allow a row with no matching fund, or exactly one.
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.SEARCH_CRITERIA))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = AccessModifiers.PUBLIC_ACCESS
        End With
        si.Add(sp)

        ' Only at this point does the schema with all its properties become part of the
        ' collection.
        Me.Schemas.Add(si)

    End Sub

#End Region

    ''' <summary>
    ''' Shared so binding code can get item properties without an instance: it looks for a public
    ''' shared PropertyDescriptors on the concrete item type, including inherited ones, and
    ''' otherwise falls back to reflection over that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        'This method returns the property descriptors for the API type
        Dim type As Type = App.GetAPITypeForInterface(GetType(IFundRaisingSolicitorTeamHouseholdMemberView))
        ' FlattenHierarchy together with Static lets a PropertyDescriptors declared on a base
        ' class of the item type be found too.
        Dim mi As Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' No such method exists, so the standard TypeDescriptor properties of the item type
            ' are returned.
            Return ComponentModel.TypeDescriptor.GetProperties(type)
        Else
            ' Invoked with no target and no arguments because the method is shared and
            ' parameterless.
            Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class

End Namespace
