' Holds the sales-rep goal rows of a sales territory and maps them to the table
' SFA_SALES_TERRITORY_SALES_REP_GOAL through a schema built in code. InitializeClass resolves the
' list and item interfaces to their registered API types. InitializeSchema describes every column,
' its limits and read-only rules, and the link to the parent territory sales rep. The typed Item,
' Add, AddNew, CreateNew and Remove members narrow the inherited BusinessObjectCollection members
' to the goal interface. Fill(Long) loads a single goal by resetting the inherited Filter before
' the base Fill runs. The shared PropertyDescriptors function gives data binding the item type's
' properties without needing an instance.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SalesForceAutomationInfo


Namespace SalesForceAutomationInfo

	''' <summary>
	''' A collection of Sales Force Automation Sales Territory Sales Rep Goal objects
	''' </summary>
	<Serializable(), ListBindable(True), Bindable(True), _
	Description("A collection of Sales Force Automation Sales Territory Sales Rep Goal objects")> _
	Public Class SalesForceAutomationSalesTerritorySalesRepGoals
		Inherits BusinessObjectCollection
		Implements ISalesForceAutomationSalesTerritorySalesRepGoals

		Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Creates a collection tied to one organization and organization unit; the base keeps both
		''' ids.
		''' </summary>
		Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Creates the collection as a named child of a parent business object; the name given here
		''' survives InitializeClass because only an empty name is replaced.
		''' </summary>
		Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		''' <summary>
		''' Deserialization constructor required by the Serializable attribute; all state is
		''' restored by the base from the SerializationInfo.
		''' </summary>
		Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the collection's identity: its namespace and the interface and concrete type for
		''' both the list and its items. App.GetAPITypeForInterface maps each interface to the type
		''' registered for it, so the item type comes from that mapping rather than being fixed
		''' here.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' A name already set, for example by the Name/ParentObject constructor, is kept; only
			' an empty name falls back to the class name.
			If Me.Name.Length = 0 Then
				Me.Name = "SalesForceAutomationSalesTerritorySalesRepGoals"
			End If
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.SalesForceAutomationInfo
			Me._ListInterface = GetType(ISalesForceAutomationSalesTerritorySalesRepGoals)
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(ISalesForceAutomationSalesTerritorySalesRepGoal)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' Sales Force Automation Sales Territory Sales Rep Goals Access
		''' </summary>
		''' <param name="nIndex">Item Index</param>
		''' <returns>Sales Force Automation Sales Territory Sales Rep Goal Reference</returns>
		Public Default ReadOnly Property Item(ByVal nIndex As Integer) As ISalesForceAutomationSalesTerritorySalesRepGoal Implements ISalesForceAutomationSalesTerritorySalesRepGoals.Item
			Get
				' An out-of-range index returns Nothing instead of throwing, so callers must test
				' the result; with three items, index 2 returns the last item, while 3 or -1
				' return Nothing.
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					Return MyBase.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property


		''' <summary>
		''' Loads only the goal whose key equals the given id.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal SalesTerritorySalesRepGoalId As Long)

			' Clears conditions left from an earlier Fill so they do not combine with the id
			' filter below.
			Me.Filter.Reset()
			' The filter key must match the key property's Name in InitializeSchema; the id is
			' passed as text, so 42 becomes "42".
			Me.Filter.Add("SalesTerritorySalesRepGoalId", CStr(SalesTerritorySalesRepGoalId))
			' The parameterless Fill runs with only the filter just set.
			Me.Fill()

		End Sub

		''' <summary>
		''' Adds a New Sales Force Automation Sales Territory Sales Rep Goal object to the collection
		''' </summary>
		''' <param name="Item">ISalesForceAutomationSalesTerritorySalesRepGoal</param>
		''' <returns>Ordinal Position</returns>
		Public Overloads Function Add(ByVal Item As ISalesForceAutomationSalesTerritorySalesRepGoal) As Integer Implements ISalesForceAutomationSalesTerritorySalesRepGoals.Add

			' Reports Count - 1, the last position, as the new item's ordinal; adding to a
			' collection of two items returns 2.
			MyBase.Add(Item)
			Return Count - 1

		End Function

		''' <summary>
		''' Creates a New Sales Force Automation Sales Territory Sales Rep Goal added to the Collection
		''' </summary>
		Public Shadows Function AddNew() As ISalesForceAutomationSalesTerritorySalesRepGoal Implements ISalesForceAutomationSalesTerritorySalesRepGoals.AddNew

			' Shadows the base AddNew only to return the goal interface type; creation and
			' insertion are left to the base.
			Return MyBase.AddNew()

		End Function

		''' <summary>
		''' Creates a New Sales Force Automation Sales Territory Sales Rep Goal
		''' </summary>
		Public Shadows Function CreateNew() As ISalesForceAutomationSalesTerritorySalesRepGoal Implements ISalesForceAutomationSalesTerritorySalesRepGoals.CreateNew

			' The base creates the object; IsNewObjectFlag is set before it is handed back, and
			' nothing here adds it to the collection.
			Dim oItem As IBusinessObject = MyBase.BaseCreateNew
			oItem.IsNewObjectFlag = True
			Return oItem

		End Function

		''' <summary>
		''' Removes a Sales Force Automation Sales Territory Sales Rep Goal
		''' </summary>
		''' <param name="Item">ISalesForceAutomationSalesTerritorySalesRepGoal</param>
		Public Overloads Sub Remove(ByVal Item As ISalesForceAutomationSalesTerritorySalesRepGoal) Implements ISalesForceAutomationSalesTerritorySalesRepGoals.Remove

			MyBase.Remove(Item)

		End Sub

		''' <summary>
		''' Builds the single schema for this collection. Each property info maps a property name to
		''' a column with its type, limits and read-only rules. The schema is registered in Schemas
		''' only after every property has been attached.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim oSchema As ISchema = New Schema
			oSchema.Name = _ListInterface.FullName
			oSchema.ItemCaption = "Sales Force Automation Sales Territory Sales Rep Goal"
			oSchema.TableName = "SFA_SALES_TERRITORY_SALES_REP_GOAL"
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Primary key: KeyPosition 1 and auto-numbered, and read-only on update, so its value
			' cannot change after insert; valid range is 0 to 999999999999.
			Dim oSalesTerritorySalesRepGoalId As New LongValuePropertyInfo
			With oSalesTerritorySalesRepGoalId
				.Name = "SalesTerritorySalesRepGoalId"
				.ColumnName = "SFA_SALES_TERRITORY_SALES_REP_GOAL_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sales Territory Sales Rep Goal Id"
				.Description = "Sales Force Automation Sales Territory Sales Rep Goal Id"
				.IsValueType = True
				.IsAutoNumbered = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oSalesTerritorySalesRepGoalId)

			' Id of the territory sales-rep row the goal belongs to; required and fixed once
			' inserted.
			Dim oSalesTerritorySalesRepId As New LongValuePropertyInfo
			With oSalesTerritorySalesRepId
				.Name = "SalesTerritorySalesRepId"
				.ColumnName = "SFA_SALES_TERRITORY_SALES_REP_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sales Territory Sales Rep Id"
				.Description = "Sales Force Automation Sales Territory Sales Rep Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oSalesTerritorySalesRepId)

			' Organization id, at most 8 characters and held in uppercase, so "abc" becomes "ABC";
			' fixed after insert.
			Dim oOrganizationId As New StringValuePropertyInfo
			With oOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			oSchema.Add(oOrganizationId)

			' Organization unit id, with the same 8-character uppercase rules as the organization
			' id.
			Dim oOrganizationUnitId As New StringValuePropertyInfo
			With oOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			oSchema.Add(oOrganizationUnitId)

			' Territory code, up to 24 characters, required and fixed after insert.
			Dim oSalesTerritory As New StringValuePropertyInfo
			With oSalesTerritory
				.Name = "SalesTerritory"
				.ColumnName = "SALES_TERRITORY"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sales Territory"
				.Description = "Sales Territory"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 24
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "PRODUCT_CODE"
			End With
			oSchema.Add(oSalesTerritory)

			' Unlike the other ids, this range allows negative values down to -999999999999; it is
			' also one of the three values matched against the parent sales rep below.
			Dim oSalesRepId As New LongValuePropertyInfo
			With oSalesRepId
				.Name = "SalesRepId"
				.ColumnName = "SFA_SALES_REP_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sales Rep Id"
				.Description = "Sales Force Automation Sales Rep Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oSalesRepId)

			' The default is the date part of App.ServerDateTime, evaluated once when this schema
			' is built, not each time an item is created.
			Dim oBeginDate As New DateValuePropertyInfo
			With oBeginDate
				.Name = "BeginDate"
				.ColumnName = "BEGIN_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Begin Date"
				.Description = "Begin Date"
				.IsValueType = True
				.IsRequired = True
				' Taken from the server clock, while AddedOn below uses the local Date.Today, so
				' the two defaults can differ when the clocks disagree.
				.DefaultValue = App.ServerDateTime.Date
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(oBeginDate)

			' Required but given no default, so a value must be supplied before the row is valid.
			Dim oEndDate As New DateValuePropertyInfo
			With oEndDate
				.Name = "EndDate"
				.ColumnName = "END_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "End Date"
				.Description = "End Date"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(oEndDate)

			' Decimal goal amount from 0 to 9999999999999.99, defaulting to 0, so a new goal
			' starts at zero rather than empty.
			Dim oGoalAmount As New DecimalValuePropertyInfo
			With oGoalAmount
				.Name = "GoalAmount"
				.ColumnName = "GOAL_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Goal Amount"
				.Description = "Goal Amount"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0D
				.MaxValue = 9999999999999.99D
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "AMOUNT"
			End With
			oSchema.Add(oGoalAmount)

			' Optional free text of up to 255 characters; it is the only editable field here not
			' marked required.
			Dim oComments As New StringValuePropertyInfo
			With oComments
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Comments"
				.Description = "Comments"
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			oSchema.Add(oComments)

			' User who created the row, required, up to 20 characters, stored in uppercase.
			Dim oAddedBy As New StringValuePropertyInfo
			With oAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oAddedBy)

			' Creation date, defaulting to the local date at the moment the schema is built.
			Dim oAddedOn As New DateValuePropertyInfo
			With oAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = Date.Today.Date
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(oAddedOn)

			' Not required, unlike AddedBy, so a row that was never changed may leave both
			' ChangedBy and ChangedOn empty.
			Dim oChangedBy As New StringValuePropertyInfo
			With oChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oChangedBy)

			Dim oChangedOn As New DateValuePropertyInfo
			With oChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(oChangedOn)

			' Concurrency value, required and defaulting to 0 for new rows, within plus or minus
			' 999999999999.
			Dim oConcurrencyId As New LongValuePropertyInfo
			With oConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(oConcurrencyId)

			' Code property: valid values come from the code list selected by the Type GOAL_PERIOD
			' and Subsystem SFA parameters, and one is required.
			Dim oGoalPeriodCode As New CodePropertyInfo
			With oGoalPeriodCode
				.Name = "GoalPeriodCode"
				.ColumnName = "GOAL_PERIOD_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Goal Period"
				.Description = "Goal Period Code"
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "GOAL_PERIOD", False))
				.Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
			End With
			oSchema.Add(oGoalPeriodCode)

			' Navigation to the parent territory sales rep, not a column: it has no ColumnName,
			' and it allows zero or one match.
			Dim oSalesTerritorySalesRepInfo As New ListPropertyInfo
			With oSalesTerritorySalesRepInfo
				.Name = "SFASalesTerritorySalesRepInfo"
				.Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep)
				.PropertyType = Enumerations.PropertyTypeEnum.List
				.Caption = "Sales Territory Sales Rep Info"
				.Description = "Sales Territory Sales Rep Info"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(ISalesForceAutomationSalesTerritorySalesReps)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Matches on all three pairs, SalesRepId, OrganizationId and OrganizationUnitId,
				' each value taken from this goal as the parent side.
				.Relationship.Add(New RelationshipPair("SalesRepId", "SalesRepId", True, Enumerations.ValuePropogationFlags.ValueFromParent))
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ValueFromParent))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ValueFromParent))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.One_To_One
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
			End With
			oSchema.Add(oSalesTerritorySalesRepInfo)

			' Registers the finished schema; nothing is added to Schemas before every property is
			' attached.
			Me.Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Provides access to PropertyDescriptors for data binding
		''' </summary>
		''' <returns>PropertyDescriptorCollection</returns>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' Locate the Item Type
			Dim oItemType As Type = App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesTerritorySalesRepGoal))
			' Get the Method by reflection
			Dim oMethod As System.Reflection.MethodInfo = oItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' FlattenHierarchy lets a public shared PropertyDescriptors on a base class of the
			' item type count; when none exists, the plain TypeDescriptor properties of the item
			' type are returned instead.
			If oMethod Is Nothing Then
				'  return the standard property collection
				Return TypeDescriptor.GetProperties(oItemType)
			Else
				' Invoke the shared PropertyDescriptors method in the item type
				Return oMethod.Invoke(Nothing, Nothing)
			End If

		End Function

	End Class

End Namespace
