' Holds a typed, bindable collection of product option business objects stored in the
' PRODUCT_OPTION table. InitializeClass names the collection and resolves the concrete list and
' item types from their interfaces through App. InitializeSchema then uses those to describe each
' column, the code lookups and the two links to products, and registers the schema. The typed
' members cast between IProductOption and IBusinessObject and hand the real work to
' BusinessObjectCollection. The shared PropertyDescriptors finds the concrete item type the same
' way, so binding code can read item properties without an instance.
Imports System.Runtime.Serialization
Imports CALNENIX.API.CORE
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Namespace ProductInfo
''' <summary>
''' Serializable needs the SerializationInfo constructor below, and ListBindable lets data binding
''' treat the collection as a list of items.
''' </summary>
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Product Option objects")> _
Public Class ProductOptions
	Inherits BusinessObjectCollection
	Implements IProductOptions
#Region "Constructors"


	''' <summary>
	''' Each constructor only passes its arguments to the base collection and adds no setup of its
	''' own.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	''' <summary>
	''' Deserialization calls this constructor, so it must stay while the class is marked
	''' Serializable.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub


#End Region
#Region "IBusinessObject Interface Implementations"


	Protected Overrides Sub InitializeClass()

		' A name already passed to the constructor is kept, and only an empty one falls back to
		' the default.
		If (Name.Length = 0) Then
			Name = "ProductOptions"
		End If
		CALNENIXNamespace = NamespaceEnum.ProductInfo
		_ListInterface = GetType(IProductOptions)
		' The concrete list and item types are looked up at run time from the interfaces, so the
		' collection builds whatever implementation App maps to IProductOptions and
		' IProductOption.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IProductOption)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IProductOption Implements IProductOptions.Item 
		Get
			' An out-of-range index returns Nothing instead of throwing; with three items, indexes
			' 3 and -1 both give Nothing and 0 to 2 return items.
			If (nIndex >= 0 And nIndex < Items.Count) Then
				Return DirectCast(MyBase.Item(nIndex), IProductOption)
			Else
				Return Nothing
			End If
		End Get
	End Property
	Public Overridable Overloads Sub Fill(ByVal ProductOptionId As Decimal) Implements IProductOptions.Fill
		' Resetting first stops criteria from an earlier fill from narrowing this load to fewer
		' rows. The Decimal id goes into the filter as text, so 42D becomes "42", and the
		' parameterless Fill then loads the matching rows.
		Filter.Reset()
		Filter.Add("ProductOptionId", CType(ProductOptionId, String))
		Fill()
	End Sub
	''' <summary>
	''' The return value is Count - 1, which is the new item's index when the base appends it.
	''' Adding to a two-item collection returns 2.
	''' </summary>
	Public Overloads Function Add(ByVal Item As IProductOption) As Integer Implements IProductOptions.Add
		MyBase.Add(CType(Item, IBusinessObject))
		Return Me.Count - 1
	End Function
	Public Overloads Function AddNew() As IProductOption Implements IProductOptions.AddNew
		Return DirectCast(MyBase.AddNew, IProductOption)
	End Function
	Public Overloads Function CreateNew() As IProductOption Implements IProductOptions.CreateNew
		' BaseCreateNew builds the object, and the flag set next marks it as a new record rather
		' than one loaded from the table.
		Dim BusObj As IBusinessObject = BaseCreateNew()
		BusObj.IsNewObjectFlag = True
		Return DirectCast(BusObj, IProductOption)
	End Function
	Public Overloads Sub Remove(ByVal Item As IProductOption) Implements IProductOptions.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub


#End Region
	Protected Overrides Sub InitializeSchema()


		'Create a new schema object
		Dim TheSchema As ISchema = New Schema()
		' The schema is keyed by the full name of IProductOptions held in _ListInterface, so
		' InitializeClass must have set that field before this runs.
		TheSchema.Name = _ListInterface.FullName
		TheSchema.ItemCaption = "Product Option"
		TheSchema.TableName = "PRODUCT_OPTION"
		TheSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		'************************************************************************************************
		'
		' list of properties for the IProductOption interface
		'
		'************************************************************************************************
		Dim NewProperty As DecimalValuePropertyInfo
		NewProperty = New DecimalValuePropertyInfo
		With NewProperty
			.Name = "ProductOptionId"
			.ColumnName = "PRODUCT_OPTION_ID"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Product Option Id"
			.Description = "Product Option Id"
			.IsValueType = True
			' The id is a generated key assigned before insert, cannot change on update and is the
			' first key column, which makes it the row's identity.
			.IsAutoNumbered = True
			.IsNumberGeneratedUpfront = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 1
			' Eighteen nines on each side bound the numeric id without going outside what Decimal
			' can hold.
			.MinValue = -999999999999999999D
			.MaxValue = 999999999999999999D
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "numeric"
		End With
		TheSchema.Add(NewProperty)

		Dim idProductId As New LongValuePropertyInfo
		With idProductId
			.Name = "ProductId"
			.ColumnName = "PRODUCT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Product Id"
			.Description = "Product Id"
			.IsValueType = True
			.IsRequired = True
			' Product ids are Long values limited to twelve digits either way, and every row needs
			' one.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		TheSchema.Add(idProductId)

		Dim idOptionProductId As New LongValuePropertyInfo
		With idOptionProductId
			.Name = "OptionProductId"
			.ColumnName = "OPTION_PRODUCT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Option Product Id"
			.Description = "Option Product Id"
			.IsValueType = True
			.IsRequired = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		TheSchema.Add(idOptionProductId)

		' ADDOPER and ADDDATE record who added the row and when. Both are required, the user id is
		' forced to upper case and it is capped at 20 characters.
		Dim sAddedBy As New StringValuePropertyInfo
		With sAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "USER_ID"
		End With
		TheSchema.Add(sAddedBy)

		Dim dAddedOn As New DateValuePropertyInfo
		With dAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "datetime"
		End With
		TheSchema.Add(dAddedOn)

		' The change pair uses the same user id rules as the added pair but is not required.
		Dim sChangedBy As New StringValuePropertyInfo
		With sChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "USER_ID"
		End With
		TheSchema.Add(sChangedBy)

		Dim dChangedOn As New DateValuePropertyInfo
		With dChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "datetime"
		End With
		TheSchema.Add(dChangedOn)

		' The required concurrency id is kept as its own column with its own type reference.
		Dim idConcurrencyId As New LongValuePropertyInfo
		With idConcurrencyId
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
			.AccessModifier = AccessModifiers.PublicReadOnly
			.TypeRef = "CONCURRENCY_ID"
		End With
		TheSchema.Add(idConcurrencyId)
		'     ProductOption1Code
		Dim cpiProductOption1Code As New CodePropertyInfo
		' Option 1 is a required code taken from the PRODUCT_OPTIONS list of the ORD subsystem,
		' and both of those parameters are fixed values marked False.
		With cpiProductOption1Code
			.Name = "ProductOption1Code"
			.ColumnName = "PRODUCT_OPTION1_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeProperty
			.Type = GetType(AppCode)
			.Caption = "Product Option1"
			.Description = "Product Option1"
			.IsRequired = True
			.AccessModifier = AccessModifiers.PublicReadOnly
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_OPTIONS", False))
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
		End With

		TheSchema.Add(cpiProductOption1Code)
		Dim cpiProductOption1Subcode As New CodePropertyInfo
		' The subcode reuses the same list and adds a Code parameter that names the
		' PRODUCT_OPTION1_CODE column and is marked True, so the valid subcodes depend on the code
		' chosen for option 1.
		With cpiProductOption1Subcode
			.Name = "ProductOption1Subcode"
			.ColumnName = "PRODUCT_OPTION1_SUBCODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeProperty
			.Type = GetType(AppSubcode)
			.Caption = "Product Option1 Subcode"
			.Description = "Product Option1 Subcode"
			.IsRequired = True
			.AccessModifier = AccessModifiers.PublicReadOnly
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_OPTIONS", False))
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Code", "PRODUCT_OPTION1_CODE", True))
		End With

		TheSchema.Add(cpiProductOption1Subcode)
		'     ProductOption2Code
		Dim cpiProductOption2Code As New CodePropertyInfo
		' Option 2 uses the same code and subcode setup as option 1 but is optional, so a row may
		' carry only one option.
		With cpiProductOption2Code
			.Name = "ProductOption2Code"
			.ColumnName = "PRODUCT_OPTION2_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeProperty
			.Type = GetType(AppCode)
			.Caption = "Product Option2"
			.Description = "Product Option2"
			.AccessModifier = AccessModifiers.PublicReadOnly
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_OPTIONS", False))
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
		End With

		TheSchema.Add(cpiProductOption2Code)
		Dim cpiProductOption2Subcode As New CodePropertyInfo
		With cpiProductOption2Subcode
			.Name = "ProductOption2Subcode"
			.ColumnName = "PRODUCT_OPTION2_SUBCODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeProperty
			.Type = GetType(AppSubcode)
			.Caption = "Product Option2 Subcode"
			.Description = "Product Option2 Subcode"
			.AccessModifier = AccessModifiers.PublicReadOnly
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_OPTIONS", False))
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Code", "PRODUCT_OPTION2_CODE", True))
		End With

		TheSchema.Add(cpiProductOption2Subcode)

		Dim piProduct As New ListPropertyInfo
		' ProductInfo links this row's ProductId to ProductId in IProducts. It allows zero or one
		' parent product and is the primary relationship.
		With piProduct
			.Name = "ProductInfo"
			.Type = GetType(IProduct)
			.PropertyType = PropertyTypeEnum.ParentBusinessObject
			.Caption = "Product Info"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ValidFlagIsUnknown))
			.Relationship.RelationshipType = RelationshipTypeEnum.Primary
			.AccessModifier = AccessModifiers.PublicReadOnly
		End With
		TheSchema.Add(piProduct)

		Dim piOptionProduct As New ListPropertyInfo
		' OptionProductInfo points at the same IProducts collection but matches OptionProductId to
		' ProductId, so a row refers to two products, the owner and the option. Its caption
		' repeats "Product Info".
		With piOptionProduct
			.Name = "OptionProductInfo"
			.Type = GetType(IProduct)
			.PropertyType = PropertyTypeEnum.ParentBusinessObject
			.Caption = "Product Info"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OptionProductId", "ProductId", True, ValuePropogationFlags.ValidFlagIsUnknown))
			.Relationship.RelationshipType = RelationshipTypeEnum.Primary
			.AccessModifier = AccessModifiers.PublicReadOnly
		End With
		TheSchema.Add(piOptionProduct)


		Dim piOptionParentProduct As New StringValuePropertyInfo()
		' This property and the three after it set no ColumnName, unlike the properties above, so
		' none of them is mapped to a named PRODUCT_OPTION column.
		With piOptionParentProduct
			.Name = "OptionParentProduct"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Option Parent Product"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.PublicReadOnly
		End With
		TheSchema.Add(piOptionParentProduct)

		Dim siOptionProductCode As New StringValuePropertyInfo()
		With siOptionProductCode
			.Name = "OptionProductCode"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Option Product Code"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.PublicReadOnly
		End With
		TheSchema.Add(siOptionProductCode)

		Dim siOptionProductDescription As New StringValuePropertyInfo()
		With siOptionProductDescription
			.Name = "OptionProductDescription"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Description"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.PublicReadOnly
		End With
		TheSchema.Add(siOptionProductDescription)


		Dim biOptionProductValid As New BooleanValuePropertyInfo
		' The valid flag uses a Boolean property info with no column and no range rules.
		With biOptionProductValid
			.Name = "OptionProductValidFlag"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Valid"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.PublicReadOnly
		End With
		TheSchema.Add(biOptionProductValid)

		'************************************************************************************************
		'
		' Add the schema to the collection of schemas
		'
		'************************************************************************************************
		Schemas.Add(TheSchema)
	End Sub
	''' <summary>
	''' The concrete item type is resolved from IProductOption. FlattenHierarchy lets the lookup
	''' also find a public shared PropertyDescriptors declared on a base class of that type.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		Dim t As Type = App.GetAPITypeForInterface(GetType(IProductOption))
		Dim mi As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		' If the type has no such method, the standard TypeDescriptor properties of the type are
		' returned. Otherwise the shared method is invoked with no instance and its result is cast
		' to a descriptor collection.
		If mi Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(t)
		Else
			Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function
End Class
End Namespace
