' Provides a typed collection of fund-raising recognition level records on top of the shared
' business object collection. InitializeClass resolves the concrete list and item types from their
' interfaces through [Global].App, and InitializeSchema builds the column map for
' FND_RECOGNITION_LEVEL from _ListInterface. That means InitializeSchema relies on InitializeClass
' having already set _ListInterface. Fill narrows the load to one five-part key before calling the
' base Fill. The typed members cast base results to the item interface. PropertyDescriptors
' exposes the item's properties for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
	<Serializable()>
	<ListBindable(True)>
	<Bindable(True)>
	<Description("A collection of FundRaisingRecognitionLevel objects.")>
	Public Class FundRaisingRecognitionLevels

		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevels

		''' <summary>
		''' Leaves all setup to the base default constructor.
		''' </summary>
		Public Sub New()

		End Sub

		''' <summary>
		''' Scopes the new collection to an organization and org unit by passing both straight to
		''' the base.
		''' </summary>
		Public Sub New(
			 ByVal OrgId As String,
			 ByVal OrgUnitId As String)
			MyBase.New(OrgId,
			 OrgUnitId)
		End Sub

		''' <summary>
		''' Ties the collection to a parent object under the given name; a non-empty name survives
		''' InitializeClass unchanged.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor: the base restores the collection's state from the
		''' serialized data.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#Region "Class Initialization"
		Protected Overrides Sub InitializeClass()
			' Only an empty name is replaced with the default, so a name given through the
			' constructor is kept.
			If Me.Name.Length = 0 Then Me.Name = "FundRaisingRecognitionLevels"
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
			_ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevels)
			' The concrete list class is looked up from the interface at run time rather than
			' named here, so callers depend only on the interface.
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Returns Nothing instead of throwing when the index is out of range. With three items,
		''' indexes 0 to 2 return items, while -1 or 3 return Nothing.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					' Items that do not implement IFundRaisingRecognitionLevel make this CType
					' throw an InvalidCastException.
					Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)
				End If
				Return Nothing
			End Get
		End Property

#End Region

#Region "Standard Methods"
		''' <summary>
		''' Loads the records matching one full key: organization, org unit, structure, customer
		''' type and level code. Together these cover all five KeyPosition entries in the schema.
		''' </summary>
		Public Overridable Overloads Sub Fill(
				ByVal OrganizationId As String,
				ByVal OrganizationUnitId As String,
				ByVal RecognitionStructure As String,
				ByVal CustomerTypeCode As String,
				ByVal RecognitionLevelCode As String)
			' Clears criteria left from an earlier call, so each Fill filters only by the values
			' passed now.
			Me.Filter.Reset()
			Me.Filter.Add("OrganizationId", OrganizationId)
			Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Me.Filter.Add("CustomerTypeCode", CustomerTypeCode)
			Me.Filter.Add("RecognitionStructure", RecognitionStructure)
			Me.Filter.Add("RecognitionLevelCode", RecognitionLevelCode)
			Me.Fill()
		End Sub

		''' <summary>
		''' Returns Count - 1, which is the new item's index when the base appends it at the end.
		''' Adding to a two-item collection returns 2.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel) As Integer
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel
			Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)
		End Function

		''' <summary>
		''' Unlike AddNew, this sets IsNewObjectFlag on the object itself before returning it typed
		''' as a recognition level.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel
			Dim obj As CALNENIX.API.Core.IBusinessObject
			obj = MyBase.BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return CType(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)
		End Function

		''' <summary>
		''' Removal is left entirely to the base collection.
		''' </summary>
		Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)
			MyBase.Remove(Item)
		End Sub
#End Region

#Region "Schema"
		''' <summary>
		''' Describes each property's column, type, caption, limits and key position. The schema is
		''' named after _ListInterface, so InitializeClass must have run first or FullName fails on
		''' Nothing.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "FundRaising Recognition Level"
			Schema.TableName = "FND_RECOGNITION_LEVEL"
			Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			Dim sStringOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
			With sStringOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Organization"
				.Description = "This value property diisplays the organization ID."
				.IsValueType = True
				.IsRequired = True
				' Key columns may be set when a record is created but not changed on update, which
				' keeps a saved record's identity fixed.
				.IsReadOnly.OnUpdate = True
				' Key order is OrganizationId 1, OrganizationUnitId 2, RecognitionStructure 3,
				' CustomerTypeCode 4, RecognitionLevelCode 5. This differs from the order the
				' properties are added to the schema.
				.KeyPosition = 1
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "ORG"
			End With
			Schema.Add(sStringOrganizationId)

			Dim sStringOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
			With sStringOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "ORG"
			End With
			Schema.Add(sStringOrganizationUnitId)

			Dim bBooleanActiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
			With bBooleanActiveFlag
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Active"
				.Description = "This value property allows for the setting of the Active flag."
				.IsValueType = True
				' New records start active unless set otherwise.
				.DefaultValue = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "YES_NO"
			End With
			Schema.Add(bBooleanActiveFlag)

			Dim dMinimumAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
			With dMinimumAmount
				.Name = "MinimumAmount"
				.ColumnName = "MIN_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Minimum Amount"
				.Description = "This value property displays the minimum amount."
				.IsValueType = True
				.IsRequired = True
				' MinimumAmount is required and starts at 0. MaximumAmount below has no default
				' and is optional, but both share the same range.
				.DefaultValue = 0
				.MinValue = 0D
				' This range allows up to 13 digits before the decimal point and 2 after it, and
				' rejects negative amounts.
				.MaxValue = 9999999999999.99D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "AMOUNT"
			End With
			Schema.Add(dMinimumAmount)

			Dim dMaximumAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
			With dMaximumAmount
				.Name = "MaximumAmount"
				.ColumnName = "MAX_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Maximum Amount"
				.Description = "This value property displays the maximum amount."
				.IsValueType = True
				.MinValue = 0D
				.MaxValue = 9999999999999.99D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "AMOUNT"
			End With
			Schema.Add(dMaximumAmount)

			Dim sStringAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
			With sStringAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				' The adding user is required, while ChangedBy below is not, since a record that
				' was never modified has no modifier.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "USER_ID"
			End With
			Schema.Add(sStringAddedBy)

			Dim rDateTimeAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
			With rDateTimeAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "datetime"
			End With
			Schema.Add(rDateTimeAddedOn)

			Dim sStringChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
			With sStringChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "USER_ID"
			End With
			Schema.Add(sStringChangedBy)

			Dim rDateTimeChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
			With rDateTimeChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "datetime"
			End With
			Schema.Add(rDateTimeChangedOn)

			Dim lLongConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
			With lLongConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0L
				' ConcurrencyId holds at most 12 digits and never goes below zero.
				.MaxValue = 999999999999L
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(lLongConcurrencyId)

			Dim sStringRecognitionStructure As New CALNENIX.API.Core.StringValuePropertyInfo
			With sStringRecognitionStructure
				.Name = "RecognitionStructure"
				.ColumnName = "RECOGNITION_STRUCTURE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Recognition Structure"
				.Description = "This value property displays the recognition structure."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 3
				.MaxLength = 24
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "CODE_CODE"
			End With
			Schema.Add(sStringRecognitionStructure)

			Dim sStringRecognitionLevelCode As New CALNENIX.API.Core.StringValuePropertyInfo
			With sStringRecognitionLevelCode
				.Name = "RecognitionLevelCode"
				.ColumnName = "RECOGNITION_LEVEL_CODE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataValue
				.Caption = "Recognition Level"
				.Description = "This value property displays the recognition level code."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 5
				.MaxLength = 24
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				' The whole value must be 1 to 24 word characters (letters, digits or underscore).
				' "GOLD_1" passes, but "GOLD LEVEL" fails on the space, and the 24 limit matches
				' MaxLength.
				.ValidationExpression = "^([\w]{1,24})$"
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
				.TypeRef = "CODE_CODE"
			End With
			Schema.Add(sStringRecognitionLevelCode)

			' CustomerTypeCode is declared as a code property typed RecordTypeWithHousehold rather
			' than a plain string, so it sets no MaxLength or Capitalization. It is still key
			' position 4 and fixed after insert.
			Dim sCodeCustomerTypeCode As New CALNENIX.API.Core.CodePropertyInfo
			With sCodeCustomerTypeCode
				.Name = "CustomerTypeCode"
				.ColumnName = "CUSTOMER_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CALNENIX.API.Core.RecordTypeWithHousehold)
				.Caption = "Donor Type"
				.Description = "This code property displays the Customer Type code."
				.KeyPosition = 4
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
			End With
			Schema.Add(sCodeCustomerTypeCode)

			' A list property with no column: it links each level to its customer recognitions as
			' a composition. Each of the five key properties is paired with the child property of
			' the same name and flows from parent to child, so the child list is bound to this
			' level's full key.
			Dim oCustomerRecognitions As New CALNENIX.API.Core.ListPropertyInfo
			With oCustomerRecognitions
				.Name = "CustomerRecognitions"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
				.PropertyType = Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the customer recognitions."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecognitionStructure", "RecognitionStructure", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CustomerTypeCode", "CustomerTypeCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecognitionLevelCode", "RecognitionLevelCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ioPrivate
			End With
			Schema.Add(oCustomerRecognitions)

			' Registers the finished schema with the collection; none of the properties above take
			' effect until this Add.
			Schemas.Add(Schema)
		End Sub
#End Region

		''' <summary>
		''' Resolves the concrete item type and looks for a public static PropertyDescriptors method
		''' on it, including inherited ones through FlattenHierarchy. If one is found, it is invoked
		''' with no instance and no arguments. Otherwise the descriptors come from
		''' TypeDescriptor.GetProperties on the item type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim GeneratedPropertyDescriptors As System.Reflection.MethodInfo
			Dim objectType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel))

			GeneratedPropertyDescriptors = objectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

			If GeneratedPropertyDescriptors Is Nothing Then
				Return TypeDescriptor.GetProperties(objectType)
			End If

			Return CType(GeneratedPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

	End Class

End Namespace
