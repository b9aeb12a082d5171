Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.Enumerations



Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' A collection of <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see> objects
    ''' </summary>
    <Serializable(), ListBindable(True), Bindable(True), Description("A collection of Sales Force Automation Sales Rep Goal objects")>
    Public Class SalesForceAutomationSalesRepGoals
        Inherits BusinessObjectCollection
        Implements ISalesForceAutomationSalesRepGoals

#Region " Class 'CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRepGoals' "

#Region " Construction "
        ''' <summary>
        ''' Creates a business object collection not tied to a parent
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a business object collection with the specified <see cref="BusinessObjectCollection.OrgId">OrgId</see> and <see cref="BusinessObjectCollection.OrgUnitId">OrgUnitId</see> not tied to a parent
        ''' </summary>
        ''' <param name="OrgId">The <see cref="BusinessObjectCollection.OrgId">OrgId</see> to associate with the collection</param>
        ''' <param name="OrgUnitId">The <see cref="BusinessObjectCollection.OrgUnitId">OrgUnitId</see> to associate with the collection</param>
        Public Sub New(ByVal OrgId As System.String, ByVal OrgUnitId As System.String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a business object collection tied to a parent
        ''' </summary>
        ''' <param name="Name">Name of collection</param>
        ''' <param name="ParentObject">Parent object owning the collection</param>
        ''' <remarks>The parent object is only set when the collection is accessed through a property on the parent object.  It is not set, nor is the collection populated, when an business object collection is created first. Instead the foreign key property values are copied to the properties in the collection's filter.</remarks>
        Public Sub New(ByVal Name As System.String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region " Serialization "

        ''' <summary>
        ''' Creates the collection from serialized data.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Class 'CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRepGoals' Overridable implementation "

        ''' <summary>
        ''' Handles initialization of object
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            '   Set the list and item interfaces
            If Name.Length = 0 Then Name = "SalesForceAutomationSalesRepGoals"
            ' InitializeSchema reads _ListInterface.FullName, so the schema depends on these
            ' fields having been set first.
            CALNENIXNamespace = Enumerations.NamespaceEnum.SalesForceAutomationInfo
            _ListInterface = GetType(ISalesForceAutomationSalesRepGoals)
            ' The concrete list and item types are resolved from the registered interfaces, so a
            ' registered substitute type takes the place of the generated one.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ISalesForceAutomationSalesRepGoal)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#End Region

#Region " Class 'CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRepGoals' Implementation of CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoals "

#Region " Properties "

        ''' <summary>
        ''' Gets the <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see> item at the specified index
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ISalesForceAutomationSalesRepGoal Implements ISalesForceAutomationSalesRepGoals.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With Count 3, both
                ' index 3 and index -1 return Nothing, so callers must check the result. Both
                ' comparisons are always evaluated because And does not short-circuit.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), ISalesForceAutomationSalesRepGoal)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Gets a list of <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see> information based on the search parameters specified in the collection's filter
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal SalesForceAutomationSalesRepGoalId As Long)
            ' Reset removes earlier criteria so that only the id condition applies to this fill.
            Filter.Reset()
            ' The filter takes the id as text, so 42 becomes "42".
            Filter.Add("SalesForceAutomationSalesRepGoalId", CStr(SalesForceAutomationSalesRepGoalId))
            Fill()
        End Sub

        ''' <summary>Adds a item to the list</summary>
        ''' <param name="Item">A <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see> item to add to the list</param>
        Public Function Add(ByVal Item As ISalesForceAutomationSalesRepGoal) As Integer Implements ISalesForceAutomationSalesRepGoals.Add
            MyBase.Add(Item)
            ' The returned index assumes the base Add appends at the end. With 2 existing items,
            ' it returns 2.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Adds a new <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see> object to the collection
        ''' </summary>
        Public Shadows Function AddNew() As ISalesForceAutomationSalesRepGoal Implements ISalesForceAutomationSalesRepGoals.AddNew
            ' Shadows hides the base AddNew only when the call is made through this type. A call
            ' through a base reference goes straight to the base method.
            Return CType(MyBase.AddNew(), ISalesForceAutomationSalesRepGoal)
        End Function

        ''' <summary>
        ''' Creates a new <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see> object to the collection
        ''' </summary>
        Public Function CreateNew() As ISalesForceAutomationSalesRepGoal Implements ISalesForceAutomationSalesRepGoals.CreateNew
            Dim Item As IBusinessObject = BaseCreateNew()
            ' The item is flagged as new explicitly, so it is treated as a record to insert.
            Item.IsNewObjectFlag = True
            Return CType(Item, ISalesForceAutomationSalesRepGoal)
        End Function

        ''' <summary>
        ''' Removes a item from the list
        ''' </summary>
        ''' <param name="Item">A <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see> item to remove from the list</param>
        Public Sub Remove(ByVal Item As ISalesForceAutomationSalesRepGoal) Implements ISalesForceAutomationSalesRepGoals.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#End Region

#Region " Class 'CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRepGoals' Schema "

        ''' <summary>
        ''' Initializes the schema for the <see cref="ISalesForceAutomationSalesRepGoal">Sales Force Automation Sales Rep Goal</see>
        ''' </summary>
        ''' <remarks>The initialization information is pulled from table: [SFA_SALES_REP_GOAL]</remarks>
        Protected Overrides Sub InitializeSchema()

			Dim SchemaInfo As ISchema = New Schema()
			' The schema is keyed by the list interface's full name.
			SchemaInfo.Name = _ListInterface.FullName
			SchemaInfo.ItemCaption = "Sales Force Automation Sales Rep Goal"
			SchemaInfo.TableName = "SFA_SALES_REP_GOAL"
			SchemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			With SchemaInfo

				' Define Sales Force Automation Sales Rep Goal Id property
				Dim SalesForceAutomationSalesRepGoalIdProperty As New LongValuePropertyInfo
				With SalesForceAutomationSalesRepGoalIdProperty
					.Name = "SalesForceAutomationSalesRepGoalId"
					.ColumnName = "SFA_SALES_REP_GOAL_ID"
					.Type = GetType(System.Int64)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Sales Rep Goal Id"
					.Description = "Sales Force Automation Sales Rep Goal Id"
					.IsValueType = True
					' The key is auto-numbered and read-only on update, so after insert its value
					' comes from the database and is never changed by an update.
					.IsAutoNumbered = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.KeyPosition = 1
					.MinValue = CType(0, Int64)
					' The bound is 999999999999, which has 12 digits and is well inside Int64.
					.MaxValue = CType(999999999999, Int64)
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "NUMERIC_ID"
				End With
				.Add(SalesForceAutomationSalesRepGoalIdProperty)

				' Define *Sales Rep Id* property
				Dim SalesForceAutomationSalesRepIdProperty As New LongValuePropertyInfo
				With SalesForceAutomationSalesRepIdProperty
					.Name = "SalesForceAutomationSalesRepId"
					.ColumnName = "SFA_SALES_REP_ID"
					.Type = GetType(System.Int64)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Sales Rep Id"
					.Description = "Sales Force Automation Sales Rep Id"
					.IsValueType = True
					.IsRequired = True
					' A goal's rep id is read-only on update, so moving a goal to another rep
					' cannot be done by editing this field.
					.IsReadOnly.OnUpdate = True
					.MinValue = CType(0, Int64)
					.MaxValue = CType(999999999999, Int64)
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "NUMERIC_ID"
				End With
				.Add(SalesForceAutomationSalesRepIdProperty)

				' Define *Subsystem* property
				Dim SubsystemProperty As New StringValuePropertyInfo
				With SubsystemProperty
					.Name = "Subsystem"
					.ColumnName = "SUBSYSTEM"
					.Type = GetType(System.String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Subsystem"
					.Description = "Subsystem"
					.IsValueType = True
					' Subsystem codes hold at most 4 characters and are stored in uppercase.
					.MaxLength = 4
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "SUBSYSTEM_CODE"
					.IsAvailableforAdvancedSearch = True
				End With
				.Add(SubsystemProperty)

				' Define *Begin Date* property
				Dim BeginDateProperty As New DateValuePropertyInfo
				With BeginDateProperty
					.Name = "BeginDate"
					.ColumnName = "BEGIN_DATE"
					.Type = GetType(System.DateTime)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Begin Date"
					.Description = "Begin Date"
					.IsValueType = True
					' Both dates are required. No check here enforces that EndDate falls on or
					' after BeginDate.
					.IsRequired = True
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "datetime"
					.IsAvailableforAdvancedSearch = True
				End With
				.Add(BeginDateProperty)

				' Define *End Date* property
				Dim EndDateProperty As New DateValuePropertyInfo
				With EndDateProperty
					.Name = "EndDate"
					.ColumnName = "END_DATE"
					.Type = GetType(System.DateTime)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "End Date"
					.Description = "End Date"
					.IsValueType = True
					.IsRequired = True
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "datetime"
					.IsAvailableforAdvancedSearch = True
				End With
				.Add(EndDateProperty)

				' Define *Goal Amount* property
				Dim GoalAmountProperty As New DecimalValuePropertyInfo
				With GoalAmountProperty
					.Name = "GoalAmount"
					.ColumnName = "GOAL_AMOUNT"
					.Type = GetType(System.Decimal)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Goal Amount"
					.Description = "Goal Amount"
					.IsValueType = True
					.IsRequired = True
					.MinValue = 0D
					' The bound 9999999999999.99 allows 13 integer digits and 2 decimals, which is
					' 15 significant digits. The MinValue of 0 rules out negative goals.
					.MaxValue = 9999999999999.99D
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "AMOUNT"
				End With
				.Add(GoalAmountProperty)

				' Define *Comments* property
				Dim CommentsProperty As New StringValuePropertyInfo
				With CommentsProperty
					.Name = "Comments"
					.ColumnName = "COMMENTS"
					.Type = GetType(System.String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Comments"
					.Description = "Comments"
					.IsValueType = True
					.MaxLength = 255
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "COMMENTS_MEDIUM"
				End With
				.Add(CommentsProperty)

				' Define record audit properties
				Dim AddedByProperty As New StringValuePropertyInfo
				With AddedByProperty
					.Name = "AddedBy"
					' Audit properties map to columns whose names differ from the property names,
					' such as AddedBy to ADDOPER, so lookups must go through ColumnName.
					.ColumnName = "ADDOPER"
					.Type = GetType(System.String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Added By"
					.Description = "Added By"
					.IsValueType = True
					' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are
					' not. A record that has never been changed has no modifier values.
					.IsRequired = True
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "USER_ID"
				End With
				.Add(AddedByProperty)
				Dim AddedOnProperty As New DateValuePropertyInfo
				With AddedOnProperty
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(System.DateTime)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Added On"
					.Description = "Added On"
					.IsValueType = True
					.IsRequired = True
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "datetime"
				End With
				.Add(AddedOnProperty)
				Dim ChangedByProperty As New StringValuePropertyInfo
				With ChangedByProperty
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(System.String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Changed By"
					.Description = "Changed By"
					.IsValueType = True
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "USER_ID"
				End With
				.Add(ChangedByProperty)
				Dim ChangedOnProperty As New DateValuePropertyInfo
				With ChangedOnProperty
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(System.DateTime)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Changed On"
					.Description = "Changed On"
					.IsValueType = True
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "datetime"
				End With
				.Add(ChangedOnProperty)

				' Define record concurrency property
				Dim ConcurrencyIdProperty As New LongValuePropertyInfo
				With ConcurrencyIdProperty
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					' In this schema ConcurrencyId is an Int64 with the same 12-digit bound as the
					' ids.
					.Type = GetType(System.Int64)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Concurrency Id"
					.Description = "Concurrency Id"
					.IsValueType = True
					.IsRequired = True
					.MinValue = CType(0, Int64)
					.MaxValue = CType(999999999999, Int64)
					.AccessModifier = AccessModifiers.Assembly
					.TypeRef = "CONCURRENCY_ID"
				End With
				.Add(ConcurrencyIdProperty)

				' Define *Goal Period Code* property
				Dim GoalPeriodCodeProperty As New CodePropertyInfo
				With GoalPeriodCodeProperty
					.Name = "GoalPeriodCode"
					.ColumnName = "GOAL_PERIOD_CODE"
					.IsValueType = True
					' This is a code property rather than a plain column value. Its type is
					' AppCode.
					.PropertyType = PropertyTypeEnum.CodeProperty
					.Type = GetType(AppCode)
					.Caption = "Goal Period"
					.Description = "Goal Period Code"
					.AccessModifier = AccessModifiers.Assembly
					' These parameters limit the lookup to codes of Type GOAL_PERIOD within
					' Subsystem SFA.
					.Parameters.Add(New CodeParameter("Type", "GOAL_PERIOD", False))
					.Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
				End With
				.Add(GoalPeriodCodeProperty)

				' Define *Sales Rep* property
				Dim SalesRepProperty As New ListPropertyInfo
				With SalesRepProperty
					.Name = "SalesRep"
					.Type = GetType(ISalesForceAutomationSalesRep)
					.PropertyType = PropertyTypeEnum.ObjectProperty
					.Caption = "Sales Rep"
					.Description = "Sales Rep Information"
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(ISalesForceAutomationSalesReps)
					.Relationship.MinOccurs = 0
					' A goal has zero or one sales rep object.
					.Relationship.MaxOccurs = 1
					' The rep is matched on SalesForceAutomationSalesRepId on both sides. Update
					' propagation ties the two values together.
					.Relationship.Add(New RelationshipPair("SalesForceAutomationSalesRepId", "SalesForceAutomationSalesRepId", True, ValuePropogationFlags.Update))
					.Relationship.RelationshipType = RelationshipTypeEnum.ProtocolParentObject
					.AccessModifier = AccessModifiers.Assembly
				End With
				.Add(SalesRepProperty)

			End With

			' Add this schema to the collection
			Schemas.Add(SchemaInfo)

		End Sub

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim realtype = App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesRepGoal))
			' This looks for a public shared PropertyDescriptors method on the registered item
			' type. FlattenHierarchy also finds one declared on a base class.
			Dim mi As MethodInfo = realtype.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)
			' When the item type has no such method, the descriptors come from TypeDescriptor,
			' which does not apply the bindable filter or the name ordering.
			If mi Is Nothing Then
				Return TypeDescriptor.GetProperties(realtype)
			Else
				' Invoke is given Nothing as the target because the method is shared.
				Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
        End Function


#End Region

    End Class

End Namespace
