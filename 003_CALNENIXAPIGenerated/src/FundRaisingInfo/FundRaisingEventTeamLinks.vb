' Holds a typed, bindable list of fund-raising event team link records and describes how those
' records map to the FND_EVENT_TEAM_LINK table and to related lists. InitializeClass maps the list
' and item interfaces to concrete types through App.GetAPITypeForInterface. InitializeSchema then
' uses the list interface's full name to build one schema of columns, keys, ranges and relations,
' and registers it in Schemas. Fill with a detail id and a team id replaces the filter with
' exactly those two key values and runs the base fill. Item, AddNew and CreateNew cast what the
' base class hands back to the item interface. PropertyDescriptors lets data-binding code get the
' item's properties without having an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.Reflection

Namespace FundRaisingInfo

   ''' <summary>
   ''' A collection of <see cref="CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink">IFundRaisingEventTeamLink</see> objects.  Allows easier fetching and saving of objects.
   ''' </summary>
   <Serializable(), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Description("A collection of Fund Raising Event Team Link objects")> _
   Public Class FundRaisingEventTeamLinks
      Inherits BusinessObjectCollection
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks

#Region " Business Methods "

      ''' <summary>
      ''' Passes straight to the base constructor. Nothing here sets the name, the namespace or the
      ''' list and item types; InitializeClass assigns them.
      ''' </summary>
      Public Sub New()
         MyBase.New()
      End Sub

#End Region  ' Business Methods

#Region " Object Factory Methods "

      ''' <summary>
      ''' Builds the collection for an organization and organization unit pair, which is handed to
      ''' the base unchanged. OrgUnitId has no ByVal keyword, but Visual Basic passes it by value
      ''' anyway, so both ids behave the same.
      ''' </summary>
      Public Sub New(ByVal OrgId As String, OrgUnitId As String)
         MyBase.New(OrgId, OrgUnitId)
      End Sub

      ''' <summary>
      ''' Builds the collection as a named child of a parent business object. If the name ends up
      ''' non-empty, InitializeClass keeps it rather than replacing it with the default.
      ''' </summary>
      Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
         MyBase.New(Name, ParentObject)
      End Sub

      ''' <summary>
      ''' This is the constructor signature the runtime serializer calls to restore an ISerializable
      ''' object. This class declares no fields of its own, so it only forwards Info and Context to
      ''' the base class.
      ''' </summary>
      Public Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
         MyBase.New(Info, Context)
      End Sub

      ''' <summary>
      ''' Sets up the identity of the collection: a default name, the namespace enum, and the
      ''' interface and concrete types for the list and its items. InitializeSchema reads
      ''' _ListInterface, so this setup must run before the schema is built.
      ''' </summary>
      Protected Overrides Sub InitializeClass()
         ' A default name is used only when Name is empty. For example, a collection built as
         ' "TeamLinks" under a parent keeps that name, while one whose Name is "" becomes
         ' "FundRaisingEventTeamLinks".
         If Me.Name.Length = 0 Then Name = "FundRaisingEventTeamLinks"
         Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo

         ' Each interface is stored next to the concrete type that App.GetAPITypeForInterface maps
         ' it to. The list pair is set first and the item pair second, and PropertyDescriptors
         ' resolves the item type through the same call.
         _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks)
         _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
         ' Item, AddNew and CreateNew DirectCast their results to this item interface. If the
         ' mapped item type does not implement it, those casts throw InvalidCastException at run
         ' time.
         _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
         _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
      End Sub

#End Region

#Region " Overridden Methods "

      ''' <summary>
      ''' Shadows hides the base Item by name, so the typed version is used only through a
      ''' FundRaisingEventTeamLinks or IFundRaisingEventTeamLinks reference. A caller holding the
      ''' base collection type gets the base Item instead.
      ''' </summary>
      Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks.Item
         Get
            ' Both bounds are checked, because And evaluates both operands. With three items,
            ' index 2 passes, while index 3 or -1 falls through and returns Nothing instead of
            ' throwing. Callers must therefore check the result for Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
               ' DirectCast needs the stored object to implement the item interface; it does no
               ' conversion.
               Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
            End If

            Return Nothing
         End Get
      End Property


#End Region ' Overridden Methods   

#Region " Generic Methods "

      ''' <summary>
      ''' Fills the collection with the links of the given event detail and team.
      ''' </summary>
      ''' <param name="FundRaisingEventDetailId"></param>
      ''' <param name="FundRaisingEventTeamId"></param>
      Public Overridable Overloads Sub Fill(FundRaisingEventDetailId As Long, FundRaisingEventTeamId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks.Fill
         ' Reset comes first so that criteria left over from an earlier fill cannot narrow this
         ' one. Without it, a second call with different ids could add conflicting conditions on
         ' top of the old ones.
         Filter.Reset()
         ' The filter keys are the schema property names, not the column names. These two are the
         ' properties given KeyPosition 1 and 2 in InitializeSchema, so one call targets one
         ' detail and team pair.
         Filter.Add("FundRaisingEventDetailId", FundRaisingEventDetailId)
         Filter.Add("FundRaisingEventTeamId", FundRaisingEventTeamId)
         ' The parameterless base Fill runs only after both criteria are in place. Moving this
         ' call above either Add would fill with an incomplete filter.
         Fill()
      End Sub

      ''' <summary>
      ''' Adds an existing link and returns its index, as list-style Add methods do.
      ''' </summary>
      Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink) As Integer
         MyBase.Add(Item)

         ' The index is Count minus one, read after the base Add. That is the new item's position
         ' when the base appends to the end; for example, two items before the call give Count 3
         ' and a returned index of 2.
         Return Me.Count - 1
      End Function

      ''' <summary>
      ''' This is the interface's AddNew. It returns whatever the base AddNew produces, typed as a
      ''' team link.
      ''' </summary>
      Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks.AddNew
         Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
      End Function

      ''' <summary>
      ''' Builds a new link object through BaseCreateNew. Nothing in this method adds the object to
      ''' the list; callers that want it in the collection pass it to Add.
      ''' </summary>
      Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink
         Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()

         ' The object is marked as new here, after BaseCreateNew returns it. AddNew in this class
         ' sets no such flag itself.
         obj.IsNewObjectFlag = True

         Return DirectCast(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
      End Function

      ''' <summary>
      ''' Forwards to the base Remove. The typed parameter limits callers to team link items.
      ''' </summary>
      Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
         MyBase.Remove(Item)
      End Sub

#End Region  ' Generic Methods
      '''<summary>
      ''' Builds the schema information for this collection.
      ''' </summary>
      Protected Overrides Sub InitializeSchema()

         ' One schema object collects every property definition below and is registered in Schemas
         ' only after the last one is added. The single pi variable is reused: each block creates
         ' a fresh property-info instance, so each Schema.Add receives a separate object.
         Dim Schema As ISchema = New Schema
         Dim pi As IPropertyInfo

         ' The schema name comes from _ListInterface.FullName. If InitializeClass has not run,
         ' _ListInterface is Nothing and this line throws NullReferenceException.
         Schema.Name = _ListInterface.FullName
         Schema.ItemCaption = "Fund Raising Event Team Link"
         ' Data values map to columns of a plain table, and each property below names its column
         ' through ColumnName.
         Schema.TableName = "FND_EVENT_TEAM_LINK"
         Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


         pi = New LongValuePropertyInfo
         ' Each block casts pi to its concrete type, because members such as MinValue, MaxLength
         ' or Relationship exist only on the specific property-info classes.
         With DirectCast(pi, LongValuePropertyInfo)
            .Name = "FundRaisingEventDetailId"
            .ColumnName = "FND_EVENT_DETAIL_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Event Detail Id"
            .Description = "Event Detail Id"
            .IsValueType = True
            .IsRequired = True
            ' Together with KeyPosition 2 on FundRaisingEventTeamId, this forms a two-part key:
            ' detail id first, then team id. The typed Fill filters on the same pair.
            .KeyPosition = 1
            ' The allowed range is 0 to 999999999999, which is twelve digits. The same bounds are
            ' used for the team id, ConcurrencyId and TransferToEventDetailId.
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "BIGINT"
         End With
         Schema.Add(pi)

         pi = New LongValuePropertyInfo
         With DirectCast(pi, LongValuePropertyInfo)
            .Name = "FundRaisingEventTeamId"
            .ColumnName = "FND_EVENT_TEAM_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Id"
            .Description = "Team Id"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "BIGINT"
         End With
         Schema.Add(pi)


         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "TeamName"
            .ColumnName = "TEAM_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Name"
            .Description = "Team Name"
            .IsValueType = True
            .IsRequired = True
            ' Team names are required and limited to 50 characters.
            .MaxLength = 50
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "MEDIUM_DESCRIPTION"
         End With
         Schema.Add(pi)

         pi = New DecimalValuePropertyInfo
         With DirectCast(pi, DecimalValuePropertyInfo)
            .Name = "TeamGoalAmount"
            .ColumnName = "TEAM_GOAL_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Goal"
            .Description = "Team Goal"
            .IsValueType = True
            .IsRequired = True
            ' The goal defaults to zero. Its range runs from 0 to 9999999999999.99, which is
            ' thirteen whole digits and two decimal places.
            .DefaultValue = 0.0
            .MinValue = 0
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "TeamMessage"
            .ColumnName = "TEAM_MESSAGE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Notes"
            .Description = "Team Notes"
            .IsValueType = True
            ' Unlike TeamName, notes are optional and may run to 8000 characters.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "LONG_DESCRIPTION"
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' User ids are set to uppercase; ChangedBy uses the same rule.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
         End With
         Schema.Add(pi)

         pi = New DateValuePropertyInfo
         With DirectCast(pi, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is read once, when this schema is built, not when a record is created.
            ' Every default taken from this property carries the date of that build.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            ' The change audit pair, ChangedBy and ChangedOn, is not marked required, while
            ' AddedBy and AddedOn are.
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
         End With
         Schema.Add(pi)

         pi = New DateValuePropertyInfo
         With DirectCast(pi, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
         End With
         Schema.Add(pi)

         pi = New LongValuePropertyInfo
         With DirectCast(pi, LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId is required and starts at zero for new records.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
         End With
         Schema.Add(pi)

         pi = New BooleanValuePropertyInfo
         With DirectCast(pi, BooleanValuePropertyInfo)
            .Name = "TeamCommitmentFlag"
            .ColumnName = "TEAM_COMMITMENT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Commitment"
            .Description = "Team Commitment"
            .IsValueType = True
            ' Only the two boolean flags, this one and TransferFlag, set a high database fill
            ' priority.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.High
            ' The team commitment flag defaults to True, while TransferFlag defaults to False.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         Schema.Add(pi)


         pi = New BooleanValuePropertyInfo
         With DirectCast(pi, BooleanValuePropertyInfo)
            .Name = "TransferFlag"
            .ColumnName = "TRANSFER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Transfer"
            .Description = ""
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.High
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         Schema.Add(pi)
         pi = New LongValuePropertyInfo
         With DirectCast(pi, LongValuePropertyInfo)
            ' The two transfer target ids are the only properties in this schema marked available
            ' for advanced search. Neither one is required.
            .Name = "TransferToEventDetailId"
            .ColumnName = "TRANSFER_TO_FND_EVENT_DETAIL_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Transfer to  Event Detail Id"
            .Description = "Transfer to  Event Detail Id"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "BIGINT"
            .IsAvailableforAdvancedSearch = True
         End With
         Schema.Add(pi)

         pi = New LongValuePropertyInfo
         With DirectCast(pi, LongValuePropertyInfo)
            .Name = "TransfertoEventTeamId"
            .ColumnName = "TRANSFER_TO_FND_EVENT_TEAM_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Transfer to Event team Id"
            .Description = "Transfer to Event team Id"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "BIGINT"
            .IsAvailableforAdvancedSearch = True
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "ConstituentMasterCustomerId"
            .ColumnName = "CONSTITUENT_MAST_CUST_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Linked Constituent Master Customer Id"
            .Description = "Linked Constituent Master Customer Id"
            .IsValueType = True
            ' The maximum length is read from the application runtime parameters when the schema
            ' is built, not fixed in code. The value is uppercased and padded on the left with the
            ' character "0", with an empty prefix.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.On_Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
         End With
         Schema.Add(pi)

         ' This Int32 id pairs with ConstituentMasterCustomerId in every constituent relation
         ' below.
         pi = New IntegerValuePropertyInfo
         With DirectCast(pi, IntegerValuePropertyInfo)
            .Name = "ConstituentSubCustomerId"
            .ColumnName = "CONSTITUENT_SUB_CUST_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Linked Constituent Sub Customer Id"
            .Description = "Linked Constituent Sub Customer Id"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "LinkedConstituentName"
            .ColumnName = "LINKED_CONSTITUENT_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Constituent Name"
            .Description = "Linked Constituent Name"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "FULL_NAME"
         End With
         Schema.Add(pi)


         ' The status is a code value of type AppCode, not a plain string. The SUBSYSTEM "FND" and
         ' TYPE "LINKED_TEAM_STATUS" parameters pick the code list it is drawn from.
         pi = New CodePropertyInfo
         With DirectCast(pi, CodePropertyInfo)
            .Name = "LinkedTeamStatusCode"
            .ColumnName = "LINKED_TEAM_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeValue
            .Type = GetType(AppCode)
            .Caption = "Team Status"
            .Description = "Team Status"
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
            .Parameters.Add(New CodeParameter("TYPE", "LINKED_TEAM_STATUS", False))
         End With
         Schema.Add(pi)


         ' In each RelationshipPair, the first name is a property of this item and the second is a
         ' property of the target. LinkedConstituentInfo shows this, mapping
         ' ConstituentMasterCustomerId here to MasterCustomerId on the customer. This relation
         ' reaches the owning team through the team id alone, with MaxOccurs set to 1.
         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "EventTeamInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Event Teams"
            .Description = "Event Teams"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeams)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' This uses the same pair form and ForwardAllOnly flag as every relation in this
            ' schema.
            .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            ' This is the detail-side counterpart of EventTeamInfo, joined on the detail id alone,
            ' also with MaxOccurs 1.
            .Name = "EventDetailInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Event Detail"
            .Description = "Event Detail"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         ' The team forecasts join on both key parts, and MaxOccurs is 0 rather than the 1 used by
         ' the single-record relations. The relationship type is A_B_DIRECTIONAL, unlike most
         ' relations here, which use A_B_1_MANY.
         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "EventTeamForecast"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Event Team Forecast"
            .Description = "Event Team Forecast"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_DIRECTIONAL
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)


         ' TeamWalkRegistrants, EventTeamCaptains and EventTeamLeads share the same target
         ' collection, the same key pairs and the same relationship type. Nothing in these three
         ' definitions other than name, caption and description tells them apart.
         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "TeamWalkRegistrants"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Team Walk Registrants"
            .Description = "TeamWalkRegistrants"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "EventTeamCaptains"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Event Team Captains"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "EventTeamLeads"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Event Team Leads"
            .Description = "Event Team Leads"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)


         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            ' The link history joins on the team id only, so it is not limited to the current
            ' event detail.
            .Name = "TeamLinkHistory"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryViewList)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Team Link History"
            .Description = "TeamLinkHistory"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         ' This relation maps the constituent's master and sub ids onto a customer's
         ' MasterCustomerId and SubCustomerId, with at most one customer.
         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "LinkedConstituentInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Linked Constituent"
            .Description = "Linked Constituent"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ConstituentMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("ConstituentSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         ' The constituent forecasts join on the constituent's two ids plus the event detail id,
         ' but not the team id. This is unlike EventTeamForecast, which joins on detail and team.
         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "LinkedConstituentForecasts"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Linked Constituent Forecast"
            .Description = "Linked Constituent Forecast"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ConstituentMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("ConstituentSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_DIRECTIONAL
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         ' Type names the view interface while the target is the view list. The constituent ids
         ' map to CompanyMasterId and CompanySubId instead of the customer id names.
         pi = New ListPropertyInfo
         With DirectCast(pi, ListPropertyInfo)
            .Name = "TransactionDetail"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Transaction Detail"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("ConstituentMasterCustomerId", "CompanyMasterId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.Add(New RelationshipPair("ConstituentSubCustomerId", "CompanySubId", True, ValuePropogationFlags.ForwardAllOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.A_B_1_MANY
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)


         ' From here to the end, the properties set no ColumnName or TypeRef, unlike every earlier
         ' data value property.
         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "EventName"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Event Name"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New DecimalValuePropertyInfo
         With DirectCast(pi, DecimalValuePropertyInfo)
            .Name = "CreditAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Credit Amount"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)


         pi = New BooleanValuePropertyInfo
         With DirectCast(pi, BooleanValuePropertyInfo)
            .Name = "ActiveFlag"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Active Flag"
            .Description = "Active Flag"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            ' The actual and forecast figures are typed as String, not Decimal like TeamGoalAmount
            ' and CreditAmount. Any arithmetic on them has to parse the text first.
            .Name = "CurrentActuals"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Current Actuals"
            .Description = "Current Actuals"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "PreviousActuals"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Previous Actuals"
            .Description = "Previous Actuals"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New StringValuePropertyInfo
         With DirectCast(pi, StringValuePropertyInfo)
            .Name = "CurrentForecast"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Current Forecast"
            .Description = "Current Forecast"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New LongValuePropertyInfo
         With DirectCast(pi, LongValuePropertyInfo)
            ' The three head counts are Int64 values with no range or default set.
            .Name = "NumberOfCaptains"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Captains"
            .Description = "Team Captains"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New LongValuePropertyInfo
         With DirectCast(pi, LongValuePropertyInfo)
            .Name = "NumberOfWalkers"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Walkers"
            .Description = "Team Walkers"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)

         pi = New LongValuePropertyInfo
         With DirectCast(pi, LongValuePropertyInfo)
            .Name = "NumberOfTeamLeads"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Leads"
            .Description = "Team Leads"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)


         pi = New BooleanValuePropertyInfo
         With DirectCast(pi, BooleanValuePropertyInfo)
            .Name = "IsTeamForecastByCompany"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Team Forecast By Company"
            .Description = "Team Forecast By Company"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
         End With
         Schema.Add(pi)
         ' The schema is registered only after every property has been added.
         Schemas.Add(Schema)

      End Sub

      ''' <summary>
      ''' Shared, so binding code can ask for the item's property descriptors without building a
      ''' collection or an item.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
         ' The concrete item type comes from the same interface mapping that InitializeClass uses
         ' for _ItemType.
         Dim ct As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink))
         Dim m As MethodInfo
         ' The lookup finds only a public static method named PropertyDescriptors, including one
         ' declared on a base class because of FlattenHierarchy. Instance methods with that name
         ' are ignored.
         m = ct.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
         If m Is Nothing Then
            ' When the item type has no such method, the descriptors come from the component
            ' model's view of the type's properties.
            Return System.ComponentModel.TypeDescriptor.GetProperties(ct)
         Else
            ' Invoke gets Nothing as the target because the method is static, and Nothing as the
            ' arguments. If the result is not a PropertyDescriptorCollection, the DirectCast
            ' throws InvalidCastException.
            Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
         End If
      End Function

   End Class

End Namespace
