' Holds a bindable, serializable list of fund raising prospect moves plans and describes how each
' plan maps onto the FND_PROSPECT_MOVES_PLAN table. InitializeClass names the list and resolves
' the concrete list and item types from their interfaces through Global.App. InitializeSchema then
' builds one schema whose name comes from the list interface, so it depends on InitializeClass
' having run first. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection and cast to the item interface, and Fill(Long) narrows the shared Filter to one plan
' id before loading. The shared PropertyDescriptors function reports the item type's properties,
' asking the type itself first and falling back to standard reflection.
Option Explicit On

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor further down. Bindable and
    ''' ListBindable let data binding treat an instance as a list source, and the Description text
    ''' is what component designers show for the class.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("A collection of Fund Raising Prospect Moves Plan objects")>
    <System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
    Public Class FundRaisingProspectMovesPlans
        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans


#Region " Constructors "

        ''' <summary>
        ''' Default Constructor
        ''' </summary>
        Public Sub New()
            ' Nothing is set up locally. This class keeps its naming and type setup in
            ' InitializeClass and its column layout in InitializeSchema, not in any constructor,
            ' so a new constructor does not need to repeat that work.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Both ids go to the base unchanged. Nothing here checks them against the 8-character
        ''' limits that the schema sets for OrganizationId and OrganizationUnitId.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' InitializeClass only assigns its default when Name has length zero, so a non-empty name
        ''' supplied through this constructor is not overwritten there.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor that goes with the Serializable attribute. It
        ''' forwards info and context unchanged, and this class declares no fields of its own that
        ''' would need restoring.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " InitializeClass "

        ''' <summary>
        ''' Sets the identity of the list: a default Name, the namespace enum, and two
        ''' interface/type pairs. Order matters inside each pair, because GetAPITypeForInterface is
        ''' passed the interface field assigned on the line just before it. Swapping the two lines
        ''' of a pair would hand the lookup a value that has not been set yet.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced. For example, Name "" becomes
            ' "FundRaisingProspectMovesPlans", while a Name of "Plans" stays "Plans".
            If Name.Length = 0 Then Name = "FundRaisingProspectMovesPlans"
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundraisingInfo
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
            ' The concrete list type is resolved through Global.App from the interface rather than
            ' written as GetType(FundRaisingProspectMovesPlans), so _ListType is whatever that
            ' lookup returns for the interface.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
            ' PropertyDescriptors resolves the item type from this same interface through the same
            ' call. Both paths therefore agree on which class represents one plan.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Object Collection "

        ''' <summary>
        ''' Returns Nothing instead of throwing for an index outside 0 to Items.Count - 1. With 3
        ''' items, indexes 0, 1 and 2 return plans, while -1 and 3 return Nothing. Callers have to
        ''' test the result for Nothing rather than catch an out-of-range exception.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans.Item
            Get
                ' And, not AndAlso, evaluates both comparisons every time. That makes no
                ' difference here, because neither comparison has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base item is cast to the item interface. An object in Items that does
                    ' not implement IFundRaisingProspectMovesPlan raises InvalidCastException at
                    ' this point.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads plans matching one FundRaisingProspectMovesPlanId, which is the only property in
        ''' the schema given a KeyPosition. The method is Overridable, so a derived list can change
        ''' how a single plan is loaded.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanId As Long)
            ' Reset comes first so that criteria left in the shared Filter by an earlier call are
            ' cleared before the new id is added. Without it, an earlier condition would still be
            ' in the Filter when Fill runs.
            Filter.Reset()
            ' The key string is the same text given as the key property's Name in
            ' InitializeSchema, not the column name FND_PROSPECT_MOVES_PLAN_ID. Renaming that
            ' property in the schema means changing this string as well.
            Filter.Add("FundRaisingProspectMovesPlanId", FundRaisingProspectMovesPlanId)
            ' The parameterless Fill runs only after the filter has been reset and given the id,
            ' so it sees exactly the single criterion built above.
            Fill()
        End Sub

        ''' <summary>
        ''' Appends through the base Add and then reports a position computed from Count.
        ''' </summary>
        Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans.Add
            MyBase.Add(Item)
            ' Count is read after the base Add, so with two plans already present Count becomes 3
            ' and 2 is returned. The result is the new item's index only while the base appends at
            ' the end.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew by name. Callers holding a BusinessObjectCollection
        ''' reference get the base version, while calls through this class or through the interface
        ''' get this one, typed as IFundRaisingProspectMovesPlan.
        ''' </summary>
        Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans.AddNew
            ' Unlike CreateNew, this method does not touch IsNewObjectFlag. The object comes back
            ' in whatever state the base AddNew left it.
            Return CType(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
        End Function

        ''' <summary>
        ''' Builds a plan through BaseCreateNew and marks it as new before returning it. The flag is
        ''' set through the Core.IBusinessObject reference, before the cast to the plan interface.
        ''' </summary>
        Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans.CreateNew
            Dim Result As Core.IBusinessObject = MyBase.BaseCreateNew
            ' Setting IsNewObjectFlag is the one step that sets CreateNew apart from AddNew in
            ' this class.
            Result.IsNewObjectFlag = True
            Return CType(Result, CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
        End Function

        ''' <summary>
        ''' Removes by reference through the base. The interface-typed parameter means only objects
        ''' typed as plans can be passed through this overload.
        ''' </summary>
        Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Both PlanExistsForProspect overloads throw NotImplementedException on every call,
        ''' whatever the arguments. They are Overridable, and their message points callers to the
        ''' base layer method, so any working existence check has to come from an override.
        ''' </summary>
        Public Overridable Function PlanExistsForProspect(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FundRaisingMovesPlanTemplateId As Long, ByVal ExcludeNewlyAddedPlan As Boolean) As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans.PlanExistsForProspect
            Throw New NotImplementedException(" PlanExistsForProspect is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This overload identifies the plan kind by MovesPlanType text instead of a template id.
        ''' The two overloads differ only in the type of the third parameter, Long versus String,
        ''' and that is what the compiler uses to choose between them.
        ''' </summary>
        Public Overridable Function PlanExistsForProspect(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal MovesPlanType As String, ByVal ExcludeNewlyAddedPlan As Boolean) As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans.PlanExistsForProspect
            Throw New NotImplementedException(" PlanExistsForProspect is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region " GetSchema "

        ''' <summary>
        ''' Builds a single Core.Schema describing each plan property: its database column, type,
        ''' required flag, limits and display text, and, for list properties, the relationship used
        ''' to reach related records. Properties are added to the local Schema one by one, and the
        ''' finished schema is passed to Schemas only at the very end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As Core.ISchema

            Schema = New Core.Schema
            ' The schema name is the full name of the list interface, which InitializeClass stores
            ' in _ListInterface. If this method ran before InitializeClass, FullName would be read
            ' from a field that had not been set.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Fund Raising Prospect Moves Plan"
            '--> These values are auto-generated
            Schema.TableName = "FND_PROSPECT_MOVES_PLAN"
            ' UsePrimarySearchGroup is assigned the text "True", not a Boolean. A
            ' PrimarySearchGroup property is defined further down in this schema.
            Schema.UsePrimarySearchGroup = "True"
            ' Marks the backing database object as a table, FND_PROSPECT_MOVES_PLAN. List
            ' properties below have no ColumnName and describe related records rather than columns
            ' of this table.
            Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            ' The plan id is the only property with a KeyPosition, which makes it the
            ' single-column key. It is required, auto-numbered with the number generated up front,
            ' and, like every property in this schema, given AccessModifier Read.
            Dim FundRaisingProspectMovesPlanIdPropInfo As Core.LongValuePropertyInfo
            FundRaisingProspectMovesPlanIdPropInfo = New Core.LongValuePropertyInfo
            With FundRaisingProspectMovesPlanIdPropInfo
                .Name = "FundRaisingProspectMovesPlanId"
                .ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Fund Raising Prospect Moves Plan Id"
                .Description = "Fund Raising Prospect Moves Plan Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                ' The declared range runs from 0 to 999999999999, twelve nines. A negative id or a
                ' thirteen-digit id falls outside it.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(FundRaisingProspectMovesPlanIdPropInfo)

            ' This is the prospect's master customer id and it is required. Padding is on the left
            ' with the character '0' and an empty prefix. The same CUSTOMER_ID settings are
            ' repeated below for the primary contact, lead volunteer and solicitor master ids.
            Dim MasterCustomerIdPropInfo As Core.StringValuePropertyInfo
            MasterCustomerIdPropInfo = New Core.StringValuePropertyInfo
            With MasterCustomerIdPropInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' MaxLength is read at run time from ApplicationRuntimeParameters.CustomerIDLength
                ' rather than fixed here, so this limit follows that setting whenever the schema
                ' is built.
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(MasterCustomerIdPropInfo)

            ' The sub customer id defaults to 0 and ranges from -999 to 999. It pairs with
            ' MasterCustomerId in the ProspectCustomer, FundRaisingCustomer, CustomerInfo,
            ' SolicitorTeams and CapabilityScores relationships below.
            Dim SubCustomerIdPropInfo As Core.IntegerValuePropertyInfo
            SubCustomerIdPropInfo = New Core.IntegerValuePropertyInfo
            With SubCustomerIdPropInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(SubCustomerIdPropInfo)

            ' The template id is neither required nor part of the key. Its value is what the
            ' Templates list below joins on, through FundRaisingMovesPlanTemplateId.
            Dim FundRaisingMovesPlanTemplateIdPropInfo As Core.LongValuePropertyInfo
            FundRaisingMovesPlanTemplateIdPropInfo = New Core.LongValuePropertyInfo
            With FundRaisingMovesPlanTemplateIdPropInfo
                .Name = "FundRaisingMovesPlanTemplateId"
                .ColumnName = "FND_MOVES_PLAN_TEMPLATE_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Fund Raising Moves Plan Template Id"
                .Description = "Fund Raising Moves Plan Template Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(FundRaisingMovesPlanTemplateIdPropInfo)

            ' Organization and organization unit ids are both required, capped at 8 characters,
            ' and have no capitalization rule. SolicitorTeams, CapabilityScores and PlanTypeInfo
            ' use them in their relationship keys.
            Dim OrganizationIdPropInfo As Core.StringValuePropertyInfo
            OrganizationIdPropInfo = New Core.StringValuePropertyInfo
            With OrganizationIdPropInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationIdPropInfo)

            Dim OrganizationUnitIdPropInfo As Core.StringValuePropertyInfo
            OrganizationUnitIdPropInfo = New Core.StringValuePropertyInfo
            With OrganizationUnitIdPropInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationUnitIdPropInfo)

            ' The primary contact master id is optional, unlike MasterCustomerId.
            ' PrimaryContactCustomer below relates through this id and its sub id, with MinOccurs
            ' 0.
            Dim PrimaryContactMasterCustomerIdPropInfo As Core.StringValuePropertyInfo
            PrimaryContactMasterCustomerIdPropInfo = New Core.StringValuePropertyInfo
            With PrimaryContactMasterCustomerIdPropInfo
                .Name = "PrimaryContactMasterCustomerId"
                .ColumnName = "PRIMARY_CONTACT_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Primary Contact Master Customer Id"
                .Description = "Primary Contact Master Customer Id"
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(PrimaryContactMasterCustomerIdPropInfo)

            ' This sub id shares the -999 to 999 range of SubCustomerId. Unlike SubCustomerId and
            ' the lead volunteer and solicitor sub ids, it sets no DefaultValue.
            Dim PrimaryContactSubCustomerIdPropInfo As Core.IntegerValuePropertyInfo
            PrimaryContactSubCustomerIdPropInfo = New Core.IntegerValuePropertyInfo
            With PrimaryContactSubCustomerIdPropInfo
                .Name = "PrimaryContactSubCustomerId"
                .ColumnName = "PRIMARY_CONTACT_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Primary Contact Sub Customer Id"
                .Description = "Primary Contact Sub Customer Id"
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(PrimaryContactSubCustomerIdPropInfo)

            ' The Caption is the short "Group", while Description spells out Primary Search Group.
            ' Six properties in this schema are marked for advanced search: the plan id,
            ' PrimarySearchGroup, CompletedFlag, SolicitorMastCustId, MovesPlanStageCode and
            ' MovesPlanStatusCode.
            Dim PrimarySearchGroupPropInfo As Core.StringValuePropertyInfo
            PrimarySearchGroupPropInfo = New Core.StringValuePropertyInfo
            With PrimarySearchGroupPropInfo
                .Name = "PrimarySearchGroup"
                .ColumnName = "PRIMARY_SEARCH_GROUP"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Group"
                .Description = "Primary Search Group"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SHORT_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True

            End With
            Schema.Add(PrimarySearchGroupPropInfo)

            ' The lead volunteer master id is optional and follows the same CUSTOMER_ID length and
            ' zero-padding settings as MasterCustomerId.
            Dim LeadVolunteerMasterCustomerIdPropInfo As Core.StringValuePropertyInfo
            LeadVolunteerMasterCustomerIdPropInfo = New Core.StringValuePropertyInfo
            With LeadVolunteerMasterCustomerIdPropInfo
                .Name = "LeadVolunteerMasterCustomerId"
                .ColumnName = "LEAD_VOLUNTEER_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Lead Volunteer Master Customer Id"
                .Description = "Lead Volunteer Master Customer Id"
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(LeadVolunteerMasterCustomerIdPropInfo)

            ' The lead volunteer sub id defaults to 0 with a range of -999 to 999.
            ' LeadVolunteerCustomer below joins this id and LeadVolunteerMasterCustomerId to a
            ' customer's SubCustomerId and MasterCustomerId.
            Dim LeadVolunteerSubCustomerIdPropInfo As Core.IntegerValuePropertyInfo
            LeadVolunteerSubCustomerIdPropInfo = New Core.IntegerValuePropertyInfo
            With LeadVolunteerSubCustomerIdPropInfo
                .Name = "LeadVolunteerSubCustomerId"
                .ColumnName = "LEAD_VOLUNTEER_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Lead Volunteer Sub Customer Id"
                .Description = "Lead Volunteer Sub Customer Id"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(LeadVolunteerSubCustomerIdPropInfo)

            ' Fund, Campaign and ListCode are optional 24-character codes with no capitalization
            ' rule. Each has its own TypeRef: FUND_CODE, CAMPAIGN_CODE and CODE_CODE.
            Dim FundPropInfo As Core.StringValuePropertyInfo
            FundPropInfo = New Core.StringValuePropertyInfo
            With FundPropInfo
                .Name = "Fund"
                .ColumnName = "FUND"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Fund"
                .Description = "Fund"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "FUND_CODE"
            End With
            Schema.Add(FundPropInfo)

            Dim CampaignPropInfo As Core.StringValuePropertyInfo
            CampaignPropInfo = New Core.StringValuePropertyInfo
            With CampaignPropInfo
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Campaign"
                .Description = "Campaign"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CAMPAIGN_CODE"
            End With
            Schema.Add(CampaignPropInfo)

            Dim ListCodePropInfo As Core.StringValuePropertyInfo
            ListCodePropInfo = New Core.StringValuePropertyInfo
            With ListCodePropInfo
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "List Code"
                .Description = "Thiis value property displays the list code."
                .IsValueType = True
                ' ListCode is the only property that sets DatabaseFillPriority, here to Medium.
                ' Every other column keeps whatever value the property info starts with.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(ListCodePropInfo)

            ' ProspectSource allows up to 100 characters with TypeRef COMMENTS_SHORT. It sets no
            ' capitalization rule and is not required.
            Dim ProspectSourcePropInfo As Core.StringValuePropertyInfo
            ProspectSourcePropInfo = New Core.StringValuePropertyInfo
            With ProspectSourcePropInfo
                .Name = "ProspectSource"
                .ColumnName = "PROSPECT_SOURCE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Prospect Source"
                .Description = "Prospect Source"
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "COMMENTS_SHORT"
            End With
            Schema.Add(ProspectSourcePropInfo)

            ' GiftGoalAmount is required. The D suffix makes both limits Decimal literals, giving
            ' a range of -9999999999999.99 to 9999999999999.99: thirteen digits before the point
            ' and two after. GiftAmount further down shares the AMOUNT TypeRef but sets neither
            ' limits nor IsRequired.
            Dim GiftGoalAmountPropInfo As Core.DecimalValuePropertyInfo
            GiftGoalAmountPropInfo = New Core.DecimalValuePropertyInfo
            With GiftGoalAmountPropInfo
                .Name = "GiftGoalAmount"
                .ColumnName = "GIFT_GOAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Gift Goal Amount"
                .Description = "Gift Goal Amount"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            Schema.Add(GiftGoalAmountPropInfo)

            ' The column MOVES_PLAN_COMPLETED_FLAG has a different name from the property
            ' CompletedFlag, so Name and ColumnName must stay distinct when this entry is edited.
            ' The flag is marked for advanced search.
            Dim CompletedFlagPropInfo As Core.BooleanValuePropertyInfo
            CompletedFlagPropInfo = New Core.BooleanValuePropertyInfo
            With CompletedFlagPropInfo
                .Name = "CompletedFlag"
                .ColumnName = "MOVES_PLAN_COMPLETED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Completed Flag"
                .Description = "Completed Flag"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(CompletedFlagPropInfo)

            ' AddedOn and AddedBy are required, while ChangedOn and ChangedBy further down are
            ' not. All four use the ADDDATE, ADDOPER, MODDATE and MODOPER columns, and the user
            ' ids are limited to 20 characters.
            Dim AddedOnPropInfo As Core.DateValuePropertyInfo
            AddedOnPropInfo = New Core.DateValuePropertyInfo
            With AddedOnPropInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOnPropInfo)

            Dim AddedByPropInfo As Core.StringValuePropertyInfo
            AddedByPropInfo = New Core.StringValuePropertyInfo
            With AddedByPropInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedByPropInfo)

            ' ChangedOn has no IsRequired, so a plan may carry no value here.
            Dim ChangedOnPropInfo As Core.DateValuePropertyInfo
            ChangedOnPropInfo = New Core.DateValuePropertyInfo
            With ChangedOnPropInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOnPropInfo)

            Dim ChangedByPropInfo As Core.StringValuePropertyInfo
            ChangedByPropInfo = New Core.StringValuePropertyInfo
            With ChangedByPropInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedByPropInfo)

            ' ConcurrencyId is a required Long ranging from -999999999999 to 999999999999. Unlike
            ' the plan and template ids, its range extends below zero.
            Dim ConcurrencyIdPropInfo As Core.LongValuePropertyInfo
            ConcurrencyIdPropInfo = New Core.LongValuePropertyInfo
            With ConcurrencyIdPropInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyIdPropInfo)

            ' The solicitor master id is required, unlike the primary contact and lead volunteer
            ' ids, and it is marked for advanced search. SolicitorCustomer and SolicitorTeams both
            ' join on it.
            Dim SolicitorMastCustIdPropInfo As Core.StringValuePropertyInfo
            SolicitorMastCustIdPropInfo = New Core.StringValuePropertyInfo
            With SolicitorMastCustIdPropInfo
                .Name = "SolicitorMastCustId"
                .ColumnName = "SOLICITOR_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Solicitor Master Customer Id"
                .Description = "Solicitor Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(SolicitorMastCustIdPropInfo)

            ' The solicitor sub id ranges from 0 to 999, while the other sub customer ids here go
            ' down to -999. A value such as -1 fits SubCustomerId but falls outside this range.
            Dim SolicitorSubCustIdPropInfo As Core.IntegerValuePropertyInfo
            SolicitorSubCustIdPropInfo = New Core.IntegerValuePropertyInfo
            With SolicitorSubCustIdPropInfo
                .Name = "SolicitorSubCustId"
                .ColumnName = "SOLICITOR_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Solicitor Sub Customer Id"
                .Description = "Solicitor Sub Customer Id"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(SolicitorSubCustIdPropInfo)

            ' MovesPlanStatusDate, ProjectedPlanCompletionDate, GiftAmount and GiftDate are
            ' optional and carry an empty Description, so only their Caption text identifies them.
            Dim MovesPlanStatusDatePropInfo As Core.DateValuePropertyInfo
            MovesPlanStatusDatePropInfo = New Core.DateValuePropertyInfo
            With MovesPlanStatusDatePropInfo
                .Name = "MovesPlanStatusDate"
                .ColumnName = "MOVES_PLAN_STATUS_DATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Moves Plan Status Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(MovesPlanStatusDatePropInfo)

            ' The Caption drops the word Plan: the column is PROJECTED_PLAN_COMPLETION_DATE, but
            ' the caption reads Projected Completion Date.
            Dim ProjectedPlanCompletionDatePropInfo As Core.DateValuePropertyInfo
            ProjectedPlanCompletionDatePropInfo = New Core.DateValuePropertyInfo
            With ProjectedPlanCompletionDatePropInfo
                .Name = "ProjectedPlanCompletionDate"
                .ColumnName = "PROJECTED_PLAN_COMPLETION_DATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Projected Completion Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(ProjectedPlanCompletionDatePropInfo)

            ' GiftAmount's Caption is "GiftAmount" with no space, unlike the spaced captions of
            ' the other amounts and dates.
            Dim GiftAmountPropInfo As Core.DecimalValuePropertyInfo
            GiftAmountPropInfo = New Core.DecimalValuePropertyInfo
            With GiftAmountPropInfo
                .Name = "GiftAmount"
                .ColumnName = "GIFT_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "GiftAmount"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            Schema.Add(GiftAmountPropInfo)

            Dim GiftDatePropInfo As Core.DateValuePropertyInfo
            GiftDatePropInfo = New Core.DateValuePropertyInfo
            With GiftDatePropInfo
                .Name = "GiftDate"
                .ColumnName = "GIFT_DATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Gift Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(GiftDatePropInfo)

            ' The variable is StageCodePropInfo, but the property Name is MovesPlanStageCode, and
            ' anything that looks this property up goes by the Name. It is a required code typed
            ' Core.FndMovesPlanTypeStage. Its three parameters, org_id, org_unit_id and
            ' moves_plan_type, each repeat their name as the second argument and pass True as the
            ' third.
            Dim StageCodePropInfo As Core.CodePropertyInfo
            StageCodePropInfo = New Core.CodePropertyInfo
            With StageCodePropInfo
                .Name = "MovesPlanStageCode"
                .ColumnName = "MOVES_STAGE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.FndMovesPlanTypeStage)
                .Caption = "Moves Plan Stage"
                .Description = "Moves Plan Stage Code"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Read

                .Parameters.Add(New Core.CodeParameter("org_id", "org_id", True))
                .Parameters.Add(New Core.CodeParameter("org_unit_id", "org_unit_id", True))
                .Parameters.Add(New Core.CodeParameter("moves_plan_type", "moves_plan_type", True))

            End With
            Schema.Add(StageCodePropInfo)

            ' The status code is a required Core.AppCode with a single parameter: Type set to the
            ' literal MOVES_PLAN_STATUS, with False as the third argument. This differs in shape
            ' from the stage code's parameters above.
            Dim MovesPlanStatusCodePropInfo As Core.CodePropertyInfo
            MovesPlanStatusCodePropInfo = New Core.CodePropertyInfo
            With MovesPlanStatusCodePropInfo
                .Name = "MovesPlanStatusCode"
                .ColumnName = "MOVES_PLAN_STATUS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Moves Plan Status"
                .Description = "Moves Plan Status Code"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Read

                .Parameters.Add(New Core.CodeParameter("Type", "MOVES_PLAN_STATUS", False))

            End With
            Schema.Add(MovesPlanStatusCodePropInfo)

            ' The priority rating is optional, unlike the stage and status codes. It takes two
            ' fixed parameters, Type PRIORITY_RATING and SUBSYSTEM FND, both with False as the
            ' third argument.
            Dim PriorityRatingCodePropInfo As Core.CodePropertyInfo
            PriorityRatingCodePropInfo = New Core.CodePropertyInfo
            With PriorityRatingCodePropInfo
                .Name = "PriorityRatingCode"
                .ColumnName = "PRIORITY_RATING_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Priority Rating Code"
                .Description = "Moves Plan Priority Rating Code"
                .AccessModifier = Enumerations.AccessModifiers.Read

                .Parameters.Add(New Core.CodeParameter("Type", "PRIORITY_RATING", False))
                .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "FND", False))

            End With
            Schema.Add(PriorityRatingCodePropInfo)

            ' MovesPlanType is a code property of type Core.MovesPlanType with no parameters and
            ' no IsRequired. Its value is one of the three keys of the PlanTypeInfo relationship
            ' below.
            Dim MovesPlanTypeCodePropInfo As Core.CodePropertyInfo
            MovesPlanTypeCodePropInfo = New Core.CodePropertyInfo
            With MovesPlanTypeCodePropInfo
                .Name = "MovesPlanType"
                .ColumnName = "MOVES_PLAN_TYPE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.MovesPlanType)
                .Caption = "Moves Plan Type"
                .Description = ""
                .AccessModifier = Enumerations.AccessModifiers.Read

            End With
            Schema.Add(MovesPlanTypeCodePropInfo)

            ' Unlike the other customer links, ProspectCustomer's Type is the ICustomers
            ' collection and its MaxOccurs is 0 rather than 1, while its RelationshipType is still
            ' OneToOne.
            Dim ProspectCustomerPropInfo As Core.ListPropertyInfo
            ProspectCustomerPropInfo = New Core.ListPropertyInfo
            With ProspectCustomerPropInfo
                .Name = "ProspectCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Prospect Customer"
                .Description = "Prospect Customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each RelationshipPair names a property on this plan first and the matching
                ' property on the target second, followed by True and the FK propagation flag.
                ' Every relationship in this schema uses that same four-part shape.
                .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(ProspectCustomerPropInfo)

            ' SolicitorCustomer joins SolicitorMastCustId and SolicitorSubCustId to a customer's
            ' MasterCustomerId and SubCustomerId. It is OneToOne with MinOccurs 0 and MaxOccurs 1.
            Dim SolicitorCustomerPropInfo As Core.ListPropertyInfo
            SolicitorCustomerPropInfo = New Core.ListPropertyInfo
            With SolicitorCustomerPropInfo
                .Name = "SolicitorCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "SolicitorCustomer"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("SolicitorMastCustId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(SolicitorCustomerPropInfo)

            ' PrimaryContactCustomer follows the same pattern as SolicitorCustomer, but through
            ' the primary contact ids. Since those ids are optional, MinOccurs 0 allows a plan
            ' with no related contact.
            Dim PrimaryContactCustomerPropInfo As Core.ListPropertyInfo
            PrimaryContactCustomerPropInfo = New Core.ListPropertyInfo
            With PrimaryContactCustomerPropInfo
                .Name = "PrimaryContactCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Primary Contact Customer"
                .Description = "Primary Contact Customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("PrimaryContactMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("PrimaryContactSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(PrimaryContactCustomerPropInfo)

            ' FundRaisingCustomer uses the same key pair as CustomerInfo below, but its target
            ' collection is IFundRaisingCustomers and its RelationshipType is OneToMany while
            ' MaxOccurs stays 1.
            Dim FundRaisingCustomerPropInfo As Core.ListPropertyInfo
            FundRaisingCustomerPropInfo = New Core.ListPropertyInfo
            With FundRaisingCustomerPropInfo
                .Name = "FundRaisingCustomer"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Fund Raising Customer"
                .Description = "Fund Raising Customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(FundRaisingCustomerPropInfo)

            ' CustomerInfo reaches the prospect's customer through the same MasterCustomerId and
            ' SubCustomerId pair as ProspectCustomer, but it is typed as a single ICustomer with
            ' MaxOccurs 1.
            Dim CustomerInfoPropInfo As Core.ListPropertyInfo
            CustomerInfoPropInfo = New Core.ListPropertyInfo
            With CustomerInfoPropInfo
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Customer Information"
                .Description = "Customer Information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(CustomerInfoPropInfo)

            ' Tasks, Comments and MovesStages are child lists keyed only by
            ' FundRaisingProspectMovesPlanId, each OneToMany with MaxOccurs 0. Templates,
            ' SolicitorTeams and CapabilityScores use the same MaxOccurs value.
            Dim TasksPropInfo As Core.ListPropertyInfo
            TasksPropInfo = New Core.ListPropertyInfo
            With TasksPropInfo
                .Name = "Tasks"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Tasks"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingProspectMovesPlanId", "FundRaisingProspectMovesPlanId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(TasksPropInfo)

            ' Templates joins on FundRaisingMovesPlanTemplateId, so it reaches templates through
            ' the plan's optional template id rather than through the plan id.
            Dim TemplatesPropInfo As Core.ListPropertyInfo
            TemplatesPropInfo = New Core.ListPropertyInfo
            With TemplatesPropInfo
                .Name = "Templates"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplates)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Templates"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplates)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingMovesPlanTemplateId", "FundRaisingMovesPlanTemplateId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(TemplatesPropInfo)

            ' Comments has the same shape as Tasks: a OneToMany list keyed by the plan id, with an
            ' empty Description.
            Dim CommentsPropInfo As Core.ListPropertyInfo
            CommentsPropInfo = New Core.ListPropertyInfo
            With CommentsPropInfo
                .Name = "Comments"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Comments"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingProspectMovesPlanId", "FundRaisingProspectMovesPlanId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(CommentsPropInfo)

            ' SolicitorTeams uses six pairs, more than any other relationship here. The solicitor
            ' ids map to target properties named SolicitorMasterCustomer and SolicitorSubCustomer,
            ' while organization, unit and the prospect's customer ids carry over under their own
            ' names.
            Dim SolicitorTeamsPropInfo As Core.ListPropertyInfo
            SolicitorTeamsPropInfo = New Core.ListPropertyInfo
            With SolicitorTeamsPropInfo
                .Name = "SolicitorTeams"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Solicitor Teams"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("SolicitorMastCustId", "SolicitorMasterCustomer", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustId", "SolicitorSubCustomer", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(SolicitorTeamsPropInfo)

            ' CapabilityScores is keyed by the prospect's customer pair plus organization and
            ' unit, four pairs in all. It is OneToMany with MaxOccurs 0.
            Dim CapabilityScoresPropInfo As Core.ListPropertyInfo
            CapabilityScoresPropInfo = New Core.ListPropertyInfo
            With CapabilityScoresPropInfo
                .Name = "CapabilityScores"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Capability Scores"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationID", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitID", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(CapabilityScoresPropInfo)

            ' The variable is MovesPlanTypeinfoPropInfo, while the property Name is PlanTypeInfo.
            ' It is at most one IFundRaisingMovesPlanType, found by organization, unit and
            ' MovesPlanType.
            Dim MovesPlanTypeinfoPropInfo As Core.ListPropertyInfo
            MovesPlanTypeinfoPropInfo = New Core.ListPropertyInfo
            With MovesPlanTypeinfoPropInfo
                .Name = "PlanTypeInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Plan Type Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("MovesPlanType", "MovesPlanType", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(MovesPlanTypeinfoPropInfo)

            ' MovesStages is the list of stage records for this plan, keyed by plan id. It is a
            ' separate property from the single MovesPlanStageCode code property above.
            Dim StagesPropInfo As Core.ListPropertyInfo
            StagesPropInfo = New Core.ListPropertyInfo
            With StagesPropInfo
                .Name = "MovesStages"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Moves Stages"
                .Description = "Moves Stages"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingProspectMovesPlanId", "FundRaisingProspectMovesPlanId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(StagesPropInfo)

            ' LeadVolunteerCustomer joins the lead volunteer ids to a customer, OneToOne with at
            ' most one match. Its Caption text is kept exactly as written.
            Dim LeadVolunteerCustomerPropInfo As Core.ListPropertyInfo
            LeadVolunteerCustomerPropInfo = New Core.ListPropertyInfo
            With LeadVolunteerCustomerPropInfo
                .Name = "LeadVolunteerCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Lead Volunterr Customer"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("LeadVolunteerMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.Add(New Core.RelationshipPair("LeadVolunteerSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.FK))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            Schema.Add(LeadVolunteerCustomerPropInfo)

            ' No ColumnName is set, so this property and the three string properties after it have
            ' no column mapping in this schema. According to its Description, a value of true
            ' turns on validation against plans that already exist for the prospect when a new
            ' plan is added.
            Dim ValidatePlanPropInfo As Core.BooleanValuePropertyInfo
            ValidatePlanPropInfo = New Core.BooleanValuePropertyInfo
            With ValidatePlanPropInfo
                .Name = "ValidatePlan"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Validate Plan"
                .Description = "When set to true validate prospect for already existing plans else will ignore vlaidation when new plan is added"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            End With
            Schema.Add(ValidatePlanPropInfo)

            ' The Caption reads Gift Reference. According to its Description, the value shows the
            ' order and order line number of a donation linked to the plan. No MaxLength is set.
            Dim FundraisingGiftOrderLineNumberPropInfo As Core.StringValuePropertyInfo
            FundraisingGiftOrderLineNumberPropInfo = New Core.StringValuePropertyInfo
            With FundraisingGiftOrderLineNumberPropInfo
                .Name = "FundraisingGiftOrderLineNumber"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Gift Reference"
                .Description = "If a donation is linked to the fundraising moves plan, the order number and order line number of the donation is displayed."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            End With
            Schema.Add(FundraisingGiftOrderLineNumberPropInfo)

            ' ReciprocalIDs is an optional string with no column, no MaxLength and an empty
            ' Description.
            Dim ReciprocalIDsPropInfo As Core.StringValuePropertyInfo
            ReciprocalIDsPropInfo = New Core.StringValuePropertyInfo
            With ReciprocalIDsPropInfo
                .Name = "ReciprocalIDs"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Reciprocal IDs"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            End With
            Schema.Add(ReciprocalIDsPropInfo)

            ' LastFirstName is likewise a column-less string with no MaxLength and an empty
            ' Description.
            Dim LastFirstNamePropInfo As Core.StringValuePropertyInfo
            LastFirstNamePropInfo = New Core.StringValuePropertyInfo
            With LastFirstNamePropInfo
                .Name = "LastFirstName"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Basic
                .Caption = "Last First Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            End With
            Schema.Add(LastFirstNamePropInfo)

            ' Passes the completed schema, holding every property in the order added above, to
            ' Schemas.
            Schemas.Add(Schema)

        End Sub

#End Region

#Region " PropertyDescriptor Collection "

        ''' <summary>
        ''' Being Shared, this function works without an instance. It resolves the item class from
        ''' IFundRaisingProspectMovesPlan, uses a public static PropertyDescriptors method on that
        ''' class if one exists, and otherwise falls back to TypeDescriptor.GetProperties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' This is the same interface-to-type lookup that InitializeClass uses for _ItemType.
            ' It is repeated here because a Shared function cannot read the instance field.
            Dim ObjType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan))
            Dim PDMethod As System.Reflection.MethodInfo
            ' FlattenHierarchy together with Public and Static lets GetMethod also find a public
            ' static PropertyDescriptors declared on a base class of the item type, not only on
            ' the type itself.
            PDMethod = ObjType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            If PDMethod Is Nothing Then
                ' This is the fallback when no such method is found: standard component model
                ' reflection over the item type's properties.
                Return ComponentModel.TypeDescriptor.GetProperties(ObjType)
            Else
                ' Invoke(Nothing, Nothing) supplies no target instance and no arguments, which
                ' fits a parameterless Shared method. The result is then cast, so a method
                ' returning anything other than a PropertyDescriptorCollection raises
                ' InvalidCastException.
                Return CType(PDMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
