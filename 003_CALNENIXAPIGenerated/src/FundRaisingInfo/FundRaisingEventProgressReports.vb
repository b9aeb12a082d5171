' Holds a list of fund raising event progress report items and defines, in InitializeSchema, how
' each property maps to a column of FND_EVENT_PROGRESS_REPORT or to a related collection.
' InitializeSchema relies on InitializeClass having run first, because the schema takes its name
' from _ListInterface, which InitializeClass sets. Item, Add, AddNew, CreateNew and Remove are
' typed wrappers over the base collection. Fill(id) narrows the base filter to one report id
' before the base Fill runs. The shared PropertyDescriptors hands binding code the item columns by
' asking the resolved item type for its own ordered list.
Option Strict On
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace FundRaisingInfo

	''' <summary>
	''' ListBindable and Bindable mark the collection for data binding, and Serializable pairs with
	''' the SerializationInfo constructor below.
	''' </summary>
	<Serializable()>
	<ComponentModel.ListBindable(True)>
	<ComponentModel.Bindable(True)>
	<ComponentModel.Description("A collection of Fund Raising Event Progress Report objects")>
	Public Class FundRaisingEventProgressReports
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports

#Region " Methods "

#Region " Constructors "

		Public Sub New()

			MyBase.New()

		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

			MyBase.New(OrgId, OrgUnitId)

		End Sub

		''' <summary>
		''' Used for a collection owned by another business object; InitializeClass keeps a Name
		''' given here instead of replacing it with the default.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		''' <summary>
		''' Deserialization constructor; info and context go to the base class unchanged.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

#End Region

		''' <summary>
		''' Sets the collection's identity: its default name, the namespace enum value, and the
		''' interface and concrete types for both the list and its items.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			' Only an empty Name is replaced, so a name passed to the constructor survives;
			' Name.Length is read directly, so Name is expected to be non-Nothing here.
			If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventProgressReports"

			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo

			Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports)
			' The concrete list and item types are looked up from the interfaces through App, so
			' the classes actually used are whatever App maps those interfaces to.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

			Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

#Region " Methods "

		''' <summary>
		''' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0 to 2
		''' return items while 3 or -1 return Nothing. And evaluates both comparisons, which has no
		''' effect here because neither comparison has side effects.
		''' </summary>
		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(Me.Items(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads by one report id. The filter is reset first so that criteria from an earlier Fill
		''' do not combine with this one, the id is added as text (42 becomes "42"), and the
		''' parameterless base Fill then does the loading.
		''' </summary>
		Public Overridable Overloads Sub Fill(FundRaisingEventProgressReportId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports.Fill

			Me.Filter.Reset()
			Me.Filter.Add("FundRaisingEventProgressReportId", CStr(FundRaisingEventProgressReportId))
			Me.Fill()

		End Sub

		''' <summary>
		''' Returns the new item's index as Count - 1, which is correct when the base Add appends at
		''' the end: with 2 items before, Count becomes 3 and 2 is returned.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports.Add

			MyBase.Add(Item)
			Return Me.Count - 1

		End Function

		''' <summary>
		''' Typed wrapper over the base AddNew; DirectCast throws if the created object does not
		''' implement the item interface.
		''' </summary>
		Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports.AddNew

			Return DirectCast(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport)

		End Function

		''' <summary>
		''' Creates the item through BaseCreateNew and then sets IsNewObjectFlag itself, so the
		''' object is flagged as new whatever BaseCreateNew left in that flag.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports.CreateNew

			Dim NewItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			NewItem.IsNewObjectFlag = True
			Return DirectCast(NewItem, CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport)

		End Function

		Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports.Remove

			MyBase.Remove(Item)

		End Sub

#End Region

#Region " Schema "

		''' <summary>
		''' Builds the one schema for this collection, covering the table, key, column mappings,
		''' limits, defaults and two relationships, and then registers it in Schemas. Each property
		''' Name here must match the string the item class passes to Getter and Setter.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim Schema As CALNENIX.API.Core.ISchema
			Dim Property_AddedBy As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_AddedOn As CALNENIX.API.Core.DateValuePropertyInfo
			Dim Property_ChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_ChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
			Dim Property_ConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
			Dim Property_FundRaisingEventDetailId As CALNENIX.API.Core.LongValuePropertyInfo
			Dim Property_FundRaisingEventInfo As CALNENIX.API.Core.ListPropertyInfo
			Dim Property_FundRaisingEventProgressReportId As CALNENIX.API.Core.LongValuePropertyInfo
			Dim Property_FundRaisingEventProgressReportTemplateId As CALNENIX.API.Core.LongValuePropertyInfo
			Dim Property_MergeText1 As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_MergeText2 As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_ProgressReportTemplates As CALNENIX.API.Core.ListPropertyInfo
			Dim Property_RegistrationUrl As CALNENIX.API.Core.StringValuePropertyInfo
			Dim Property_ReportName As CALNENIX.API.Core.StringValuePropertyInfo

			Schema = New CALNENIX.API.Core.Schema

			' Reads _ListInterface, so InitializeClass must already have set it; otherwise
			' FullName would be called on Nothing.
			Schema.Name = Me._ListInterface.FullName
			Schema.ItemCaption = "Fund Raising Event Progress Report"
			Schema.TableName = "FND_EVENT_PROGRESS_REPORT"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			'  FundRaisingEventProgressReportId
			'   ---------------------------------------------
			Property_FundRaisingEventProgressReportId = New LongValuePropertyInfo
			' KeyPosition 1 makes this the first key column, and it is the only property here that
			' has a KeyPosition; it is also required and marked read-only on update.
			With Property_FundRaisingEventProgressReportId
				.Name = "FundRaisingEventProgressReportId"
				.ColumnName = "FND_EVENT_PROGRESS_REPORT_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Fund Raising Event Progress Report Id"
				.Description = "Fund Raising Event Progress Report Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = CLng(0)
				' The range is 0 to 999999999999 (twelve nines), which is narrower than both Long
				' and the bigint column.
				.MaxValue = CLng(999999999999)
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "bigint"
			End With
			Schema.Add(Property_FundRaisingEventProgressReportId)

			'  FundRaisingEventProgressReportTemplateId
			'   ---------------------------------------------
			Property_FundRaisingEventProgressReportTemplateId = New LongValuePropertyInfo
			' Unlike the key, the template id is neither required nor read-only, and it is the
			' join value for ProgressReportTemplates below.
			With Property_FundRaisingEventProgressReportTemplateId
				.Name = "FundRaisingEventProgressReportTemplateId"
				.ColumnName = "FND_EVENT_PROGRESS_REPORT_TEMPLATE_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Fund Raising Event Progress Report Template Id"
				.Description = "Fund Raising Event Progress Report Template Id"
				.IsValueType = True
				.MinValue = CLng(0)
				.MaxValue = CLng(999999999999)
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "bigint"
			End With
			Schema.Add(Property_FundRaisingEventProgressReportTemplateId)

			'  FundRaisingEventDetailId
			'   ---------------------------------------------
			Property_FundRaisingEventDetailId = New LongValuePropertyInfo
			' This id is optional and editable, and it is the join value for FundRaisingEventInfo
			' below.
			With Property_FundRaisingEventDetailId
				.Name = "FundRaisingEventDetailId"
				.ColumnName = "FND_EVENT_DETAIL_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Fund Raising Event Detail Id"
				.Description = "Fund Raising Event Detail Id"
				.IsValueType = True
				.MinValue = CLng(0)
				.MaxValue = CLng(999999999999)
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "bigint"
			End With
			Schema.Add(Property_FundRaisingEventDetailId)

			'  ReportName
			'   ---------------------------------------------
			Property_ReportName = New StringValuePropertyInfo
			With Property_ReportName
				.Name = "ReportName"
				.ColumnName = "REPORT_NAME"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Report Name"
				.Description = "Report Name"
				.IsValueType = True
				.MaxLength = CInt(80)
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "varchar"
			End With
			Schema.Add(Property_ReportName)

			'  MergeText1
			'   ---------------------------------------------
			Property_MergeText1 = New StringValuePropertyInfo
			With Property_MergeText1
				.Name = "MergeText1"
				.ColumnName = "MERGE_TEXT_1"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Merge Text 1"
				.Description = "Merge Text 1"
				.IsValueType = True
				' Both merge texts allow up to 2000 characters, compared with 80 for ReportName
				' and 150 for RegistrationUrl.
				.MaxLength = CInt(2000)
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "varchar"
			End With
			Schema.Add(Property_MergeText1)

			'  MergeText2
			'   ---------------------------------------------
			Property_MergeText2 = New StringValuePropertyInfo
			With Property_MergeText2
				.Name = "MergeText2"
				.ColumnName = "MERGE_TEXT_2"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Merge Text 2"
				.Description = "Merge Text 2"
				.IsValueType = True
				.MaxLength = CInt(2000)
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "varchar"
			End With
			Schema.Add(Property_MergeText2)

			'  RegistrationUrl
			'   ---------------------------------------------
			Property_RegistrationUrl = New StringValuePropertyInfo
			With Property_RegistrationUrl
				.Name = "RegistrationUrl"
				.ColumnName = "REGISTRATION_URL"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Registration Url"
				.Description = "Registration Url"
				.IsValueType = True
				.MaxLength = CInt(150)
				.AccessModifier = AccessModifiers.PublicAccessor
				' TypeRef here is URL rather than varchar, unlike the other string columns.
				.TypeRef = "URL"
			End With
			Schema.Add(Property_RegistrationUrl)

			'  AddedBy
			'   ---------------------------------------------
			Property_AddedBy = New StringValuePropertyInfo
			With Property_AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				' AddedBy is required, limited to 20 characters and set to uppercase
				' capitalization; ChangedBy below shares the USER_ID type but is not required.
				.IsRequired = True
				.MaxLength = CInt(20)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "USER_ID"
			End With
			Schema.Add(Property_AddedBy)

			'  AddedOn
			'   ---------------------------------------------
			Property_AddedOn = New DateValuePropertyInfo
			With Property_AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' Date.Today is evaluated once, when this schema is built, so the default is the
				' date of that moment and not the date each record is added.
				.DefaultValue = Date.Today.Date
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "datetime"
			End With
			Schema.Add(Property_AddedOn)

			'  ChangedBy
			'   ---------------------------------------------
			Property_ChangedBy = New StringValuePropertyInfo
			With Property_ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = CInt(20)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "USER_ID"
			End With
			Schema.Add(Property_ChangedBy)

			'  ChangedOn
			'   ---------------------------------------------
			Property_ChangedOn = New DateValuePropertyInfo
			With Property_ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "datetime"
			End With
			Schema.Add(Property_ChangedOn)

			'  ConcurrencyId
			'   ---------------------------------------------
			Property_ConcurrencyId = New LongValuePropertyInfo
			With Property_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ColumnProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				' The default is 0, and unlike the id columns the range reaches down to
				' -999999999999.
				.DefaultValue = 0
				.MinValue = CLng(-999999999999)
				.MaxValue = CLng(999999999999)
				.AccessModifier = AccessModifiers.PublicAccessor
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(Property_ConcurrencyId)

			'  ProgressReportTemplates
			'   ---------------------------------------------
			Property_ProgressReportTemplates = New ListPropertyInfo
			' Here Type is the templates collection interface; the RelationshipPair maps this
			' item's FundRaisingEventProgressReportTemplateId to the same-named property on the
			' targets, with FromContainerOnly propagation and relationship type ContainerIsParent.
			With Property_ProgressReportTemplates
				.Name = "ProgressReportTemplates"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplates)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.BusinessObject
				.Caption = "Prize Awards"
				.Description = "Prize Awards"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplates)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventProgressReportTemplateId", "FundRaisingEventProgressReportTemplateId", True, ValuePropogationFlags.FromContainerOnly))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ContainerIsParent
				.AccessModifier = AccessModifiers.PublicAccessor
			End With
			Schema.Add(Property_ProgressReportTemplates)

			'  FundRaisingEventInfo
			'   ---------------------------------------------
			Property_FundRaisingEventInfo = New ListPropertyInfo
			' Here Type is the single-item detail interface while TargetCollectionInterface is the
			' details collection; MaxOccurs is 1, the key pair is FundRaisingEventDetailId, and
			' the type is ContainerIsChild, the opposite of ProgressReportTemplates.
			With Property_FundRaisingEventInfo
				.Name = "FundRaisingEventInfo"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.BusinessObject
				.Caption = "FundRaising Event Info"
				.Description = "FundRaising Event Info"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.FromContainerOnly))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ContainerIsChild
				.AccessModifier = AccessModifiers.PublicAccessor
			End With
			Schema.Add(Property_FundRaisingEventInfo)

			Me.Schemas.Add(Schema)

		End Sub

#End Region

		''' <summary>
		''' Lets binding code get item descriptors without an instance. It looks for a public shared
		''' PropertyDescriptors method on the resolved item type, where FlattenHierarchy also
		''' includes inherited shared members, and invokes it with no target and no arguments.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim itemType As Type = CALNENIX.API.Core.ApplicationFacade.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReport))
			Dim staticMethod As Reflection.MethodInfo = _
				itemType.GetMethod("PropertyDescriptors", _
												   Reflection.BindingFlags.Static _
												   Or Reflection.BindingFlags.Public _
												   Or Reflection.BindingFlags.FlattenHierarchy)
			' With no such method, TypeDescriptor returns every property in its default order,
			' without the Bindable filter or the fixed column order.
			If staticMethod Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
			Else
				' When the item type is FundRaisingEventProgressReport, this returns its
				' Bindable-only list sorted by its twelve-name array; the cast throws if the
				' method found returns any other type.
				Return DirectCast(staticMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If

		End Function

#End Region


	End Class

End Namespace
