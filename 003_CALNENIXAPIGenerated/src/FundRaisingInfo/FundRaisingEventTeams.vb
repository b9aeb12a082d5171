' Keeps a typed list of fund raising event team business objects on top of the generic
' business-object collection, and describes how each team maps to the FND_EVENT_TEAM table.
' InitializeClass resolves the list and item implementation types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema then builds one schema named after the list
' interface. That schema holds the column mappings, two code lookups and three related lists, and
' it is registered in Schemas. InitializeSchema reads _ListInterface, so it depends on
' InitializeClass having set that field first. Item, Add, AddNew, CreateNew and Remove wrap base
' members and cast to the team interface. Fill(Long) replaces the shared Filter criteria with a
' single team id before loading.
Option Explicit On
Option Infer On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' Serializable is paired with the serialization constructor below, which hands info and context
''' straight to the base. The two ComponentModel binding attributes let designers and data binding
''' treat the collection as a bindable list.
''' </summary>
<Serializable(), _
  System.ComponentModel.ListBindable(True), _
  System.ComponentModel.Bindable(True), _
  System.ComponentModel.Description("A collection of Fund Raising Event Team objects")> _
Public Class FundRaisingEventTeams

  Inherits API.Core.BusinessObjectCollection

  Implements API.FundRaisingInfo.IFundRaisingEventTeams

#Region "Constructors"

  ''' <summary>
  ''' Adds no setup of its own; only the base parameterless constructor runs.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Create a new instance of the Fund Raising Event Team collection in a given organization 
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

    ' The organization and unit ids are passed unchanged to the base, which decides how they scope
    ' the collection.
    MyBase.New(OrgId, OrgUnitId)

  End Sub

  ''' <summary>
  ''' Builds the collection under a name and an owning business object, for when the list hangs off
  ''' another object rather than standing alone.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)

    MyBase.New(Name, ParentObject)

  End Sub

  ''' <summary>
  ''' Deserialization entry point required by the Serializable attribute; all restored state is read
  ''' by the base from info and context.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

  End Sub

  ''' <summary>
  ''' Sets the identity fields the base collection works from. InitializeSchema reads _ListInterface
  ''' from here, so this must run before the schema is built.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' A non-empty NAME already present is kept, so only an unnamed collection gets the default
    ' name.
    If NAME.Length = 0 Then NAME = "FundRaisingEventTeams"
    CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
    _ListInterface = GetType(API.FundRaisingInfo.IFundRaisingEventTeams)
    ' The list and item types are looked up from their interfaces rather than named directly, so
    ' whatever type App registers for each interface is what gets created.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingEventTeam)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub

  ''' <summary>
  ''' Shadows the base default property so callers get the team interface without casting.
  ''' Out-of-range indexes return Nothing instead of throwing. With three items, index 2 returns the
  ''' third team, while 3 or -1 return Nothing.
  ''' </summary>
  Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam
    Get

      If nIndex >= 0 And nIndex < Items.Count Then

        ' CType raises an InvalidCastException if a stored item does not implement the team
        ' interface.
        Return CType(MyBase.Items(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam)
      Else
        Return Nothing
      End If

    End Get
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Loads teams by id. FundRaisingEventTeamId is the schema property at key position 1.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal FundRaisingEventTeamId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeams.Fill

    ' Reset clears every criterion already in the shared Filter, so criteria a caller added before
    ' this call are dropped and the load sees only the id below.
    Filter.Reset()
    Filter.Add("FundRaisingEventTeamId", FundRaisingEventTeamId)
    ' The parameterless Fill runs after Filter holds just the id criterion.
    Fill()

  End Sub

  ''' <summary>
  ''' Appends through the base and reports the position of the new item.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingEventTeam) As Integer Implements API.FundRaisingInfo.IFundRaisingEventTeams.Add

    MyBase.Add(Item)
    ' The index is taken as the last position after the add. On an empty collection, Count becomes
    ' 1 and 0 is returned; with four items already present, 4 is returned.
    Add = Me.Count - 1

  End Function

  ''' <summary> 
  ''' This method creates a new instance of the FundRaisingEventTeam and appends it to the collection.
  ''' </summary>
  Public Overloads Function AddNew() As API.FundRaisingInfo.IFundRaisingEventTeam Implements API.FundRaisingInfo.IFundRaisingEventTeams.AddNew

    ' DirectCast needs the object the base creates to implement the team interface; otherwise an
    ' InvalidCastException is raised.
    Return DirectCast(MyBase.AddNew(), API.FundRaisingInfo.IFundRaisingEventTeam)

  End Function

  ''' <summary> 
  ''' This method creates a new instance of the FundRaisingEventTeam but does not append it to the collection.
  ''' </summary>
  Public Function CreateNew() As API.FundRaisingInfo.IFundRaisingEventTeam Implements API.FundRaisingInfo.IFundRaisingEventTeams.CreateNew

    Dim o As API.Core.IBusinessObject

    ' BaseCreateNew gives a detached instance that is not placed in the list; the caller must add
    ' it, for example through Add, if it should belong here.
    o = BaseCreateNew()
    ' The detached object is flagged as new before it is handed out.
    o.IsNewObjectFlag = True
    CreateNew = DirectCast(o, API.FundRaisingInfo.IFundRaisingEventTeam)

  End Function

  ''' <summary>
  ''' This method removes the specified instance of the Fund Raising Event Team from the collection
  ''' </summary>
  ''' <param name="item">The Fund Raising Event Team to remove</param>
  Public Overloads Sub Remove(ByVal item As API.FundRaisingInfo.IFundRaisingEventTeam) Implements API.FundRaisingInfo.IFundRaisingEventTeams.Remove

    ' Delegates to the base removal. The item is passed through as given.
    MyBase.Remove(item)

  End Sub

#End Region

#Region "Schema"

  ''' <summary>
  ''' Builds the single schema for this collection. Properties are added in the order below, and the
  ''' finished schema is registered only at the end. _ListInterface must already be set by
  ''' InitializeClass, because its FullName becomes the schema name.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim s As API.Core.ISchema = New API.Core.Schema
    s.Name = Me._ListInterface.FullName
    s.ItemCaption = "Fund Raising Event Team"
    s.TableName = "FND_EVENT_TEAM"
    s.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

    '1 (FND_EVENT_TEAM_ID, BIGINT, PrimaryKey),'
    Dim FundRaisingEventTeamIdProperty As Core.LongValuePropertyInfo
    FundRaisingEventTeamIdProperty = New Core.LongValuePropertyInfo
    With FundRaisingEventTeamIdProperty
      .Name = "FundRaisingEventTeamId"
      .ColumnName = "FND_EVENT_TEAM_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Fund Raising Event Team Id"
      .Description = "Fund Raising Event Team Id"
      .IsValueType = True
      ' The id is numbered automatically and generated before the row is written. Together with
      ' IsReadOnly.OnUpdate, this means callers never choose it and it cannot change once saved.
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' Key position 1 makes this the property that Fill(Long) filters on.
      .KeyPosition = 1
      .MinValue = 0
      ' The upper bound is twelve nines (10^12 - 1), well inside the Long range.
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "BIGINT"
    End With
    s.Add(FundRaisingEventTeamIdProperty)

    '2 (ORG_ID, ORG, PrimaryKey),'
    Dim OrganizationIdProperty As Core.StringValuePropertyInfo
    OrganizationIdProperty = New Core.StringValuePropertyInfo
    With OrganizationIdProperty
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Id"
      .Description = "Organization Id"
      .IsValueType = True
      .IsRequired = True
      ' Organization ids are limited to 8 characters and carry the uppercase capitalization rule;
      ' the unit id below uses the same settings.
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    s.Add(OrganizationIdProperty)

    '3 (ORG_UNIT_ID, ORG, PrimaryKey),
    Dim OrganizationUnitIdProperty As Core.StringValuePropertyInfo
    OrganizationUnitIdProperty = New Core.StringValuePropertyInfo
    With OrganizationUnitIdProperty
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Unit Id"
      .Description = "Organization Unit Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    s.Add(OrganizationUnitIdProperty)

    '4 (TEAM_NAME, MEDIUM_DESCRIPTION, NotNull),'
    Dim TeamNameProperty As Core.StringValuePropertyInfo
    TeamNameProperty = New Core.StringValuePropertyInfo
    With TeamNameProperty
      .Name = "TeamName"
      .ColumnName = "TEAM_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Team Name"
      .Description = "Team Name"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
      .IsAvailableforAdvancedSearch = True
    End With
    s.Add(TeamNameProperty)

    '5 (CONSTITUENT_MAST_CUST_ID, CUSTOMER_ID, NotNull)
    Dim ConstituentMasterCustomerIdProperty As Core.StringValuePropertyInfo
    ConstituentMasterCustomerIdProperty = New Core.StringValuePropertyInfo
    With ConstituentMasterCustomerIdProperty
      .Name = "ConstituentMasterCustomerId"
      .ColumnName = "CONSTITUENT_MAST_CUST_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Linked Constituent Master Customer Id"
      .Description = "Linked Constituent Master Customer Id"
      .IsValueType = True
      ' The maximum length comes from App runtime parameters when the schema is built, so it
      ' follows the configured customer id length rather than a fixed number.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      ' Left padding with "0" and an empty prefix is configured. With a configured length of 8,
      ' "123" pads to "00000123".
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    s.Add(ConstituentMasterCustomerIdProperty)

    '6 (CONSTITUENT_SUB_CUST_ID, SUB_SEQUENCE, NOTNULL)'
    Dim ConstituentSubCustomerIdProperty As Core.IntegerValuePropertyInfo
    ConstituentSubCustomerIdProperty = New Core.IntegerValuePropertyInfo
    With ConstituentSubCustomerIdProperty
      .Name = "ConstituentSubCustomerId"
      .ColumnName = "CONSTITUENT_SUB_CUST_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Linked Constituent Sub Customer Id"
      .Description = "Linked Constituent Sub Customer Id"
      .IsValueType = True
      .MinValue = 0
      ' Sub customer ids are bounded to 0 through 999, the same range as the chapter sub id below.
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    s.Add(ConstituentSubCustomerIdProperty)

    '7 (LINKED_CONSTITUENT_NAME, VARCHAR, NULL)'
    Dim LinkedConstituentNameProperty As Core.StringValuePropertyInfo
    LinkedConstituentNameProperty = New Core.StringValuePropertyInfo
    With LinkedConstituentNameProperty
      .Name = "LinkedConstituentName"
      .ColumnName = "LINKED_CONSTITUENT_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Linked Constituent Name"
      .Description = "Linked Constituent Name"
      .IsValueType = True
      ' The 8000-character limit matches the varchar type reference; this name is one of the
      ' searchable properties.
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    s.Add(LinkedConstituentNameProperty)

    '8 (CHAPTER_MAST_CUST_ID, CUSTOMER_ID, NotNull),'
    Dim ChapterMasterCustomerIdProperty As Core.StringValuePropertyInfo
    ChapterMasterCustomerIdProperty = New Core.StringValuePropertyInfo
    With ChapterMasterCustomerIdProperty
      .Name = "ChapterMasterCustomerId"
      .ColumnName = "CHAPTER_MAST_CUST_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Chapter Master Customer Id"
      .Description = "Chapter Master Customer Id"
      .IsValueType = True
      ' The chapter master id uses the same runtime length, uppercase rule and zero left-padding
      ' as the constituent master id.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    s.Add(ChapterMasterCustomerIdProperty)

    '9 (CHAPTER_SUB_CUST_ID, SUB_SEQUENCE, NOTNULL),'
    Dim ChapterSubCustomerIdProperty As Core.IntegerValuePropertyInfo
    ChapterSubCustomerIdProperty = New Core.IntegerValuePropertyInfo
    With ChapterSubCustomerIdProperty
      .Name = "ChapterSubCustomerId"
      .ColumnName = "CHAPTER_SUB_CUST_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Chapter Sub Customer Id"
      .Description = "Chapter Sub Customer Id"
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    s.Add(ChapterSubCustomerIdProperty)

    '10 (ADDOPER, USER_ID, NotNull),'
    Dim AddedByProperty As Core.StringValuePropertyInfo
    AddedByProperty = New Core.StringValuePropertyInfo
    With AddedByProperty
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      ' The user id is limited to 20 characters and is required, whereas the ChangedBy counterpart
      ' below is optional.
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    s.Add(AddedByProperty)

    '11 (ADDDATE, DATETIME, NotNull),'
    Dim AddedOnProperty As Core.DateValuePropertyInfo
    AddedOnProperty = New Core.DateValuePropertyInfo
    With AddedOnProperty
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      ' Date.Today is read once, when InitializeSchema runs, not when each team is created. If the
      ' schema outlives the day it was built, the default stays at that build date.
      .DefaultValue = Date.Today.Date
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    s.Add(AddedOnProperty)

    '12 (MODOPER, USER_ID, NULL),'
    Dim ChangedByProperty As Core.StringValuePropertyInfo
    ChangedByProperty = New Core.StringValuePropertyInfo
    With ChangedByProperty
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    s.Add(ChangedByProperty)

    '13 (MODDATE, DATETIME, NULL),'
    Dim ChangedOnProperty As Core.DateValuePropertyInfo
    ChangedOnProperty = New Core.DateValuePropertyInfo
    With ChangedOnProperty
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    s.Add(ChangedOnProperty)

    '14 (CONCURRENCY_ID, CONCURRENCY_ID, NotNull),'
    Dim ConcurrencyIdProperty As Core.LongValuePropertyInfo
    ConcurrencyIdProperty = New Core.LongValuePropertyInfo
    With ConcurrencyIdProperty
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .IsRequired = True
      ' A new team starts with concurrency id 0, within the same twelve-digit range as the team
      ' id.
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    s.Add(ConcurrencyIdProperty)

    '15 (COMMENTS, COMMENTS_LONG, NULL)'
    Dim CommentsProperty As Core.StringValuePropertyInfo
    CommentsProperty = New Core.StringValuePropertyInfo
    With CommentsProperty
      .Name = "Comments"
      .ColumnName = "COMMENTS"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Comments"
      .Description = "Comments"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' No MaxLength is set for comments, unlike every other string property here.
      .TypeRef = "COMMENTS_LONG"
    End With
    s.Add(CommentsProperty)

    '16 (ACTIVE_FLAG, YES_NO, NotNull),'
    Dim ActiveFlagProperty As API.Core.BooleanValuePropertyInfo
    ActiveFlagProperty = New API.Core.BooleanValuePropertyInfo
    With ActiveFlagProperty
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Active"
      .Description = "Determines team is Active or not"
      .IsValueType = True
      ' New teams default to active.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    s.Add(ActiveFlagProperty)

    '17 (TEAM_STATUS_DATE, DATETIME, NULL),'
    Dim TeamStatusDateProperty As Core.DateValuePropertyInfo
    TeamStatusDateProperty = New Core.DateValuePropertyInfo
    With TeamStatusDateProperty
      .Name = "TeamStatusDate"
      .ColumnName = "TEAM_STATUS_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Team Status Date"
      .Description = "Team Status Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    s.Add(TeamStatusDateProperty)

    '18 (TEAM_TYPE_CODE, TEAM_TYPE, NULL),'
    Dim TeamTypeCodeProperty As API.Core.CodePropertyInfo
    TeamTypeCodeProperty = New API.Core.CodePropertyInfo
    With TeamTypeCodeProperty
      .Name = "TeamTypeCode"
      .ColumnName = "TEAM_TYPE_CODE"
      .IsValueType = True
      ' Code properties hold an AppCode rather than a plain string. The TYPE and SUBSYSTEM
      ' parameters below select which code list (TEAM_TYPE in FND) supplies valid values.
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(Core.AppCode)
      .Caption = "Team Type"
      .Description = "Team Type"
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = AccessModifiers.Public
      ' Both parameters pass False as the third argument, as does the status code below.
      .Parameters.Add(New Core.CodeParameter("TYPE", "TEAM_TYPE", False))
      .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "FND", False))
    End With
    s.Add(TeamTypeCodeProperty)

    '19 (TEAM_STATUS_CODE, TEAM_STATUS, NULL)'
    Dim TeamStatusCodeProperty As API.Core.CodePropertyInfo
    TeamStatusCodeProperty = New API.Core.CodePropertyInfo
    With TeamStatusCodeProperty
      .Name = "TeamStatusCode"
      .ColumnName = "TEAM_STATUS_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(Core.AppCode)
      .Caption = "Team Status"
      .Description = "Team Status Code"
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = AccessModifiers.Public
      ' The status lookup uses the same FND subsystem with the TEAM_STATUS type; the parameters
      ' are listed in the opposite order from the type code.
      .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "FND", False))
      .Parameters.Add(New Core.CodeParameter("Type", "TEAM_STATUS", False))
    End With
    s.Add(TeamStatusCodeProperty)

    '20 (LinkedConstituentInfo)
    Dim LinkedConstituentInfoProperty As Core.ListPropertyInfo
    LinkedConstituentInfoProperty = New Core.ListPropertyInfo
    With LinkedConstituentInfoProperty
      .Name = "LinkedConstituentInfo"
      .Type = GetType(API.CustomerInfo.ICustomer)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Linked Company"
      .Description = "Linked Constituent Info"
      .IsValueType = False
      ' Links a team to at most one customer, since MinOccurs is 0 and MaxOccurs is 1.
      .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' The link is joined on two pairs: the master id to MasterCustomerId and the sub id to
      ' SubCustomerId. Both pairs must match for a customer to be linked, and values propagate
      ' when set.
      .Relationship.Add(New Core.RelationshipPair("ConstituentMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.WhenSet))
      .Relationship.Add(New Core.RelationshipPair("ConstituentSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.WhenSet))
      ' OverlappingData marks this customer link apart from the two Composite child lists below.
      .Relationship.RelationshipType = RelationshipTypeEnum.OverlappingData
      .AccessModifier = AccessModifiers.Public
    End With
    s.Add(LinkedConstituentInfoProperty)

    '21 (EventTeamLinks)
    Dim EventTeamLinksProperty As Core.ListPropertyInfo
    EventTeamLinksProperty = New Core.ListPropertyInfo
    With EventTeamLinksProperty
      .Name = "EventTeamLinks"
      .Type = GetType(API.FundRaisingInfo.IFundRaisingEventTeamLinks)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Event Team Links"
      .Description = "Event Team Links"
      .IsValueType = False
      ' Team links are a Composite child list keyed on the team id. Through the WhenSet pair, the
      ' team id is propagated to the child rows.
      .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventTeamLinks)
      .Relationship.MinOccurs = 0
      ' MaxOccurs is 0 here and in the forecasts list, against 1 on the customer link.
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New Core.RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.WhenSet))
      .Relationship.RelationshipType = RelationshipTypeEnum.Composite
      .AccessModifier = AccessModifiers.Public
    End With
    s.Add(EventTeamLinksProperty)

    '22 EventTeamForecasts
    Dim EventTeamForecastsProperty As Core.ListPropertyInfo
    EventTeamForecastsProperty = New Core.ListPropertyInfo
    With EventTeamForecastsProperty
      .Name = "EventTeamForecasts"
      .Type = GetType(API.FundRaisingInfo.IFundRaisingEventForecasts)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Event Team Forecasts"
      .Description = "Event Team Forecasts"
      .IsValueType = False
      ' Forecasts use the same Composite relationship and team-id key as the team links, so both
      ' child lists follow the same parent id.
      .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventForecasts)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New Core.RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.WhenSet))
      .Relationship.RelationshipType = RelationshipTypeEnum.Composite
      .AccessModifier = AccessModifiers.Public
    End With
    s.Add(EventTeamForecastsProperty)

    '23 SkipSave
    Dim skipsave As Core.BooleanValuePropertyInfo
    skipsave = New Core.BooleanValuePropertyInfo
    With skipsave
      ' Skipsave is the only DataProperty in this schema without a ColumnName, so it has no table
      ' column of its own.
      .Name = "Skipsave"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Skip save"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    s.Add(skipsave)

    ' The schema is registered only after all 23 properties are in place, so nothing reads a
    ' partly built schema from Schemas.
    Schemas.Add(s)

  End Sub

#End Region

#Region "Property Descriptors"

  ''' <summary>
  ''' Shadows the base shared member and returns descriptors of the item type, not the collection,
  ''' so bound lists show team properties as columns.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    Dim t As Type
    Dim m As System.Reflection.MethodInfo

    t = App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingEventTeam))
    ' FlattenHierarchy lets a public shared PropertyDescriptors inherited by the item type be
    ' found as well as one it declares itself.
    m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If m Is Nothing Then

      ' Falls back to standard TypeDescriptor reflection over the item type when no such method
      ' exists.
      PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(t)
    Else

      ' The method is invoked as a shared member with no arguments, and its result is cast to the
      ' descriptor collection type.
      Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If

  End Function

#End Region

End Class
End Namespace
