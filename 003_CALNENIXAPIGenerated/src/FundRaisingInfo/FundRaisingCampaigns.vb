' Defines a bindable, serializable collection of fund-raising campaign business objects, together
' with the schema that maps each campaign to the FND_CAMPAIGN table and links it to related lists.
' Constructors only forward to the base collection. InitializeClass fixes the collection's name,
' namespace, and list and item types, resolving concrete types from interfaces through Global.App.
' InitializeSchema reads the list interface set there, then builds and registers one schema of
' value, code and list properties. Callers load rows with Fill, which places organization, unit
' and campaign criteria in the shared Filter before the base Fill runs, and edit the list through
' typed wrappers; a shared method reports the item type's bindable properties without an instance.
Namespace FundRaisingInfo
  ''' <summary>
  ''' Serializable lets the runtime formatter persist the collection, and it rebuilds it through the
  ''' (info, context) constructor below. Bindable, ListBindable and Description are component-model
  ''' attributes read by designers and binding code, so the Description text is what tooling shows
  ''' for this type.
  ''' </summary>
  <Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of FundRaisingCampaign objects."), System.ComponentModel.ListBindable(True)> _
Public Class FundRaisingCampaigns
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns

#Region "Constructors"
  ''' <summary>
  ''' Forwards to the base with no arguments. Naming is left to InitializeClass, whose fallback sets
  ''' the name to "FundRaisingCampaigns" if it is still empty.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization and unit identifiers straight to the base constructor. This class
  ''' neither stores nor checks them itself.
  ''' </summary>
  Public Sub New(ByVal OrgId as String, ByVal OrgUnitId as String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' A non-empty Name given here is kept, because InitializeClass only assigns its default when
  ''' Name.Length is 0. ParentObject is handed to the base unchanged.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Keep this exact signature. The formatter looks for a constructor taking SerializationInfo and
  ''' StreamingContext when the base type handles its own serialization, so removing or changing it
  ''' breaks deserializing a saved collection.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region 'Constructors

#Region "Standard Overridable Methods"

  ''' <summary>
  ''' Sets the identity the base collection uses for list and item handling. Members later in this
  ''' class depend on it: InitializeSchema reads _ListInterface, and the typed Item, AddNew and
  ''' CreateNew wrappers cast to the item interface chosen here.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Fallback only. A collection constructed with the name "Pledges" keeps that name, while one
    ' constructed with no name, or with an empty one, becomes "FundRaisingCampaigns".
    If Me.Name.Length = 0 Then Me.Name = "FundRaisingCampaigns"
    CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
    Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
    ' _ListType is derived from _ListInterface, so the assignment on the line above must come
    ' first. Otherwise the lookup would receive Nothing instead of the collection interface.
    Me._ListType = Global.App.GetAPITypeForInterface(_ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
    ' The resolved item type is what new and loaded items are expected to be. DirectCast calls
    ' elsewhere in this class throw InvalidCastException at run time if it does not implement
    ' IFundRaisingCampaign.
    Me._ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region 'Standard Overridable Methods

#Region "FundRaisingCampaigns Methods"

  ''' <summary>   
  ''' Get the object at the provided Index in the collection.
  ''' </summary>
  Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    Get
      ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0, 1
      ' and 2 are returned, while -1 or 3 give Nothing. Callers must therefore test the result
      ' rather than rely on an exception. Both comparisons are always evaluated because the
      ' operator is And, not AndAlso.
      If nIndex >= 0 And nIndex < Items.Count Then
        ' Reads through the base indexer and narrows the stored IBusinessObject to the campaign
        ' interface. DirectCast throws if an item of another type was put in the list.
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Populates a collection of FundRaisingCampaign objects based on the specified criteria.
  ''' </summary>
  ''' <param name="OrganizationId">Enter the organization ID by which to filter.</param>
  ''' <param name="OrganizationUnitId">Enter the organization unit ID by which to filter.</param>
  ''' <param name="Campaign">Enter the campaign ID by which to filter.</param>
  Public Overridable Overloads Sub Fill( _
    ByVal OrganizationId as String, _
    ByVal OrganizationUnitId as String, _
    ByVal Campaign as String)

    ' The filter is reset before the three keys are added, and the parameterless Fill runs only
    ' after all three are in place. This way the inherited load sees the criteria built by this
    ' call.
    Me.Filter.Reset
    ' The filter keys match the Name values of the three properties given KeyPosition 1, 2 and 3
    ' in InitializeSchema. That lets the criteria line up with the composite key columns ORG_ID,
    ' ORG_UNIT_ID and CAMPAIGN.
    Me.Filter.Add("OrganizationId", OrganizationId)
    Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Me.Filter.Add("Campaign", Campaign)
    ' Calls the inherited parameterless Fill, which uses the Filter just built. This overload adds
    ' nothing beyond choosing the criteria.
    Fill()

  End Sub

  ''' <summary>
  ''' Adds an existing FundRaisingCampaign object to the collection.
  ''' </summary>
  ''' <param name="Item">A variable referencing a FundRaisingCampaign object.</param>
  ''' <returns>Count-1, the position of the newly added item.</returns>
  Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)  As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns.Add
    ' Delegates storage to the base Add. The return value is computed afterwards from the new
    ' Count.
    Call MyBase.Add(Item)
    ' Reports the item's position as the last index. For example, a list of two items grows to
    ' three, so this returns 2. The result is the new item's index only while the base Add appends
    ' to the end.
    Return Me.Count-1
  End Function

  ''' <summary>
  ''' Adds a new FundRaisingCampaign object to the collection.
  ''' </summary>
  Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ' Me is viewed as BindingList(Of IBusinessObject) so that the list's own AddNew runs. Because
    ' this method Shadows AddNew, calling AddNew() unqualified here would call itself and recurse
    ' without end. BindingList.AddNew creates the item, adds it to the list and returns it; the
    ' result is then narrowed to the campaign interface, and the outer DirectCast throws if it is
    ' not one.
    Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
  End Function

  ''' <summary>
  ''' Creates a new FundRaisingCampaign object that is not added to the Collection.
  ''' </summary>
  ''' <remarks>
  ''' A new FundRaisingCampaign is created and it's IsNewObjectFlag has been set to TRUE.
  ''' </remarks>
  Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ' BaseCreateNew produces an object that, unlike AddNew's, is not placed in this collection.
    ' The caller decides whether to Add it later.
    Dim obj as CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
    ' The flag is set explicitly on every object returned here, so code that checks
    ' IsNewObjectFlag treats it as a record not yet stored.
    obj.IsNewObjectFlag = true
    ' The narrowing cast throws InvalidCastException if BaseCreateNew returned something that is
    ' not a campaign.
    Return DirectCast(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
  End Function

  ''' <summary>
  ''' Removes a FundRaisingCampaign from the Collection.
  ''' </summary>
  ''' <param name="Item">Enter a variable referencing the FundRaisingCampaign to be removed.</param>
  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns.Remove
    ' Hands the item to the base Remove unchanged. How a missing item is handled is decided there,
    ' not in this wrapper.
    Call MyBase.Remove(Item)
  End Sub

#End Region 'FundRaisingCampaigns Methods

#Region "FundRaisingCampaigns Schema Information"

  ''' <summary>
  ''' Builds the one schema this collection registers. It lists value properties mapped to
  ''' FND_CAMPAIGN columns, code properties that draw their values from code lists, and list
  ''' properties that relate a campaign to other collections by matching property values. It reads
  ''' _ListInterface, so InitializeClass must already have run; otherwise the FullName access on the
  ''' next lines fails with a null reference.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim sch As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

    ' The schema is named by the list interface's full type name, which ties it to
    ' IFundRaisingCampaigns rather than to the resolved concrete type.
    sch.Name = Me._ListInterface.FullName
    sch.ItemCaption = "FundRaising Campaign"
    sch.TableName = "FND_CAMPAIGN"
    ' Table marks FND_CAMPAIGN as a plain table object for the data layer, as opposed to the other
    ' DatabaseObjectTypeEnum values.
    sch.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

    Dim pi_OrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_OrganizationId
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      ' Key properties become read-only on update. Once a campaign exists, its organization, unit
      ' and campaign code cannot be changed through an edit, but they can still be set while the
      ' record is new.
      .IsReadOnly.OnUpdate = True
      ' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and Campaign form the
      ' composite key, in that order. Fill filters on the same three names.
      .KeyPosition = 1
      ' Limits the organization ID to 8 characters, the same as the unit ID below. Both share the
      ' TypeRef "ORG".
      .MaxLength = 8
      ' Values are upper-cased, so "abc" and "ABC" are held as the same organization ID.
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    sch.Add(pi_OrganizationId)

    Dim pi_OrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_OrganizationUnitId
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2
      .MaxLength = 8
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    sch.Add(pi_OrganizationUnitId)

    Dim pi_Campaign As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_Campaign
      .Name = "Campaign"
      .ColumnName = "CAMPAIGN"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Campaign"
      .Description = "This value property displays the campaign."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' The campaign code is the third and last key part. It is also the value that ParentCampaign
      ' and the related lists match against.
      .KeyPosition = 3
      .MaxLength = 24
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      ' The expression allows 1 to 24 word characters, the same bound as MaxLength. "SPRING_GALA"
      ' passes, while "SPRING GALA" fails on the space and an empty value fails the one-character
      ' minimum. Because of the ToUpper rule, letters end up upper-case.
      .ValidationExpression = "^([\w]{1,24})$"
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CAMPAIGN_CODE"
    End With
    sch.Add(pi_Campaign)

    Dim pi_Description As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_Description
      .Name = "Description"
      .ColumnName = "DESCRIPTION"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Description"
      .Description = "This value property displays the description."
      .IsValueType = True
      ' Description is required and limited to 50 characters, but unlike the key fields it is not
      ' read-only on update and gets no capitalization rule.
      .IsRequired = True
      .MaxLength = 50
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    sch.Add(pi_Description)

    ' ActiveFlag sets no DefaultValue, unlike DateRestrictedFlag below, which defaults to False.
    ' Its initial value therefore comes from wherever defaults are applied for unset properties.
    Dim pi_ActiveFlag as New CALNENIX.API.Core.BooleanValuePropertyInfo
    With pi_ActiveFlag
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Active"
      .Description = "This value property allows for the setting of the Active flag."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    sch.Add(pi_ActiveFlag)

    Dim pi_DateRestrictedFlag as New CALNENIX.API.Core.BooleanValuePropertyInfo
    With pi_DateRestrictedFlag
      .Name = "DateRestrictedFlag"
      .ColumnName = "DATE_RESTRICTED_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Restricted"
      .Description = "This value property allows for the setting of the Date Restricted flag."
      .IsValueType = True
      ' The restriction flag starts False. BeginDate and EndDate are separate properties, and no
      ' rule here links them to this flag.
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    sch.Add(pi_DateRestrictedFlag)

    Dim pi_BeginDate as New CALNENIX.API.Core.DateValuePropertyInfo
    With pi_BeginDate
      .Name = "BeginDate"
      .ColumnName = "BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Begin Date"
      .Description = "This value property displays the begin date."
      .IsValueType = True
      ' Date.Today is read once, when this schema is built. The stored default is the date of that
      ' moment, not the date each new campaign is created.
      .DefaultValue = Date.Today
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    sch.Add(pi_BeginDate)

    Dim pi_EndDate as New CALNENIX.API.Core.DateValuePropertyInfo
    With pi_EndDate
      .Name = "EndDate"
      .ColumnName = "END_DATE"
      ' EndDate has no default and no required rule, so a campaign can have a begin date with no
      ' end date.
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "End Date"
      .Description = "This value property displays the end date."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    sch.Add(pi_EndDate)

    Dim pi_GoalAmount as New CALNENIX.API.Core.DecimalValuePropertyInfo
    With pi_GoalAmount
      .Name = "GoalAmount"
      .ColumnName = "GOAL_AMOUNT"
      .Type = GetType(Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Goal Amount"
      .Description = "This value property displays the goal amount."
      .IsValueType = True
      ' GoalAmount is required and defaults to 0, so a new campaign passes the required check
      ' without a goal being entered.
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      ' The range is 0 through 9999999999999.99. That is 13 whole digits and 2 decimal places, 15
      ' digits in all, and negative goals are outside it.
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    sch.Add(pi_GoalAmount)

    ' ParentCampaign shares the Campaign code's TypeRef, 24-character length and upper-casing, but
    ' it is optional and has no validation expression. The parent and child relationships below
    ' match it against Campaign.
    Dim pi_ParentCampaign As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_ParentCampaign
      .Name = "ParentCampaign"
      .ColumnName = "PARENT_CAMPAIGN"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Parent Campaign"
      .Description = "This value property displays the parent campaign."
      .IsValueType = True
      .MaxLength = 24
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CAMPAIGN_CODE"
    End With
    sch.Add(pi_ParentCampaign)

    ' AddedBy and ChangedBy are 20-character upper-cased user IDs stored in the ADDOPER and
    ' MODOPER columns. Only AddedBy is marked required.
    Dim pi_AddedBy as New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_AddedBy
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    sch.Add(pi_AddedBy)

    ' AddedOn and ChangedOn map to the ADDDATE and MODDATE columns and set no default value here.
    Dim pi_AddedOn as New CALNENIX.API.Core.DateValuePropertyInfo
    With pi_AddedOn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was created."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    sch.Add(pi_AddedOn)

    Dim pi_ChangedBy as New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_ChangedBy
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    sch.Add(pi_ChangedBy)

    Dim pi_ChangedOn as New CALNENIX.API.Core.DateValuePropertyInfo
    With pi_ChangedOn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    sch.Add(pi_ChangedOn)

    ' ConcurrencyId is a Long limited to 0 through 999999999999, which is twelve digits. It has no
    ' default set in this schema.
    Dim pi_ConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
    With pi_ConcurrencyId
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    sch.Add(pi_ConcurrencyId)

    Dim pi_InTributeToDescription As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_InTributeToDescription
      .Name = "InTributeToDescription"
      .ColumnName = "IN_TRIBUTE_TO_DESCR"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "In Tribute To Description"
      .Description = "This value property displays a description of the campaign set up in tribute to a person, company, etc."
      .IsValueType = True
      .MaxLength = 255
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "LONG_DESCRIPTION"
    End With
    sch.Add(pi_InTributeToDescription)

    Dim pi_InTributeToMasterCustomer As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_InTributeToMasterCustomer
      .Name = "InTributeToMasterCustomer"
      .ColumnName = "IN_TRIBUTE_TO_MAST_CUST"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "In Tribute To"
      .Description = "This value property displays the master customer ID of the person, company, etc to which the campaign is in tribute of."
      .IsValueType = True
      ' The maximum length is read from the runtime parameter CustomerIDLength when the schema is
      ' built. CInt throws if that value cannot be converted to an Integer. The tribute primary
      ' contact's master ID below uses the same parameter, so both stay the same width.
      .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      ' Left padding with the character '0' and an empty prefix is declared for this ID. Any
      ' padding a shorter value receives goes before its digits.
      .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    sch.Add(pi_InTributeToMasterCustomer)

    Dim pi_InTributeToSubCustomer As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With pi_InTributeToSubCustomer
      .Name = "InTributeToSubCustomer"
      .ColumnName = "IN_TRIBUTE_TO_SUB_CUST"
      .Type = GetType(Integer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "In Tribute To"
      .Description = "This value property displays the sub customer ID of the person, company, etc to which the campaign is in tribute of."
      .IsValueType = True
      ' The in-tribute sub-customer is required and defaults to 0, so a campaign with no tribute
      ' still holds a valid value.
      .IsRequired = True
      .DefaultValue = 0
      ' This sub-customer accepts -999 through 999, while the tribute contact's sub-customer below
      ' accepts only 0 through 999.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    sch.Add(pi_InTributeToSubCustomer)

    Dim pi_TributePrimaryContactMasterCustomer As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi_TributePrimaryContactMasterCustomer
      .Name = "TributePrimaryContactMasterCustomer"
      .ColumnName = "TRIBUTE_PRIMARY_CONT_MAST_CUST"
      .Type = GetType(String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Tribute Primary Contact"
      .Description = "This value property displays the master customer ID of the person who is the primary contact for the campaign."
      .IsValueType = True
      .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
      .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    sch.Add(pi_TributePrimaryContactMasterCustomer)

    Dim pi_TributePrimaryContactSubCustomer As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With pi_TributePrimaryContactSubCustomer
      .Name = "TributePrimaryContactSubCustomer"
      .ColumnName = "TRIBUTE_PRIMARY_CONT_SUB_CUST"
      .Type = GetType(Integer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Tribute Primary Contact"
      .Description = "This value property displays the sub customer ID of the person who is the primary contact for the campaign."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      ' The range starts at 0 here, unlike the -999 lower bound on InTributeToSubCustomer. A
      ' negative sub-customer is accepted for the in-tribute party but not for the primary
      ' contact.
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    sch.Add(pi_TributePrimaryContactSubCustomer)

    Dim pi_TributePrimaryContactAddressId As New CALNENIX.API.Core.LongValuePropertyInfo
    With pi_TributePrimaryContactAddressId
      .Name = "TributePrimaryContactAddressId"
      .ColumnName = "TRIBUTE_PRIMARY_CONT_ADDRESS_ID"
      .Type = GetType(Long)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Tribute Primary Contact Address Id"
      .Description = "This value property displays the address ID of the tribute campaign's primary contact."
      .IsValueType = True
      ' Only an upper bound of 999999999999 is set. No MinValue or default is declared for the
      ' address ID.
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    sch.Add(pi_TributePrimaryContactAddressId)

    ' Code properties take their Type from a code-list class and pass name and value pairs in
    ' Parameters. Here AppCode is given Subsystem "FND" and Type "CAMPAIGN_CLASS". Campaign class
    ' is the only required code property, and it and RecognitionStructure are the only two marked
    ' for advanced search.
    Dim pi_CampaignClassCode As New CALNENIX.API.Core.CodePropertyInfo
    With pi_CampaignClassCode
      .Name = "CampaignClassCode"
      .ColumnName = "CAMPAIGN_CLASS_CODE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Campaign Class"
      .Description = "This code property displays the Campaign Class code."
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem","FND",False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","CAMPAIGN_CLASS",False))
    End With
    sch.Add(pi_CampaignClassCode)

    Dim pi_RecognitionStructure As New CALNENIX.API.Core.CodePropertyInfo
    With pi_RecognitionStructure
      .Name = "RecognitionStructure"
      .ColumnName = "RECOGNITION_STRUCTURE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      ' RecognitionStructure uses its own code-list type, not AppCode, and is parameterized by
      ' organization columns instead of a subsystem and type.
      .Type = GetType(CALNENIX.API.Core.FndRecognitionStructure)
      .Caption = "Recognition Structure"
      .Description = "This code property displays the Recognition Structure."
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      ' Both parameters repeat a column name as name and value, and they pass True where every
      ' other code parameter here passes False.
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID","ORG_ID", True))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID","ORG_UNIT_ID", True))
    End With
    sch.Add(pi_RecognitionStructure)

    Dim pi_TributeTypeCode As New CALNENIX.API.Core.CodePropertyInfo
    With pi_TributeTypeCode
      .Name = "TributeTypeCode"
      .ColumnName = "TRIBUTE_TYPE_CODE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Tribute Type"
      .Description = "This code property displays the Tribute Type Code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      ' TributeTypeCode draws on FND's TRIBUTE_TYPE list. The address-type and salutation codes
      ' below use the CUS subsystem instead.
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem","FND",False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","TRIBUTE_TYPE",False))
    End With
    sch.Add(pi_TributeTypeCode)

    Dim pi_TributePrimaryContactAddressTypeCode As New CALNENIX.API.Core.CodePropertyInfo
    With pi_TributePrimaryContactAddressTypeCode
      .Name = "TributePrimaryContactAddressTypeCode"
      .ColumnName = "TRIBUTE_PRIMARY_CONT_ADDRESS_TYPE_CODE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Tribute Primary Contact Address Type"
      .Description = "This code property displays the Tribute Primary Contact Address Type Code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem","CUS",False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","ADDRESS_TYPE",False))
    End With
    sch.Add(pi_TributePrimaryContactAddressTypeCode)

    Dim pi_DefaultSoftAckLetterId As New CALNENIX.API.Core.CodePropertyInfo
    With pi_DefaultSoftAckLetterId
      ' The Name set here, "DefaultSoftCreditAckStandardLetterId", is what identifies this
      ' property; the local variable's shorter name has no effect.
      .Name = "DefaultSoftCreditAckStandardLetterId"
      .ColumnName = "DEFAULT_SOFT_CREDIT_ACK_STANDARD_LETTER_ID"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      .Type = GetType(CALNENIX.API.Core.FNDStandardLetterList)
      .Caption = "Default Soft Credit Standard Letter"
      .Description = "This code property displays the default thank-you soft credit standard letter code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      ' Both default letter properties share the FNDStandardLetterList type and differ only in
      ' SoftCreditFlag: "Y" here and "N" for the hard-credit letter below.
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SoftCreditFlag","Y",False))
    End With
    sch.Add(pi_DefaultSoftAckLetterId)

    Dim pi_DefaultHardAckLetterId As New CALNENIX.API.Core.CodePropertyInfo
    With pi_DefaultHardAckLetterId
      .Name = "DefaultHardCreditAckStandardLetterId"
      .ColumnName = "DEFAULT_HARD_CREDIT_ACK_STANDARD_LETTER_ID"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      .Type = GetType(CALNENIX.API.Core.FNDStandardLetterList)
      .Caption = "Default Hard Credit Standard Letter"
      .Description = "This code property displays the default thank-you hard credit standard letter code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SoftCreditFlag","N",False))
    End With
    sch.Add(pi_DefaultHardAckLetterId)

    Dim pi_DefaultSalutationCode As New CALNENIX.API.Core.CodePropertyInfo
    With pi_DefaultSalutationCode
      .Name = "DefaultSalutationCode"
      .ColumnName = "DEFAULT_SALUTATION_CODE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Default Salutation"
      .Description = "This code property displays the default salutation type code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem","CUS",False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","CUS_SALUTATION",False))
    End With
    sch.Add(pi_DefaultSalutationCode)

    Dim pi_DefaultAckLetterSignorCode As New CALNENIX.API.Core.CodePropertyInfo
    With pi_DefaultAckLetterSignorCode
      .Name = "DefaultAckLetterSignorCode"
      .ColumnName = "DEFAULT_ACK_LETTER_SIGNOR_CODE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeRef
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Default Signor"
      .Description = "This code property displays the default letter signor code."
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      ' The signor code comes from FND's ACK_LETTER_SIGNOR list and, like the letter and
      ' salutation defaults, is optional.
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem","FND",False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","ACK_LETTER_SIGNOR",False))
    End With
    sch.Add(pi_DefaultAckLetterSignorCode)

    ' This list relates a campaign to other campaigns in the same organization and unit whose
    ' ParentCampaign equals its Campaign. For example, a campaign "GALA" in ORG1/UNIT1 lists
    ' "GALA_VIP" when that record is in ORG1/UNIT1 with ParentCampaign "GALA". The Caption is left
    ' empty, as on several other lists here.
    Dim pi_FundRaisingCampaigns As New CALNENIX.API.Core.ListPropertyInfo
    With pi_FundRaisingCampaigns
      .Name = "FundRaisingCampaigns"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the fundraising campaigns."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Each RelationshipPair names a property on this campaign and the matching property on the
      ' target. The last argument is a ValuePropogationFlags value cast from an integer. The pairs
      ' of this list and of Appeals, recognitions, planned givings, proposals, mail masters and
      ' the three customer lookups pass 4, while Products, OrderLines and the parent and
      ' recognition-structure lookups pass 0.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      ' Campaign on this side is matched to ParentCampaign on the target. ParentCampaignInfo below
      ' reverses the pairing to find a campaign's parent.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "ParentCampaign", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParentPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_FundRaisingCampaigns)

    Dim pi_Appeals As New CALNENIX.API.Core.ListPropertyInfo
    With pi_Appeals
      .Name = "Appeals"
      ' Appeals match on all three key values, Campaign to Campaign. Its relationship type is
      ' PeerPeer, while recognitions, planned givings, proposals and mail masters use
      ' ChildParentPeer.
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Appeals"
      .Description = "This list property displays the appeal links."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_Appeals)

    ' Customer recognitions, planned givings, proposals and marketing mail masters all use the
    ' same three key pairs, ChildParentPeer and flag value 4. They differ only in the target
    ' interface and description.
    Dim pi_CustomerRecognitions As New CALNENIX.API.Core.ListPropertyInfo
    With pi_CustomerRecognitions
      .Name = "CustomerRecognitions"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays any customer recognitions."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParentPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_CustomerRecognitions)

    Dim pi_PlannedGivings As New CALNENIX.API.Core.ListPropertyInfo
    With pi_PlannedGivings
      .Name = "PlannedGivings"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the planned givings."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParentPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_PlannedGivings)

    Dim pi_Proposals As New CALNENIX.API.Core.ListPropertyInfo
    With pi_Proposals
      .Name = "Proposals"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the proposals."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParentPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_Proposals)

    ' The target comes from the MarketingInfo namespace, not FundRaisingInfo, but it is keyed by
    ' the same organization, unit and campaign values.
    Dim pi_MarketingMailMasters As New CALNENIX.API.Core.ListPropertyInfo
    With pi_MarketingMailMasters
      .Name = "MarketingMailMasters"
      .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the marketing mail masters."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildParentPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_MarketingMailMasters)

    ' Products and OrderLines match on the same three keys but pass flag value 0 and use PeerPeer.
    ' Their targets lie outside FundRaisingInfo.
    Dim pi_Products As New CALNENIX.API.Core.ListPropertyInfo
    With pi_Products
      .Name = "Products"
      .Type = GetType(CALNENIX.API.ProductInfo.IProducts)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the products."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_Products)

    Dim pi_OrderLines As New CALNENIX.API.Core.ListPropertyInfo
    With pi_OrderLines
      .Name = "OrderLines"
      .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Order Lines"
      .Description = "This list property displays the order lines."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_OrderLines)

    ' Unlike the lists above, Type is the single-item interface while the target collection is
    ' IFundRaisingCampaigns, and MaxOccurs is 1 instead of 0. In the earlier example, "GALA_VIP"
    ' has ParentCampaign "GALA", so this lookup matches the campaign whose Campaign is "GALA" in
    ' the same organization and unit.
    Dim pi_ParentCampaignInfo As New CALNENIX.API.Core.ListPropertyInfo
    With pi_ParentCampaignInfo
      .Name = "ParentCampaignInfo"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Parent Campaign Info"
      .Description = "This list property displays the parent campaign information."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      ' The pairing runs opposite to the FundRaisingCampaigns list: this campaign's ParentCampaign
      ' is matched to the target's Campaign.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ParentCampaign", "Campaign", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_ParentCampaignInfo)

    ' The recognition structure lookup is keyed by organization, unit and the RecognitionStructure
    ' code property, with at most one match declared.
    Dim pi_RecognitionStructureInfo As New CALNENIX.API.Core.ListPropertyInfo
    With pi_RecognitionStructureInfo
      .Name = "RecognitionStructureInfo"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Recognition Structure"
      .Description = "This list property displays the recognition structure information."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      ' Pairs the RecognitionStructure code property with the target's RecognitionStructure under
      ' the same name. That code property is the only link from a campaign to this target.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecognitionStructure", "RecognitionStructure", True, CType(0, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_RecognitionStructureInfo)

    ' The customer lookups match on the master and sub customer IDs only, not on the campaign
    ' keys. This one uses the in-tribute pair and declares at most one customer.
    Dim pi_InTributeToCustomerInfo As New CALNENIX.API.Core.ListPropertyInfo
    With pi_InTributeToCustomerInfo
      .Name = "InTributeToCustomerInfo"
      .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "In Tribute To Customer"
      .Description = "This list property displays the customer information of the customer to whom the campaign is in tribute of."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' The in-tribute master ID pairs with MasterCustomerId and the sub ID with SubCustomerId.
      ' Both use flag value 4, as does the primary-contact lookup below.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("InTributeToMasterCustomer", "MasterCustomerId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("InTributeToSubCustomer", "SubCustomerId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_InTributeToCustomerInfo)

    ' This uses the same ICustomer target as InTributeToCustomerInfo, but is driven by the primary
    ' contact's master and sub IDs instead.
    Dim pi_TributePrimaryContactCustomerInfo As New CALNENIX.API.Core.ListPropertyInfo
    With pi_TributePrimaryContactCustomerInfo
      .Name = "TributePrimaryContactCustomerInfo"
      .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Tribute Primary Contact Customer"
      .Description = "This list property displays the contact information of the customer who is the primary contact for the campaign."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactMasterCustomer", "MasterCustomerId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactSubCustomer", "SubCustomerId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_TributePrimaryContactCustomerInfo)

    ' The address lookup adds two pairs to the contact's customer IDs.
    ' TributePrimaryContactAddressId matches CustomerAddressId, and the code property
    ' TributePrimaryContactAddressTypeCode matches AddressTypeCode, so all four values take part
    ' in finding the one address.
    Dim pi_TributePrimaryContactAddressInfo As New CALNENIX.API.Core.ListPropertyInfo
    With pi_TributePrimaryContactAddressInfo
      .Name = "TributePrimaryContactAddressInfo"
      .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Tribute Primary Contact Address"
      .Description = "This list property displays the address information of the customer who is the primary contact for the campaign."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactMasterCustomer", "MasterCustomerId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactSubCustomer", "SubCustomerId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactAddressId", "CustomerAddressId", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactAddressTypeCode", "AddressTypeCode", True, CType(4, CALNENIX.Enumerations.ValuePropogationFlags)))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PeerPeer
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    sch.Add(pi_TributePrimaryContactAddressInfo)

    ' The schema is registered only after every property info has been added. Anything reading
    ' Schemas sees the complete set, and a schema left unregistered here would not be visible to
    ' the collection.
    Schemas.Add(sch)

  End Sub

#End Region 'FundRaisingCampaigns Schema Information

#Region "Static PropertyDescriptor methods"

  ''' <summary>
  ''' Generic PropertyDescriptor retrieval method, delegates to real type
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' Shared so binding code can ask for properties without an instance. The type inspected is the
    ' resolved campaign item type, not this collection's own type.
    Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign))
    ' Looks for a public static method named PropertyDescriptors on the item type.
    ' FlattenHierarchy lets a static one declared on a base class of that type be found too.
    Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If m Is Nothing Then
      ' When no such method exists, falls back to the standard TypeDescriptor properties of the
      ' item type.
      Return System.ComponentModel.TypeDescriptor.GetProperties(t)
    Else
      ' Invokes the static method with no instance and no arguments. The result is narrowed to
      ' PropertyDescriptorCollection, which throws InvalidCastException if the method returns some
      ' other type.
      Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

#End Region 'Static PropertyDescriptor methods
End Class

End Namespace
