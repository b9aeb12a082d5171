' Holds a list of customer volunteer skill items and defines the schema of the CUS_VOLUNTEER_SKILL
' table they map to. InitializeClass records the list and item interfaces and resolves their
' concrete types through App. InitializeSchema then describes each column, with MasterCustomerId,
' SubCustomerId and SkillCode as key positions 1 to 3. The Fill overload narrows loading to one
' customer and skill by setting the shared Filter before it calls the base Fill. Typed Item, Add,
' AddNew, CreateNew and Remove wrap the base collection so callers work with
' ICustomerVolunteerSkill, and PropertyDescriptors defers to the item type for binding metadata.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
	''' <summary>
	''' ListBindable(True) and Bindable(True) mark the collection as a data-binding source for
	''' designers.
	''' </summary>
	<Serializable, ListBindable(True), Bindable(True)> _
	<Description("A collection of Customer Volunteer Skill objects")> _
	Public Class CustomerVolunteerSkills
		Inherits BusinessObjectCollection
		Implements ICustomerVolunteerSkills

#Region " Constructors "

		Public Sub New()
			MyBase.new()
		End Sub

		''' <summary>
		''' Scopes the collection to an organization and organization unit. Storing those values is
		''' left to the base class.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.new(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the list as a named child of ParentObject. InitializeClass supplies a default
		''' name only when Name is empty, so a name set here before it runs is kept.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.new(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.new(info, context)
		End Sub

#End Region

#Region " Properties and Methods "

		''' <summary>
		''' Sets the identity the base collection relies on. Each interface is assigned before the
		''' GetAPITypeForInterface call that resolves its concrete type, and InitializeSchema also
		''' reads _ListInterface. Changing this order would leave those lookups with Nothing.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then Name = "CustomerVolunteerSkills"
			CALNENIXNamespace = NamespaceEnum.CustomerInfo
			_ListInterface = GetType(ICustomerVolunteerSkills)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(ICustomerVolunteerSkill)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Shadows the base indexer so it returns the typed item. An index outside 0 to Count-1
		''' returns Nothing instead of throwing: both Item(-1) and Item(Items.Count) return Nothing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerVolunteerSkill Implements ICustomerVolunteerSkills.Item
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(MyBase.Item(nIndex), ICustomerVolunteerSkill)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads rows for one customer skill. The three filter fields are exactly the schema's key
		''' positions 1 to 3, so this is a lookup by the full key.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal SkillCode As String)
			' Reset clears criteria left by any earlier Fill, so they do not combine with the new
			' ones.
			Filter.Reset()
			Filter.Add("MasterCustomerId", MasterCustomerId)
			' Filter values are passed as strings, so the sub customer number is converted first;
			' for example, 0 becomes "0".
			Filter.Add("SubCustomerId", CType(SubCustomerId, String))
			Filter.Add("SkillCode", SkillCode)
			' The parameterless base Fill then runs with the filter just built.
			Fill()
		End Sub

		''' <summary>
		''' Returns the new item's index on the assumption that MyBase.Add appends at the end. With
		''' 3 items before the call, Count becomes 4 and the method returns 3.
		''' </summary>
		Public Shadows Function Add(ByVal Item As ICustomerVolunteerSkill) As Integer
			MyBase.Add(Item)
			Return Count - 1
		End Function

		Public Function AddNew() As ICustomerVolunteerSkill Implements ICustomerVolunteerSkills.AddNew
			' DirectCast throws if the base AddNew returns an object that does not implement
			' ICustomerVolunteerSkill.
			Return DirectCast(MyBase.AddNew, ICustomerVolunteerSkill)
		End Function

		''' <summary>
		''' Builds an item through BaseCreateNew and sets IsNewObjectFlag before handing it out.
		''' This method makes no Add call of its own, so the caller decides whether the item joins
		''' the list.
		''' </summary>
		Public Function CreateNew() As ICustomerVolunteerSkill Implements ICustomerVolunteerSkills.CreateNew
			Dim item As IBusinessObject = MyBase.BaseCreateNew
			item.IsNewObjectFlag = True
			Return DirectCast(item, ICustomerVolunteerSkill)
		End Function

		Public Shadows Sub Remove(ByVal Item As ICustomerVolunteerSkill)
			MyBase.Remove(Item)
		End Sub

#End Region

#Region " Schema Definition "

		''' <summary>
		''' Builds one Schema describing CUS_VOLUNTEER_SKILL and then registers it. Each Name is the
		''' property name that filters such as Fill's use, and each ColumnName is the matching
		''' database column.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim schema As ISchema = New Schema
			' The schema takes its name from the list interface's full name, which is why
			' InitializeClass must set _ListInterface before this runs.
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Customer Volunteer Skill"
			schema.TableName = "CUS_VOLUNTEER_SKILL"
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' First key column. It is required, upper-cased and left-padded with "0" up to the
			' runtime CustomerIDLength; with a length of 8, for example, "12345" is padded to
			' "00012345".
			Dim p1 As New StringValuePropertyInfo With {
							.Name = "MasterCustomerId",
							.ColumnName = "MASTER_CUSTOMER_ID",
							.Type = GetType(String),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Master Customer Id",
							.Description = "This value property displays the master customer ID.",
							.IsValueType = True,
							.IsRequired = True,
							.KeyPosition = 1,
							.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
							.Capitalization = CapitalizationRuleEnum.Upcase,
							.PaddingDirection = StringPaddingDirectionEnum.Left,
							.PaddingCharacter = "0"c,
							.PaddingPrefix = "",
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "CUSTOMER_ID"
							}
			schema.Add(p1)

			' Second key column. It is required, limited to -999 through 999, and defaults to 0.
			Dim p2 As New IntegerValuePropertyInfo With {
							.Name = "SubCustomerId",
							.ColumnName = "SUB_CUSTOMER_ID",
							.Type = GetType(Integer),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Sub Customer Id",
							.Description = "This value property displays the sub customer ID.",
							.IsValueType = True,
							.IsRequired = True,
							.KeyPosition = 2,
							.DefaultValue = 0,
							.MinValue = -999,
							.MaxValue = 999,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "SUB_SEQUENCE"
							}
			schema.Add(p2)

			' The evaluator identity pair is formatted like the customer key, but neither field is
			' required or part of the key. A skill row can therefore exist without an evaluator.
			Dim p7 As New StringValuePropertyInfo With {
							.Name = "EvaluatedByMasterCustomerId",
							.ColumnName = "EVALUATED_BY_MAST_CUST_ID",
							.Type = GetType(String),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Evaluated By Master Customer Id",
							.Description = "This value property displays the Evaluated By Master Customer ID.",
							.IsValueType = True,
							.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
							.Capitalization = CapitalizationRuleEnum.Upcase,
							.PaddingDirection = StringPaddingDirectionEnum.Left,
							.PaddingCharacter = "0"c,
							.PaddingPrefix = "",
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "CUSTOMER_ID"
							}
			schema.Add(p7)

			Dim p8 As New IntegerValuePropertyInfo With {
							.Name = "EvaluatedBySubCustomerId",
							.ColumnName = "EVALUATED_BY_SUB_CUST_ID",
							.Type = GetType(Integer),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Evaluated By Sub Customer Id",
							.Description = "This value property displays the Evaluated By Sub Customer ID.",
							.IsValueType = True,
							.DefaultValue = 0,
							.MinValue = -999,
							.MaxValue = 999,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "SUB_SEQUENCE"
							}
			schema.Add(p8)

			' Optional free text, capped at 255 characters.
			Dim p5 As New StringValuePropertyInfo With {
							.Name = "Comments",
							.ColumnName = "COMMENTS",
							.Type = GetType(String),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Comments",
							.Description = "This value property displays any comments.",
							.IsValueType = True,
							.MaxLength = 255,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "COMMENTS_MEDIUM"
							}
			schema.Add(p5)

			' Audit columns: AddedBy and AddedOn are required, while ChangedBy and ChangedOn carry
			' no IsRequired flag. Both user fields are upper-cased and capped at 20 characters.
			Dim pCommonAddedBy As New StringValuePropertyInfo With {
							.Name = "AddedBy",
							.ColumnName = "ADDOPER",
							.Type = GetType(String),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Added By",
							.Description = "This value property displays the name of the person who added the record.",
							.IsValueType = True,
							.IsRequired = True,
							.MaxLength = 20,
							.Capitalization = CapitalizationRuleEnum.Upcase,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "USER_ID"
							}
			schema.Add(pCommonAddedBy)

			' Date.Today.Date is evaluated once, when this schema is built, and that value becomes
			' the default.
			Dim pCommonAddedOn As New DateValuePropertyInfo With {
							.Name = "AddedOn",
							.ColumnName = "ADDDATE",
							.Type = GetType(Date),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Added On",
							.Description = "This value property displays the date the record was added.",
							.IsValueType = True,
							.IsRequired = True,
							.DefaultValue = Date.Today.Date,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "datetime"
							}
			schema.Add(pCommonAddedOn)

			Dim pCommonModifiedBy As New StringValuePropertyInfo With {
							.Name = "ChangedBy",
							.ColumnName = "MODOPER",
							.Type = GetType(String),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Changed By",
							.Description = "This value property displays the name of the person who last modified the record.",
							.IsValueType = True,
							.MaxLength = 20,
							.Capitalization = CapitalizationRuleEnum.Upcase,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "USER_ID"
							}
			schema.Add(pCommonModifiedBy)

			Dim pCommonModifiedOn As New DateValuePropertyInfo With {
							.Name = "ChangedOn",
							.ColumnName = "MODDATE",
							.Type = GetType(Date),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Changed On",
							.Description = "This value property displays the date the record was last modified.",
							.IsValueType = True,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "datetime"
							}
			schema.Add(pCommonModifiedOn)

			' Concurrency counter. It is required, defaults to 0, and is limited to plus or minus
			' 999999999999.
			Dim pCommonConcurrencyId As New LongValuePropertyInfo With {
							.Name = "ConcurrencyId",
							.ColumnName = "CONCURRENCY_ID",
							.Type = GetType(Long),
							.PropertyType = PropertyTypeEnum.Value,
							.Caption = "Concurrency Id",
							.Description = "This value property displays the concurrency ID.",
							.IsValueType = True,
							.IsRequired = True,
							.DefaultValue = 0,
							.MinValue = -999999999999,
							.MaxValue = 999999999999,
							.AccessModifier = AccessModifiers.Public,
							.TypeRef = "CONCURRENCY_ID"
							}
			schema.Add(pCommonConcurrencyId)

			' Third key column, a code drawn from Type SKILL in Subsystem VOL.
			Dim p3 As New CodePropertyInfo With {
										.Name = "SkillCode",
										.ColumnName = "SKILL_CODE",
										.IsValueType = True,
										.PropertyType = PropertyTypeEnum.Code,
										.Type = GetType(AppCode),
										.Caption = "Skill Code",
										.Description = "This code property displays the Skill code.",
										.KeyPosition = 3,
										.IsRequired = True,
										.AccessModifier = AccessModifiers.Public
										}
			' Setting IsReadOnly.OnUpdate stops this key column from changing when an existing row
			' is updated.
			p3.IsReadOnly.OnUpdate = True
			p3.Parameters.Add(New CodeParameter("Type", "SKILL", False))
			p3.Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
			schema.Add(p3)

			' Optional code drawn from Type SKILL_LEVEL in Subsystem VOL.
			Dim p4 As New CodePropertyInfo With {
										.Name = "SkillLevelCode",
										.ColumnName = "SKILL_LEVEL_CODE",
										.IsValueType = True,
										.PropertyType = PropertyTypeEnum.Code,
										.Type = GetType(AppCode),
										.Caption = "Skill Level Code",
										.Description = "This code property displays the Skill Level code.",
										.AccessModifier = AccessModifiers.Public
										}
			p4.Parameters.Add(New CodeParameter("Type", "SKILL_LEVEL", False))
			p4.Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
			schema.Add(p4)

			Dim p6 As New CodePropertyInfo With {
										.Name = "SkillLevelEvaluationCode",
										.ColumnName = "SKILL_LEVEL_EVALUATION_CODE",
										.IsValueType = True,
										.PropertyType = PropertyTypeEnum.Code,
										.Type = GetType(AppCode),
										.Caption = "Skill Level Evaluation Code",
										.Description = "This code property displays the Skill Level Evaluation code.",
										.AccessModifier = AccessModifiers.Public
										}
			' Unlike the two codes above, this one gets only a Type parameter and no Subsystem
			' parameter.
			p6.Parameters.Add(New CodeParameter("Type", "SKILL_LEVEL_EVALUATION", False))
			schema.Add(p6)

			' The schema is registered only after all of its properties have been added.
			Schemas.Add(schema)
		End Sub

		''' <summary>
		''' Gets binding descriptors from the item type, not from the list. If that type has a
		''' public shared PropertyDescriptors method, its ordered result is used; FlattenHierarchy
		''' also finds one inherited from a base class. Otherwise TypeDescriptor returns the type's
		''' default property set.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim apiType As Type = App.GetAPITypeForInterface(GetType(ICustomerVolunteerSkill))
			Dim meth As Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			If meth Is Nothing Then
				Return TypeDescriptor.GetProperties(apiType)
			Else
				' Passing Nothing as both target and arguments suits a shared method with no
				' parameters. If the found method took parameters, Invoke would throw.
				Return CType(meth.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class
End Namespace
