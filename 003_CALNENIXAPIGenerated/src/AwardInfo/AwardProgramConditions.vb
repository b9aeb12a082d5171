' Holds and loads a bindable list of award program condition items backed by the
' AWD_PROGRAM_CONDITION table. InitializeClass sets the collection name, the AwardInfo namespace
' and the list and item types, each resolved from its interface through App. InitializeSchema
' builds the single schema that maps each item property to a column, with its limits and defaults.
' The typed members cast between IAwardProgramCondition and the base IBusinessObject and pass the
' work to the base collection. Fill(AwardConditionId) narrows the base filter before loading.
' PropertyDescriptors reaches the item class's own static method by reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace AwardInfo
	<Serializable(), _
	  Description("A collection of Award Program Condition objects"), _
	  ListBindable(True), _
	  Bindable(true)> _
	Public Class AwardProgramConditions
		Inherits BusinessObjectCollection
		Implements IAwardProgramConditions

#Region " Factory Methods "

		Public Sub New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Keeps a Name already passed to the constructor and uses "AwardProgramConditions" only
		''' when it is empty. The list and item types come from App.GetAPITypeForInterface, so the
		''' concrete classes are whatever App maps to the two interfaces.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then
				Name = "AwardProgramConditions"
			End If
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AwardInfo
			_ListInterface = GetType(IAwardProgramConditions)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IAwardProgramCondition)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

		''' <summary>
		''' Returns Nothing instead of throwing for an out-of-range index. For example, with 3
		''' items, index 3 or -1 gives Nothing, while index 2 gives the third item.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAwardProgramCondition
			Get
				If (nIndex >= 0) And (nIndex < Items.Count) Then Return DirectCast(MyBase.Item(nIndex), IAwardProgramCondition)
				Return Nothing
			End Get
		End Property


		''' <summary>
		''' Resets the filter first, so criteria from an earlier fill do not combine with this one.
		''' It then adds the single AwardConditionId criterion and calls the parameterless Fill,
		''' which loads using that filter. Reordering these steps would load with a stale or empty
		''' filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal AwardConditionId As Long)
			Filter.Reset()
			Filter.Add("AwardConditionId", AwardConditionId)
			Fill()
		End Sub

		''' <summary>
		''' Returns Count - 1 as the new item's position. For example, after a fifth item is added,
		''' it returns 4.
		''' </summary>
		Public Shadows Function Add(ByVal Item As IAwardProgramCondition) As Integer
			MyBase.Add(DirectCast(Item, IBusinessObject))
			Return Count - 1
		End Function

		''' <summary>
		''' Casts Me to BindingList(Of IBusinessObject) so the call reaches the base AddNew. Calling
		''' AddNew on Me would bind to this shadowing method and recurse.
		''' </summary>
		Public Shadows Function AddNew() As IAwardProgramCondition
			Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), IAwardProgramCondition)
		End Function

		''' <summary>
		''' Marks the object from BaseCreateNew as new before returning it.
		''' </summary>
		Public Shadows Function CreateNew() As IAwardProgramCondition
			Dim obj As IBusinessObject
			obj = BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return DirectCast(obj, IAwardProgramCondition)
		End Function

		Public Shadows Sub Remove(ByVal Item As IAwardProgramCondition)
			MyBase.Remove(DirectCast(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Builds one schema named after the list interface and adds it to Schemas. The fields
		''' declared above are filled in the same order that the Add calls place them into the
		''' schema.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim s As ISchema = New Schema()
			Dim OrganizationUnitId As StringValuePropertyInfo
			Dim AwardConditionId As LongValuePropertyInfo
			Dim AwardId As LongValuePropertyInfo
			Dim Description As StringValuePropertyInfo
			Dim AddedBy As StringValuePropertyInfo
			Dim AddedOn As DateValuePropertyInfo
			Dim ChangedBy As StringValuePropertyInfo
			Dim ChangedOn As DateValuePropertyInfo
			Dim ConcurrencyId As LongValuePropertyInfo
			Dim SortOrder As IntegerValuePropertyInfo
			Dim ConditionTypeCode As CodePropertyInfo

			s.Name = _ListInterface.FullName
			s.ItemCaption = "Award Program Condition"
			s.TableName = "AWD_PROGRAM_CONDITION"
			s.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			' Both organization fields are required, uppercase, at most 8 characters, and typed
			' with the ORG reference.
			Dim OrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo()
			With OrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Organization Id"
				.Description = "This value property displays the name of the organization."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "ORG"
			End With
			s.Add(OrganizationId)
			OrganizationUnitId = New StringValuePropertyInfo()
			With OrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Organization Unit."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "ORG"
			End With
			s.Add(OrganizationUnitId)
			' AwardConditionId is the only field with a KeyPosition, so it alone forms the key. It
			' is auto-numbered with the number generated upfront, and its range is 0 to
			' 999999999999.
			AwardConditionId = New LongValuePropertyInfo()
			With AwardConditionId
				.Name = "AwardConditionId"
				.ColumnName = "AWARD_CONDITION_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Award Condition Id"
				.Description = "This value property displays the Award Condition Id."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "NUMERIC_ID"
			End With
			s.Add(AwardConditionId)
			AwardId = New LongValuePropertyInfo()
			With AwardId
				.Name = "AwardId"
				.ColumnName = "AWARD_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Award Id"
				.Description = "This value property displays the Award Id."
				.IsValueType = True
				.IsRequired = True
				' Unlike AwardConditionId, AwardId also accepts negative values, from
				' -999999999999 to 999999999999.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "NUMERIC_ID"
			End With
			s.Add(AwardId)
			Description = New StringValuePropertyInfo()
			With Description
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Description"
				.Description = "This value property displays the Description for condition."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 4000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "LONG_MESSAGE_TEXT"
				.IsAvailableforAdvancedSearch = True
			End With
			s.Add(Description)
			AddedBy = New StringValuePropertyInfo()
			With AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who added this record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "USER_ID"
			End With
			s.Add(AddedBy)
			AddedOn = New DateValuePropertyInfo()
			With AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Added On"
				.Description = "This value property displays the date when the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "datetime"
			End With
			s.Add(AddedOn)
			' ChangedBy and ChangedOn are not marked IsRequired, whereas AddedBy and AddedOn are.
			ChangedBy = New StringValuePropertyInfo()
			With ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Changed By"
				.Description = "This value property displays the name of the user that last modified this record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "USER_ID"
			End With
			s.Add(ChangedBy)
			ChangedOn = New DateValuePropertyInfo()
			With ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Changed On"
				.Description = "This value property displays the date when this record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "datetime"
			End With
			s.Add(ChangedOn)
			' ConcurrencyId defaults to 0 and is required, with the same signed range as AwardId.
			ConcurrencyId = New LongValuePropertyInfo()
			With ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "CONCURRENCY_ID"
			End With
			s.Add(ConcurrencyId)
			' SortOrder defaults to 0 and is limited to 0 through 999.
			SortOrder = New IntegerValuePropertyInfo()
			With SortOrder
				.Name = "SortOrder"
				.ColumnName = "SORT_ORDER"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Primitive
				.Caption = "Sort Order"
				.Description = ""
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.TypeRef = "SORT_ORDER"
			End With
			s.Add(SortOrder)
			' Values for the condition type come from the code list chosen by the parameters
			' SUBSYSTEM AWD and TYPE CONDITION_TYPE. A new item defaults to the code
			' CONDITION_TEXT.
			ConditionTypeCode = New CodePropertyInfo()
			With ConditionTypeCode
				.Name = "ConditionTypeCode"
				.ColumnName = "CONDITION_TYPE_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.AppCode
				.Type = GetType(AppCode)
				.Caption = "Condition Type "
				.Description = ""
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
				.Parameters.Add(New CodeParameter("TYPE", "CONDITION_TYPE", False))
				.DefaultValue = "CONDITION_TEXT"
			End With
			s.Add(ConditionTypeCode)
			Schemas.Add(s)
		End Sub
		''' <summary>
		''' Looks up a public static PropertyDescriptors on the item type, with FlattenHierarchy so
		''' that a static method inherited from a base class is also found. When the method is
		''' found, it is invoked with no target and no arguments, which for the item class gives the
		''' ordered bindable list.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim m As System.Reflection.MethodInfo
			Dim t As Type
			t = App.GetAPITypeForInterface(GetType(IAwardProgramCondition))
			m = t.GetMethod("PropertyDescriptors", _
				 System.Reflection.BindingFlags.Public Or _
				 System.Reflection.BindingFlags.Static Or _
				 System.Reflection.BindingFlags.FlattenHierarchy)
			' When the item type has no such method, the result falls back to
			' TypeDescriptor.GetProperties, which applies no Bindable filter and no fixed order.
			If m Is Nothing Then
				Return TypeDescriptor.GetProperties(t)
			Else
				Return DirectCast(m.Invoke(Nothing, CType(Nothing, Object())), PropertyDescriptorCollection)
			End If
		End Function

	End Class
End Namespace
