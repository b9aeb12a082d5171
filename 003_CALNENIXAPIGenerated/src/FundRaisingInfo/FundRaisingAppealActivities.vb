' Defines a bindable, serializable collection of fund-raising appeal activity business objects
' backed by the FND_APPEAL_ACTIVITY table. InitializeClass resolves the list and item interfaces
' to concrete API types through [Global].App, and InitializeSchema builds a single schema from
' those results. The schema holds the column mappings, one code property, and the relationships to
' customer activity details and to the appeal and marketing master records. The typed members
' (Item, Add, AddNew, CreateNew, Remove) cast between the item interface and IBusinessObject and
' leave the list work to BusinessObjectCollection. Fill loads rows by key through the shared
' Filter, and PropertyDescriptors supplies item properties for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
  ''' <summary>
  ''' A collection of <see cref="CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity">FundRaisingAppealActivity</see> objects.
  ''' </summary>
  <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of FundRaisingAppealActivity objects.")> _
  Public Class FundRaisingAppealActivities
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivities

    #Region " Constructors and Initialization  "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the collection for an organization and organization unit pair, which the base
    ''' constructor receives unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection under a name and a parent business object, so it can serve as a child
    ''' list of that parent.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable pattern; it hands the stored state to the
    ''' base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The interface and concrete type fields set here are read again later, for example
    ''' _ListInterface.FullName in InitializeSchema, so they must be filled before the schema is
    ''' built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced with the default, so a name that is already set is kept.
      If Me.Name.Length = 0 Then Me.Name = "FundRaisingAppealActivities"
      Me.CALNENIXNamespace = 10
      Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivities)
      ' The concrete list and item classes come from the application's interface-to-type lookup
      ' rather than being hard-coded, so the implementation behind each interface can vary.
      Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
      Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub


#End Region


    ''' <summary>
    ''' Typed indexer that replaces the base one for callers who want the item interface instead of
    ''' IBusinessObject.
    ''' </summary>
    Public Default Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity
      Get
        ' And evaluates both comparisons, which is harmless here. With 3 items, index 2 passes,
        ' while index 3 or -1 fails and falls through to Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
        Else
          ' An out-of-range index returns Nothing instead of throwing, so callers must test the
          ' result for Nothing.
          Return Nothing
        End If
      End Get
    End Property


    ''' <summary>
    ''' Filter and load the collection for the specified FundRaisingAppealActivityId.
    ''' </summary>
    Public Overridable Overloads Sub Fill(FundRaisingAppealActivityId As System.Int64)
      ' The filter is reset before the key criterion goes in, so the load depends only on this id
      ' and not on criteria left over from an earlier fill.
      Me.Filter.Reset()
      ' Filter values are passed as strings, so the Int64 key is converted, for example 42 becomes
      ' "42".
      Me.Filter.Add("FundRaisingAppealActivityId", CStr(FundRaisingAppealActivityId))
      ' The parameterless Fill does the actual load using the filter that was just set.
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds an object to the list.
    ''' </summary>
    ''' <param name="Item">The object to add to the list.</param>
    ''' <returns>The index where the object was added in the list.</returns>
    Public Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity) As Integer
      ' The cast selects the base IBusinessObject overload, so this method does not call itself.
      MyBase.Add(CType(Item, IBusinessObject))
      ' The returned index assumes the base Add appends at the end. With 2 items before the call,
      ' Count becomes 3 and 2 is returned.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a new object to the list.
    ''' </summary>
    ''' <returns>A reference to the newly created object.</returns>
    Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity
      ' BindingList.AddNew creates an item, adds it to the list and returns it. Calling it through
      ' the BindingList(Of IBusinessObject) type binds to the base method rather than recursing
      ' into this one, and the DirectCast requires the base collection to be that BindingList
      ' type.
      Return CType(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
    End Function

    ''' <summary>
    ''' Creates a new object in the collection.
    ''' </summary>
    ''' <returns>A reference to the newly created object.</returns>
    ''' <remarks>
    ''' This method creates a new out of memory object that is NOT added to the
    ''' collection or the database. If the object is subsequently saved the object
    ''' will be added to the sub collection and the database.
    ''' </remarks>
    Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity
      ' BaseCreateNew returns Object, so the result is cast to IBusinessObject before the flag can
      ' be set.
      Dim ret As IBusinessObject = CType(MyBase.BaseCreateNew(), IBusinessObject)
      ' Marks the detached object as new, so that saving it later is handled as a new record.
      ret.IsNewObjectFlag = True
      Return CType(ret, CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
    End Function


    ''' <summary>
    ''' Removes an object from the list.
    ''' </summary>
    ''' <param name="Item">The object to be removed.</param>
    Public Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
      ' The upcast picks the base Remove overload that takes IBusinessObject.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub


    ''' <summary>
    ''' Initializes the schema for this collection. This should be called as part of the class initialization.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' The schema is filled completely here and only registered with Schemas at the end of the
      ' method.
      Dim aSchema As ISchema = New Schema
      Dim prop As ValuePropertyInfo
      ' The schema name is the full name of the list interface, which InitializeClass must already
      ' have set.
      aSchema.Name = Me._ListInterface.FullName
      aSchema.ItemCaption = "FundRaising Appeal Activity"
      ' Names the database table that this schema's column names refer to.
      aSchema.TableName = "FND_APPEAL_ACTIVITY"
      aSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' FUND_APPEAL_ACTIVITY_ID NUMBER   X  No    Primary key
      prop = New LongValuePropertyInfo
      ' Primary key: KeyPosition 1 makes it the first and only key column declared here. It is
      ' auto-numbered with the number generated up front, and read-only on update, so it cannot
      ' change once the record exists.
      With DirectCast(prop, LongValuePropertyInfo)
        .Name = "FundRaisingAppealActivityId"
        .ColumnName = "FND_APPEAL_ACTIVITY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Appeal Activity ID"
        .Description = "This value property displays the appeal activity ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1 'First key column is 1
        .MinValue = 0
        ' The allowed range is 0 to 999,999,999,999 (twelve nines), which fits easily within
        ' Int64.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "NUMERIC_ID"
      End With
      ' Properties are added to the schema in the order they are declared.
      aSchema.Add(prop)


      ' ORG_ID       VARCHAR2 8       No    Foreign key to ORGANIZATIONS
      ' ORG_UNIT_ID  VARCHAR2 8       No    Foreign key to ORGANIZATION_UNITS
      prop = New StringValuePropertyInfo
      ' OrganizationId and OrganizationUnitId are required, are limited to 8 characters, are
      ' uppercased, and are fixed after creation. They also form the first two columns of every
      ' master relationship below.
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "ORG"
      End With
      aSchema.Add(prop)

      prop = New StringValuePropertyInfo
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "ORG"
      End With
      aSchema.Add(prop)

      ' APPEAL   VARCHAR2 24     No    Foreign key to APPEALS
      prop = New StringValuePropertyInfo
      With DirectCast(prop, StringValuePropertyInfo)
        ' Appeal is the third column of the AppealInfo relationship key, so its Name must stay in
        ' step with that relationship pair.
        .Name = "Appeal"
        .ColumnName = "APPEAL"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Appeal"
        .Description = "This value property displays the appeal."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "APPEAL_CODE"
      End With
      aSchema.Add(prop)

      ' ACTIVITY_DATE DATE             No    Date user completed the activity
      prop = New DateValuePropertyInfo
      ' ActivityDate is required but, unlike the key columns, has no read-only-on-update rule, so
      ' it can be edited after creation.
      With DirectCast(prop, DateValuePropertyInfo)
        .Name = "ActivityDate"
        .ColumnName = "ACTIVITY_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Activity Date"
        .Description = "This value property displays the activity date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "datetime"
      End With
      aSchema.Add(prop)

      ' APPEAL_ACTIVITY_CODE   VARCHAR2 24   No  Type of the activity
      ' LIST_CODE    VARCHAR2 24       Yes   Code added in list
      ' KEY_CODE     VARCHAR2 24       Yes   Code added in key
      ' MARKET_CODE  VARCHAR2 24       Yes   Code added in market

      ' DESCRIPTION  VARCHAR2 255      No    Description for the activity
      prop = New StringValuePropertyInfo
      ' Description is required, unlike the optional code and campaign strings, and allows up to
      ' 255 characters.
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "LONG_DESCRIPTION"
      End With
      aSchema.Add(prop)

      ' CONTACT_COUNT NUMBER           No    Number of contacts sent
      prop = New IntegerValuePropertyInfo
      ' ContactCount is an Int32 that defaults to 0 and is limited to the range 0 to 99999
      ' inclusive.
      With DirectCast(prop, IntegerValuePropertyInfo)
        .Name = "ContactCount"
        .ColumnName = "CONTACT_COUNT"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Contact Count"
        .Description = "This value property displays the contact count."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "COUNT_SMALL"
      End With
      aSchema.Add(prop)

      ' CAMPAIGN VARCHAR2 24           Yes   Foreign key to CAMPAIGNS
      prop = New StringValuePropertyInfo
      ' Campaign has no IsRequired setting, so it may be left empty, as may Fund below.
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "Campaign"
        .ColumnName = "CAMPAIGN"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Campaign"
        .Description = "This value property displays the campaign."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "CAMPAIGN_CODE"
      End With
      aSchema.Add(prop)

      ' FUND     VARCHAR2 24           Yes   Foreign key to FUNDS
      prop = New StringValuePropertyInfo
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "Fund"
        .ColumnName = "FUND"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Fund"
        .Description = "This value property displays the fund."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "FUND_CODE"
        ' Of the properties declared in this schema, only Fund is flagged for advanced search.
        .IsAvailableforAdvancedSearch = True
      End With
      aSchema.Add(prop)

      ' ADDOPER      VARCHAR2 8       No    
      '     Operator who added the record
      ' ADDDATE      DATE             No    
      '     Date and time the record was added
      ' MODOPER      VARCHAR2 8           Yes   
      '     Operator who last updated the record
      ' MODDATE      DATE                 Yes   
      '     Date and time the record was last updated
      ' CONCURRENCY_ID NUMBER         No    
      '     The current concurrency id for the record

      prop = New StringValuePropertyInfo
      ' The four audit properties follow: who added the record, when it was added, who changed it
      ' and when. Only AddedBy is marked required.
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "USER_ID"
      End With
      aSchema.Add(prop)

      prop = New DateValuePropertyInfo
      With DirectCast(prop, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "datetime"
      End With
      aSchema.Add(prop)

      prop = New StringValuePropertyInfo
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "USER_ID"
      End With
      aSchema.Add(prop)

      prop = New DateValuePropertyInfo
      With DirectCast(prop, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This valu property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "datetime"
      End With
      aSchema.Add(prop)

      ' ConcurrencyId is kept in the range 0 to 999,999,999,999, the same range as the primary
      ' key.
      prop = New LongValuePropertyInfo
      With DirectCast(prop, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "CONCURRENCY_ID"
      End With
      aSchema.Add(prop)


      ' ListCode, KeyCode and MarketCode are optional uppercased codes of up to 24 characters.
      ' Each one is the third join column of a marketing master relationship below.
      prop = New StringValuePropertyInfo
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "ListCode"
        .ColumnName = "LIST_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "List Code"
        .Description = "This value property displays the list code."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "CODE_CODE"
      End With
      aSchema.Add(prop)

      prop = New StringValuePropertyInfo
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "KeyCode"
        .ColumnName = "KEY_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Key Code"
        .Description = "This value property displays the key code."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "CODE_CODE"
      End With
      aSchema.Add(prop)


      prop = New StringValuePropertyInfo
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "MarketCode"
        .ColumnName = "MARKET_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Market Code"
        .Description = "This value property displays the market code."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Subsystem
        .TypeRef = "CODE_CODE"
      End With
      aSchema.Add(prop)

      'Add all the code properites
      Dim code As CodePropertyInfo
      ' The appeal activity type is a code property rather than a plain string, so its value is
      ' typed as AppCode.
      code = New CodePropertyInfo
      With DirectCast(code, CodePropertyInfo)
        .Name = "AppealActivityCode"
        .ColumnName = "APPEAL_ACTIVITY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Appeal Activity"
        .Description = "This code property displays the  Appeal Activity codes."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Subsystem

        ' These two parameters give the subsystem and code type used for this property's code
        ' values.
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        .Parameters.Add(New CodeParameter("Type", "APPEAL_ACTIVITY", False))

      End With
      aSchema.Add(code)

      'The Property info for the List property
      Dim list As ListPropertyInfo
      ' Details is a detail list of customer activities, linked to this record through
      ' FundRaisingAppealActivityId.
      list = New ListPropertyInfo
      With DirectCast(list, ListPropertyInfo)
        .Name = "Details"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
        .PropertyType = PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays the details."
        .IsValueType = False

        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
          .MinOccurs = 0
          .MaxOccurs = 0
          ' This pair uses propagation flag value 4, while the master relationships below all pass
          ' 0.
          .Add(New RelationshipPair("FundRaisingAppealActivityId", "FundRaisingAppealActivityId", True, CType(4, ValuePropogationFlags)))
          .RelationshipType = RelationshipTypeEnum.Detail
        End With

        .AccessModifier = AccessModifiers.Subsystem
      End With
      aSchema.Add(list)

      'The Property info for the List property
      list = New ListPropertyInfo
      ' AppealInfo points to at most one appeal master, matched on organization, organization unit
      ' and appeal together, and is optional because MinOccurs is 0.
      With DirectCast(list, ListPropertyInfo)
        .Name = "AppealInfo"
        .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Appeal Info"
        .Description = "This list property displays the appeal information."
        .IsValueType = False

        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
          .MinOccurs = 0
          .MaxOccurs = 1
          ' The names in each pair must match Name values declared earlier in this schema, so
          ' renaming such a property means updating these pairs too.
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, ValuePropogationFlags)))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, ValuePropogationFlags)))
          .Add(New RelationshipPair("Appeal", "Appeal", True, CType(0, ValuePropogationFlags)))
          .RelationshipType = RelationshipTypeEnum.Master
        End With

        .AccessModifier = AccessModifiers.Subsystem
      End With
      aSchema.Add(list)

      ' MarketingMailMasterInfo is an optional single master matched on organization, organization
      ' unit and KeyCode.
      list = New ListPropertyInfo
      With DirectCast(list, ListPropertyInfo)
        .Name = "MarketingMailMasterInfo"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMaster)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "MarketingMailMasterInfo"
        .Description = "This list property displays the marketing mail master information."
        .IsValueType = False

        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
          .MinOccurs = 0
          .MaxOccurs = 1
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, ValuePropogationFlags)))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, ValuePropogationFlags)))
          .Add(New RelationshipPair("KeyCode", "KeyCode", True, CType(0, ValuePropogationFlags)))
          .RelationshipType = RelationshipTypeEnum.Master
        End With

        .AccessModifier = AccessModifiers.Subsystem
      End With
      aSchema.Add(list)

      'The Property info for the List property
      list = New ListPropertyInfo
      With DirectCast(list, ListPropertyInfo)
        .Name = "MarketingMarketMasterInfo"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Marketing Market Master Info"
        .Description = "This list property displays information about the Marketing Market Master."
        .IsValueType = False

        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMasters)
          .MinOccurs = 0
          .MaxOccurs = 1
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, ValuePropogationFlags)))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, ValuePropogationFlags)))
          ' MarketingMarketMasterInfo is matched on MarketCode in the same three-column way as the
          ' other marketing masters.
          .Add(New RelationshipPair("MarketCode", "MarketCode", True, CType(0, ValuePropogationFlags)))
          .RelationshipType = RelationshipTypeEnum.Master
        End With

        .AccessModifier = AccessModifiers.Subsystem
      End With
      aSchema.Add(list)

      'The Property info for the List property
      list = New ListPropertyInfo
      With DirectCast(list, ListPropertyInfo)
        .Name = "MarketingListMasterInfo"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListMaster)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Marketing List Master Info"
        .Description = "This list property displays information about the Marketing List Master."
        .IsValueType = False

        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMasters)
          .MinOccurs = 0
          .MaxOccurs = 1
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CType(0, ValuePropogationFlags)))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CType(0, ValuePropogationFlags)))
          ' MarketingListMasterInfo follows the same pattern and joins on ListCode.
          .Add(New RelationshipPair("ListCode", "ListCode", True, CType(0, ValuePropogationFlags)))
          .RelationshipType = RelationshipTypeEnum.Master
        End With

        .AccessModifier = AccessModifiers.Subsystem
      End With
      aSchema.Add(list)


      ' Registers the finished schema, now holding all value, code and list properties, with the
      ' collection.
      Me.Schemas.Add(aSchema)

    End Sub

    ''' <summary>
    ''' Shared, so it can be called without an instance to get the item properties for binding.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim memberInfo As System.Reflection.MethodInfo
      Dim classType As Type

      ' Uses the same interface-to-type lookup as InitializeClass, so it describes the concrete
      ' item class.
      classType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity))
      ' Searches for a public static method named PropertyDescriptors, including static members
      ' inherited from base classes because of FlattenHierarchy.
      memberInfo = classType.GetMethod _
                              ("PropertyDescriptors", _
                               System.Reflection.BindingFlags.FlattenHierarchy _
                             Or System.Reflection.BindingFlags.Static _
                             Or System.Reflection.BindingFlags.Public _
                              )

      ' When the item class has no such method, standard TypeDescriptor reflection over the class
      ' is used instead.
      If memberInfo Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(classType)
      Else
        ' Invokes the static method with no instance and no arguments, then casts the result to
        ' PropertyDescriptorCollection.
        Return DirectCast(memberInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function


  End Class
End Namespace
