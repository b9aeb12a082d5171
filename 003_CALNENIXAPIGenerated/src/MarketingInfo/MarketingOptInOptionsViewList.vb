' Holds and loads rows of the opt-in options database view as a typed collection. InitializeClass
' sets the list name and resolves the list and item types through App.GetAPITypeForInterface.
' InitializeSchema then maps each item property name to its view column, marks OptionTypeCode and
' OptionShortName as the key, and registers the schema. Fill narrows a load to one key pair, and
' the typed Item, Add, AddNew, CreateNew and Remove members cast to and from the item interface.
' The shared PropertyDescriptors defers to the item type's own ordered descriptors.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.type.extension

Namespace MarketingInfo
	''' <summary>
	''' A collection of Marketing Opt In Options View objects.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("A collection of Marketing Opt In Options View objects")> _
		<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	Public Class MarketingOptInOptionsViewList
        Inherits BusinessObjectCollection
		Implements IMarketingOptInOptionsViewList
		''' <summary>
		''' The constructors only forward to BusinessObjectCollection; the info and context overload
		''' serves deserialization.
		''' </summary>
		Public Sub New()
			MyBase.New()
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

		Protected Overrides Sub InitializeClass()
			' A name that is already set is kept; only an empty name falls back to the class name.
			If Me.Name.Length() = 0 Then
				Me.Name = "MarketingOptInOptionsViewList"
			End If
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo
			' _ListInterface must be assigned before anything that reads it: _ListType below and
			' schema.Name in InitializeSchema both use it.
			_ListInterface = GetType(IMarketingOptInOptionsViewList)
			'hard type the _ListType field here so that the proper factory is used
			'all tiimes even if the DLL object is created instead of the server.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IMarketingOptInOptionsView)
			'hard type the _ItemType field here so that the proper factory is used
			'all tiimes even if the DLL object is created instead of the server.
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Out-of-range indexes return Nothing instead of throwing. With three items, both -1 and 3
		''' yield Nothing, while 0 to 2 return the cast item.
		''' </summary>
		Public Shadows Default ReadOnly Property Item(ByVal nIndex As System.Int32) As IMarketingOptInOptionsView Implements IMarketingOptInOptionsViewList.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count() Then
					Return CType(MyBase.Item(nIndex), IMarketingOptInOptionsView)
				Else
					Return Nothing
				End If
			End Get
		End Property

		Public Overridable Overloads Sub Fill(ByVal OptionTypeCode As System.String, ByVal OptionShortName As System.String)
			' Clearing the filter first keeps criteria from an earlier Fill from combining with
			' the new pair.
			Filter.Reset()
			' The two filter names are the schema's key properties (KeyPosition 1 and 2) and must
			' match their Name strings exactly.
			Filter.Add("OptionTypeCode", OptionTypeCode)
			Filter.Add("OptionShortName", OptionShortName)
			' Then runs the parameterless Fill, with the filter just built in place.
			Fill()
		End Sub

		Public Function Add(ByVal Item As IMarketingOptInOptionsView) As Integer Implements IMarketingOptInOptionsViewList.Add
			MyBase.Add(Item)
			' The index is taken as Count minus one after the add. For example, a list of two
			' items returns 2 for the new item.
			Return Count() - 1
		End Function

		Public Shadows Function AddNew() As IMarketingOptInOptionsView Implements IMarketingOptInOptionsViewList.AddNew
			Return CType(MyBase.AddNew(), IMarketingOptInOptionsView)
		End Function

		Public Overloads Function CreateNew() As IMarketingOptInOptionsView Implements IMarketingOptInOptionsViewList.CreateNew
			' Unlike AddNew, this path sets IsNewObjectFlag itself on the object from
			' BaseCreateNew before returning it typed.
			Dim Item As IBusinessObject = MyBase.BaseCreateNew()
			Item.IsNewObjectFlag() = True
			Return CType(Item, IMarketingOptInOptionsView)
		End Function

		Public Sub Remove(ByVal Item As IMarketingOptInOptionsView) Implements IMarketingOptInOptionsViewList.Remove
			MyBase.Remove(Item)
		End Sub
		Protected Overrides Sub InitializeSchema()
			' Builds the metadata that ties each item property to a view column. Reading
			' _ListInterface.FullName requires InitializeClass to have run first.
			Dim schema As ISchema = New Schema
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Marketing Opt In Options View"
			schema.TableName = "MKT_OPT_IN_OPTIONS_VW"
			' The source is a database view, which matches the item class exposing only read-only
			' properties.
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
			Dim optionTypeCodeProperty As New StringValuePropertyInfo
			With optionTypeCodeProperty
				.Name = "OptionTypeCode"
				.ColumnName = "OPTION_TYPE_CODE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Option Type Code"
				.Description = "Option Type Code"
				.IsValueType = True
				' OptionTypeCode and OptionShortName form a two-part key, the same pair that Fill
				' filters on.
				.KeyPosition = 1
				' The string columns are each declared as varchar with a MaxLength of 8000.
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			CType(schema, IPropertyInfoList).Add(optionTypeCodeProperty)
			Dim optionShortNameProperty As New StringValuePropertyInfo
			With optionShortNameProperty
				.Name = "OptionShortName"
				.ColumnName = "OPTION_SHORT_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Option Short Name"
				.Description = "Option Short Name"
				.IsValueType = True
				.KeyPosition = 2
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			CType(schema, IPropertyInfoList).Add(optionShortNameProperty)
			Dim optionShortSubnameProperty As New StringValuePropertyInfo
			With optionShortSubnameProperty
				.Name = "OptionShortSubname"
				.ColumnName = "OPTION_SHORT_SUBNAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Option Short Subname"
				.Description = "Option Short Subname"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			CType(schema, IPropertyInfoList).Add(optionShortSubnameProperty)
			Dim productIdProperty As New IntegerValuePropertyInfo
			With productIdProperty
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Product Id"
				.Description = "Product Id"
				.IsValueType = True
				' ProductId is bounded to the range -99999 through 99999 by MinValue and MaxValue.
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "int"
			End With
			CType(schema, IPropertyInfoList).Add(productIdProperty)
			Dim optionDescriptionProperty As New StringValuePropertyInfo
			With optionDescriptionProperty
				.Name = "OptionDescription"
				.ColumnName = "OPTION_DESCR"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Option Description"
				.Description = "Option Description"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			CType(schema, IPropertyInfoList).Add(optionDescriptionProperty)
			Dim promotionalFlagProperty As New StringValuePropertyInfo
			With promotionalFlagProperty
				.Name = "PromotionalFlag"
				.ColumnName = "PROMOTIONAL_FLAG"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Promotional Flag"
				.Description = "Promotional Flag"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			CType(schema, IPropertyInfoList).Add(promotionalFlagProperty)
			Dim memberOnlyFlagProperty As New BooleanValuePropertyInfo
			With memberOnlyFlagProperty
				.Name = "MemberOnlyFlag"
				.ColumnName = "MEMBER_ONLY_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Member Only Flag"
				.Description = "Member Only Flag"
				.IsValueType = True
				' The YES_NO flags default to False, except AllowEmailFlag, which defaults to
				' True.
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			CType(schema, IPropertyInfoList).Add(memberOnlyFlagProperty)
			Dim allowEmailFlagProperty As New BooleanValuePropertyInfo
			With allowEmailFlagProperty
				.Name = "AllowEmailFlag"
				.ColumnName = "ALLOW_EMAIL_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Allow Email Flag"
				.Description = "Allow Email Flag"
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			CType(schema, IPropertyInfoList).Add(allowEmailFlagProperty)
			Dim allowFaxFlagProperty As New BooleanValuePropertyInfo
			With allowFaxFlagProperty
				.Name = "AllowFaxFlag"
				.ColumnName = "ALLOW_FAX_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Allow Fax Flag"
				.Description = "Allow Fax Flag"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			CType(schema, IPropertyInfoList).Add(allowFaxFlagProperty)
			Dim allowMailFlagProperty As New BooleanValuePropertyInfo
			With allowMailFlagProperty
				.Name = "AllowMailFlag"
				.ColumnName = "ALLOW_MAIL_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Allow Mail Flag"
				.Description = "Allow Mail Flag"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			CType(schema, IPropertyInfoList).Add(allowMailFlagProperty)
			' The code property is typed as AppCode and added last. Its Type parameter carries
			' DEFAULT_COMMUNICATION_METHOD, and IsRequired marks a value as mandatory.
			Dim defaultCommunicationMethodCodeProperty As New CodePropertyInfo
			With defaultCommunicationMethodCodeProperty
				.Name = "DefaultCommunicationMethodCode"
				.ColumnName = "DEFAULT_COMMUNICATION_METHOD_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Default Communication Method Code"
				.Description = "Default Communication Method Code"
				.IsRequired = true
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "DEFAULT_COMMUNICATION_METHOD", False))
			End With
			CType(schema, IPropertyInfoList).Add(defaultCommunicationMethodCodeProperty)
			' The schema is registered only here, after all eleven properties have been added.
			schemas.Add(schema)
		End Sub

		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Shadows hides the base shared method, so callers on the list receive the item's
			' properties.
			Dim _itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView))
			' FlattenHierarchy also lets the lookup find a public shared PropertyDescriptors
			' declared on a base class of the resolved type.
			Dim mInfo As System.Reflection.MethodInfo = _itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' When no such method exists, the unordered TypeDescriptor property set for the item
			' type is returned.
			If mInfo Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(_itemType)
			Else
				' Invoke passes Nothing as the instance because the method is shared, and Nothing
				' for its empty argument list. For MarketingOptInOptionsView, this yields the
				' ordered eleven-name collection.
				Return mInfo.Invoke(Nothing, Nothing)
			End If
		End Function

	End Class
End Namespace
