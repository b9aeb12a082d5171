' Defines a bindable, serializable collection of fund raising prospect moves plan task objects,
' together with the schema that maps each task to the FND_PROSPECT_MOVES_PLAN_TASK table.
' InitializeClass resolves the list and item interfaces to concrete types through
' App.GetAPITypeForInterface. InitializeSchema then builds a single Schema of column, code,
' relationship and unmapped properties and registers it in Schemas. The typed members shadow the
' base collection's untyped ones and delegate to them, taking and returning
' IFundRaisingProspectMovesPlanTask. Fill narrows loading to one plan id and one task name, which
' are the two key fields of that schema.
Imports System
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
	
	''' <summary>
	''' The attributes mark the collection as described, list-bindable and bindable for data-binding
	''' tools. Serializable, together with the deserialization constructor below, lets .NET runtime
	''' serialization write and rebuild it.
	''' </summary>
	<System.ComponentModel.Description("A collection of Fund Raising Prospect Moves Plan Task objects")> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	<System.Serializable()> Public Class FundRaisingProspectMovesPlanTasks
		Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks
		
		''' <summary>
		''' Backing field for DeleteAll. It is declared Friend, so code elsewhere in the same
		''' assembly can read or change it directly, bypassing the Overridable property and any
		''' override of it.
		''' </summary>
		Friend _DeleteAll As Boolean
		

#Region "Constructors"

		''' <summary>
		''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
		''' constructor and sets no state of its own. _DeleteAll therefore starts as False, the
		''' Boolean default.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Overload taking OrgId and OrgUnitId, which are passed to the base unchanged.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Overload for a collection attached to a parent business object under the given Name. If
		''' Name is already non-empty when InitializeClass runs, InitializeClass keeps it rather
		''' than assigning the default class name.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		'Deserialization Constructor
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			' Runtime serialization rebuilds the object through a constructor with this exact
			' signature. Info and context go to the base unchanged, and nothing here restores
			' _DeleteAll.
			MyBase.New(info, context)
		End Sub
#End Region

#Region "Type Data and Metadata"


		
		''' <summary>
		''' Sets the type metadata the rest of the class depends on. InitializeSchema reads
		''' _ListInterface.FullName, so this must run before it, or that read fails on a Nothing
		''' reference. The concrete list and item types are whatever App has registered for the two
		''' interfaces.
		''' </summary>
		Protected Overrides Sub InitializeClass()
            ' Only an empty Name falls back to the class name, so a name supplied through a
            ' constructor survives.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingProspectMovesPlanTasks"
			CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
			_ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks)
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

        ''' <summary>
        ''' Bounds-checked typed indexer: an index outside 0 to Items.Count - 1 returns Nothing
        ''' instead of throwing. For example, with three items, index 3 or -1 gives Nothing and
        ''' index 2 gives the last item. Shadows hides the base Item, so a caller holding the base
        ''' type still reaches the base indexer.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Int32) As API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks.Item
			Get
				' DirectCast throws InvalidCastException if a stored item does not implement the
				' task interface.
				If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), IFundRaisingProspectMovesPlanTask)
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Loads the tasks matching one plan id and one task name, the fields given KeyPosition 1
		''' and 2 in InitializeSchema. Filter is reset, then given both conditions, and only then is
		''' the parameterless Fill called, so the filter is complete before loading starts.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanId As Long, ByVal TaskName As String)
			Filter.Reset()
			' The Long id is passed as text, e.g. 1234 becomes "1234". The filter keys match the
			' property names defined in InitializeSchema, not the column names such as
			' FND_PROSPECT_MOVES_PLAN_ID.
			Filter.Add("FundRaisingProspectMovesPlanId", CStr(FundRaisingProspectMovesPlanId))
			' TaskName goes into the filter exactly as given, including Nothing or an empty
			' string. The schema caps stored task names at 24 characters.
			Filter.Add("TaskName", TaskName)
			Fill()
		End Sub

        ''' <summary>
        ''' Delegates to the base Add and reports Count - 1, read afterwards, as the new item's
        ''' position. For example, the first task added to an empty collection gives 0. The value is
        ''' that position only if the base Add appends at the end.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function

        ''' <summary>
        ''' The base AddNew supplies the object; this only narrows the result to the task interface.
        ''' It throws InvalidCastException if the object does not implement that interface.
        ''' </summary>
        Public Shadows Function AddNew() As API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks.AddNew
			Return DirectCast(MyBase.AddNew(), IFundRaisingProspectMovesPlanTask)
		End Function

        Public Shadows Function CreateNew() As API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks.CreateNew
			' Unlike AddNew, the object comes from BaseCreateNew and has IsNewObjectFlag set
			' explicitly before it is returned as the task interface.
			Dim o As IBusinessObject = MyBase.BaseCreateNew()
            o.IsNewObjectFlag = True
			Return DirectCast(o, IFundRaisingProspectMovesPlanTask)
		End Function

        ''' <summary>
        ''' Typed pass-through to the base Remove, so callers must hand in a task-interface
        ''' reference rather than any object.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks.Remove
			MyBase.Remove(Item)
		End Sub
		
		''' <summary>
		''' Overridable flag stored in _DeleteAll and exposed through the collection interface. The
		''' property itself only stores and returns the value; setting it does not touch the items
		''' already held.
		''' </summary>
		Public Overridable Property DeleteAll() As Boolean Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks.DeleteAll
            Get
                Return _DeleteAll
            End Get
            Set(ByVal value As Boolean)
                _DeleteAll = value
            End Set
        End Property
		
		''' <summary>
		''' Builds the one Schema describing this collection's items and registers it with Schemas
		''' at the end. Properties with a ColumnName map to columns of FND_PROSPECT_MOVES_PLAN_TASK.
		''' Code properties are typed AppCode with a Type parameter, and list properties describe
		''' related collections through relationship pairs. Properties without a ColumnName are not
		''' mapped to the table.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim oSchema As ISchema, oProp As IPropertyInfo, op2 As ObjectValuePropertyInfo, sp As StringValuePropertyInfo, lp As ListPropertyInfo, cp As CodePropertyInfo, ip As IntegerValuePropertyInfo

			oSchema = New Schema
			' The schema is named after the list interface's full name, which InitializeClass must
			' already have set.
			oSchema.Name = _ListInterface.FullName
			oSchema.ItemCaption = "Fund Raising Prospect Moves Plan Task"
			oSchema.TableName = "FND_PROSPECT_MOVES_PLAN_TASK"
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			

			' ============================================================================================
			' LongId field is mapped to the primary key of the table
			' ============================================================================================
			oProp = New LongValuePropertyInfo()
			' First half of the composite key, at KeyPosition 1. It is required and read-only on
			' update, so an existing row keeps its plan id. The range 0 to 999999999999 allows up
			' to twelve digits and no negatives.
			With DirectCast(oProp, LongValuePropertyInfo)
				.Name = "FundRaisingProspectMovesPlanId"
				.ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Fund Raising Prospect Moves Plan Id" 
				.Description = "Fund Raising Prospect Moves Plan Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				 .KeyPosition = 1 
				 .MinValue = 0 
				 .MaxValue = 999999999999 
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oProp)
			
			
			' ============================================================================================
			'	TEXT Field: TaskName
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			' Second half of the key, at KeyPosition 2, and likewise required and read-only on
			' update. Its 24-character limit matches IfSuccessfulNextTaskName and
			' IfNotSuccessfulNextTaskName.
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "TaskName"
				.ColumnName = "TASK_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Task Name" 
				.Description = "Task Number"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				 .KeyPosition = 2 
				.MaxLength = 24
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "varchar"
			End With
			oSchema.Add(sp)		' Append to the Schema
			
			
			' ============================================================================================
			'	INTEGER Field: TaskSortOrder
			' ============================================================================================
			ip = New IntegerValuePropertyInfo()
			' Optional integer limited to -999 to 999, i.e. at most three digits with a sign.
			With DirectCast(ip, IntegerValuePropertyInfo)
				.Name = "TaskSortOrder"
				.ColumnName = "TASK_SORT_ORDER"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Task Sort Order" 
				.Description = "Task Sort Order"
				.IsValueType = True
				 .MinValue = -999
				 .MaxValue = 999
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "SORT_ORDER"
			End With
			oSchema.Add(ip)		' Append to the Schema
			' ============================================================================================
			'	TEXT Field: TaskDescription
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			' Optional text of up to 255 characters, ten times the limit on TaskName.
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "TaskDescription"
				.ColumnName = "TASK_DESCR"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Task Description" 
				.Description = "Task Long Description"
				.IsValueType = True
				.MaxLength = 255
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "LONG_DESCRIPTION"
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	INTEGER Field: DurationInDays
			' ============================================================================================
			ip = New IntegerValuePropertyInfo()
			' Optional integer whose range, -99999 to 99999, admits negative durations as far as
			' the schema is concerned.
			With DirectCast(ip, IntegerValuePropertyInfo)
				.Name = "DurationInDays"
				.ColumnName = "DURATION_IN_DAYS"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Duration In Days" 
				.Description = "Duration In Days"
				.IsValueType = True
				 .MinValue = -99999
				 .MaxValue = 99999
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "COUNT_SMALL"
			End With
			oSchema.Add(ip)		' Append to the Schema
			' ============================================================================================
			'	DATE Field: ProjectedCompletionDate
			' ============================================================================================
			oProp = New DateValuePropertyInfo
			' There is no IsRequired here, so the projected completion date may be left unset,
			' unlike TaskStatusDate further down.
			With DirectCast(oProp, DateValuePropertyInfo)
				.Name = "ProjectedCompletionDate"
				.ColumnName = "PROJECTED_COMPLETION_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Projected Completion Date" 
				.Description = "Projected Completion Date"
				.IsValueType = True
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "datetime"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	TEXT Field: IfSuccessfulNextTaskName
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			' Sized like TaskName at 24 characters. No relationship entry ties it to another task
			' row, so the schema does not enforce that the named task exists.
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "IfSuccessfulNextTaskName"
				.ColumnName = "IF_SUCCESSFUL_NEXT_TASK_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "If Successful Next Task Id" 
				.Description = "If Successful Next Task Name"
				.IsValueType = True
				.MaxLength = 24
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "varchar"
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	TEXT Field: IfNotSuccessfulNextTaskName
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			' Same shape as IfSuccessfulNextTaskName: optional, 24 characters and no relationship
			' entry.
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "IfNotSuccessfulNextTaskName"
				.ColumnName = "IF_NOT_SUCCESSFUL_NEXT_TASK_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "If Not Successful Next Task Name" 
				.Description = "If Not Successful Next Task NAme"
				.IsValueType = True
				.MaxLength = 24
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "varchar"
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	DATE Field: TaskStatusDate
			' ============================================================================================
			oProp = New DateValuePropertyInfo
			' Required date, so a task without a status date fails the schema's required rules.
			With DirectCast(oProp, DateValuePropertyInfo)
				.Name = "TaskStatusDate"
				.ColumnName = "TASK_STATUS_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Task Status Date" 
				.Description = "Task Status Date"
				.IsValueType = True
				.IsRequired = True
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "datetime"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	BOOLEAN Field: EmailSentFlag
			' ============================================================================================
			oProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
			' CBool(0) is False, so a new task defaults to no email sent.
			With DirectCast(oProp, CALNENIX.API.Core.BooleanValuePropertyInfo)
				.Name = "EmailSentFlag"
				.ColumnName = "EMAIL_SENT_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Email Sent Flag" 
				.Description = "Email Sent Flag"
				.IsValueType = True
				 .DefaultValue = CBool(0)
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	LONG Field: ProductId
			' ============================================================================================
			oProp = New LongValuePropertyInfo()
			' Optional product id. Unlike the plan id key, its range includes negatives, from
			' -999999999999 to 999999999999.
			With DirectCast(oProp, LongValuePropertyInfo)
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Product Id" 
				.Description = "Product Id"
				.IsValueType = True
				 .MinValue = -999999999999 
				 .MaxValue = 999999999999 
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	BOOLEAN Field: ConsiderPlanCompletedFlag
			' ============================================================================================
			oProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
			' Also defaults to False through CBool(0).
			With DirectCast(oProp, CALNENIX.API.Core.BooleanValuePropertyInfo)
				.Name = "ConsiderPlanCompletedFlag"
				.ColumnName = "CONSIDER_PLAN_COMPLETED_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Consider Plan Completed" 
				.Description = "Consider Plan Completed Flag"
				.IsValueType = True
				 .DefaultValue = CBool(0)
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	DATE Property: AddedOn
			' ============================================================================================
			oProp = New DateValuePropertyInfo
			' AddedOn and AddedBy are both required, while ChangedOn and ChangedBy below are not.
			' A row that has never been changed can therefore leave the latter pair empty.
			With DirectCast(oProp, DateValuePropertyInfo)
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On" 
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "datetime"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	TEXT Property: AddedBy
			' ============================================================================================
			sp = New StringValuePropertyInfo
			' User id of up to 20 characters with the Uppercase capitalization rule attached.
			' ChangedBy carries the same rule.
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By" 
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	DATE Property: ChangedOn
			' ============================================================================================
			oProp = New DateValuePropertyInfo
			With DirectCast(oProp, DateValuePropertyInfo)
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On" 
				.Description = "Changed On"
				.IsValueType = True
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "datetime"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	TEXT Property: ChangedBy
			' ============================================================================================
			sp = New StringValuePropertyInfo
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By" 
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	INT64 Property: ConcurrencyId
			' ============================================================================================
			oProp = New LongValuePropertyInfo()
			' Required, with a signed range of -999999999999 to 999999999999, the same as
			' ProductId.
			With DirectCast(oProp, LongValuePropertyInfo)
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id" 
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999999999999 
				.MaxValue = 999999999999 
				 .AccessModifier = AccessModifiers.Internal 
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	Codes: TaskTypeCode
			' ============================================================================================
			cp = new CodePropertyInfo()
			' Required code property typed AppCode. Its single CodeParameter names Type with the
			' value TASK_TYPE; TaskStatusCode below follows the same pattern with TASK_STATUS.
			With DirectCast(cp, CodePropertyInfo)
                .Name = "TaskTypeCode"
				.ColumnName = "TASK_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeDataProperty
				.Type = GetType(AppCode)
                .Caption = "Task Type"
                .Description = "Task Type Code"
                .IsRequired = True
				 .AccessModifier = AccessModifiers.Internal 
				.Parameters.Add(New CodeParameter("Type", "TASK_TYPE", False))
			End With
			oSchema.Add(cp)
			' ============================================================================================
			'	Codes: TaskStatusCode
			' ============================================================================================
			cp = new CodePropertyInfo()
			With DirectCast(cp, CodePropertyInfo)
                .Name = "TaskStatusCode"
				.ColumnName = "TASK_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeDataProperty
				.Type = GetType(AppCode)
				.Caption = "Task Status" 
				.Description = "Task Status Code"
				.IsRequired = True
				 .AccessModifier = AccessModifiers.Internal 
				.Parameters.Add(New CodeParameter("Type", "TASK_STATUS", False))
			End With
			oSchema.Add(cp)
			' ============================================================================================
			'	Codes: LetterId
			' ============================================================================================
			cp = new CodePropertyInfo()
			' Typed as a code like the two above and parameterized with Type = LETTER_ID. It is
			' not required, so a task may carry no letter.
			With DirectCast(cp, CodePropertyInfo)
				.Name = "LetterId"
				.ColumnName = "LETTER_ID"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeDataProperty
				.Type = GetType(AppCode)
				.Caption = "Letter Id" 
				.Description = "Letter Id"
				 .AccessModifier = AccessModifiers.Internal 
				.Parameters.Add(New CodeParameter("Type", "LETTER_ID", False))
			End With
			oSchema.Add(cp)
			' ============================================================================================
			'	List/ChildListProperty: Activities
			' ============================================================================================
			Dim lpActivities As New ListPropertyInfo
			' Child collection of customer activities linked by two pairs. The parent's
			' FundRaisingProspectMovesPlanId maps to the child's property of the same name, and
			' the parent's TaskName maps to the child's FundRaisingProspectMovesPlanTaskName. Both
			' pairs flow ParentToChild, so the child side of the link is taken from this task.
			' Both are needed because TaskName alone is only the second half of the key.
			With DirectCast(lpActivities, ListPropertyInfo)
				.Name = "Activities"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
				.PropertyType = PropertyTypeEnum.ChildDataCollection
				.Caption = ""      
				.Description = ""      
				.IsValueType = false
				.Relationship.TargetCollectionInterface = GetType(ICustomerActivities)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("FundRaisingProspectMovesPlanId", "FundRaisingProspectMovesPlanId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("TaskName", "FundRaisingProspectMovesPlanTaskName", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(lpActivities)
			' ============================================================================================
			'	List/ParentLookupProperty: ProspectMovesPlan
			' ============================================================================================
			Dim lpProspectMovesPlan As New ListPropertyInfo
			' Linked to the plans collection by the plan id pair alone, with no TaskName pair,
			' unlike Activities. It is declared a NavigationProperty relationship even though its
			' PropertyType is ChildDataCollection.
			With DirectCast(lpProspectMovesPlan, ListPropertyInfo)
				.Name = "ProspectMovesPlan"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
				.PropertyType = PropertyTypeEnum.ChildDataCollection
				.Caption = "Prospect MovesPlan"
				.Description = "Prospect Customer"
				.IsValueType = false
				.Relationship.TargetCollectionInterface = GetType(IFundRaisingProspectMovesPlans)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("FundRaisingProspectMovesPlanId", "FundRaisingProspectMovesPlanId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.NavigationProperty
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(lpProspectMovesPlan)			
			' ============================================================================================
			'	Checked: SuccessTaskDescription
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			' This and the following properties have no ColumnName, so none of them is mapped to a
			' column of the table.
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "SuccessTaskDescription"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Success Task Description"
                .Description = "Dispalys Successful task description"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	Checked: UnSuccessfulTaskDescription
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "UnSuccessfulTaskDescription"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = ""      
                .Description = "Displays unsuccessful task description"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(sp)		' Append to the Schema
			oProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With DirectCast(oProp, CALNENIX.API.Core.BooleanValuePropertyInfo)
				' Boolean with no ColumnName and no DefaultValue, unlike the two mapped flags,
				' which default to False.
				.Name = "PreventRecursion"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Prevent Recursion"      
				.Description = ""      
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(oProp)
			' ============================================================================================
			'	Checked: ProspectPerTask
			' ============================================================================================
			op2 = New ObjectValuePropertyInfo
			' Object-valued property typed as ICustomer, with no column mapping or relationship.
			With DirectCast(op2, ObjectValuePropertyInfo)
				.Name = "ProspectPerTask"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Prospect Per Task"
                .Description = "Return the prospect to which the task is designated"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(op2)
			' ============================================================================================
			'	Checked: ProspectLastFirstName
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "ProspectLastFirstName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = ""      
				.Description = "Return the last first name of the designated prospect"      
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	Checked: PlanTypeCode
			' ============================================================================================
			sp = New StringValuePropertyInfo()
			With DirectCast(sp, StringValuePropertyInfo)
				.Name = "PlanTypeCode"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Plan Type "
                .Description = "Return the plan type which corresponds the task"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(sp)		' Append to the Schema
			' ============================================================================================
			'	Checked: TaskActivities
			' ============================================================================================
			op2 = New ObjectValuePropertyInfo
			With DirectCast(op2, ObjectValuePropertyInfo)
				' Typed ICustomerActivities like the Activities list, but as an unmapped object
				' value without relationship pairs. It is therefore not tied to the task's key the
				' way Activities is.
				.Name = "TaskActivities"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = ""      
				.Description = ""      
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
			End With
			oSchema.Add(op2)
			' The schema is registered only after all of its properties have been added.
			Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Shared, so binding code can get the item's property descriptors without a collection
		''' instance. It resolves the concrete task type and looks for a public static
		''' PropertyDescriptors on it or its base classes; FlattenHierarchy brings in inherited
		''' statics. If none is found, it falls back to TypeDescriptor.GetProperties on that type.
		''' </summary>
		Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim method As System.Reflection.MethodInfo
			' If this returns Nothing, the T.GetMethod call on the next line raises
			' NullReferenceException.
			Dim T As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask))
			' GetMethod by name alone throws AmbiguousMatchException if more than one public
			' static method named PropertyDescriptors matches.
			method = T.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
			If method Is Nothing Then Return TypeDescriptor.GetProperties(T)
			' Passing Nothing as target and arguments suits a shared method that takes no
			' parameters. DirectCast throws if the result is not a PropertyDescriptorCollection.
			Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

	End Class
	
End Namespace
