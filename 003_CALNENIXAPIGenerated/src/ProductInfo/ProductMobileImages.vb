' Holds a list of product mobile image objects and describes how they map to storage.
' InitializeClass fixes the collection's name and resolves the list and item types from their
' interfaces, and InitializeSchema maps each property to a column of the PRODUCT_MOBILE_IMAGE
' table. Typed members wrap the untyped base list so callers work with IProductMobileImage.
' Fill(ProductId) loads one product's rows by replacing the filter and calling the base Fill,
' while PropertyDescriptors finds the item type's own descriptor method by reflection or falls
' back to the default descriptors.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace ProductInfo

	<Serializable, Bindable(True), ComponentModel.Description("A collection of Product Mobile Image objects"), ListBindable(True)> _
	Public Class ProductMobileImages

		Inherits BusinessObjectCollection

		Implements IProductMobileImages

		Public Sub New()

			MyBase.New()

		End Sub

		Public Sub New(OrgId As String, OrgUnitId As String)

			MyBase.New(OrgId, OrgUnitId)

		End Sub

		Public Sub New(Name As String, ParentObject As IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		Protected Overrides Sub InitializeClass()

			' Only an empty Name is replaced with the default, so a name that is already set is
			' kept.
			If (Name.Length = 0) Then Name = "ProductMobileImages"
			Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
			_ListInterface = GetType(IProductMobileImages)
			' The concrete list and item types come from App.GetAPITypeForInterface, so the types
			' actually used are whichever ones are registered for these interfaces.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IProductMobileImage)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		Public Shadows Default ReadOnly Property Item(nIndex As Integer) As IProductMobileImage Implements CALNENIX.API.ProductInfo.IProductMobileImages.Item
			Get
				' Out-of-range indexes return Nothing instead of throwing: with three items,
				' indexes -1 and 3 both give Nothing, while 0 through 2 return items.
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), IProductMobileImage)
				Else
					Return Nothing
				End If
			End Get
		End Property

		Public Overridable Overloads Sub Fill(ProductId As Long)

			' Reset comes before Add so the base Fill runs with this ProductId condition alone,
			' not alongside conditions left from an earlier call.
			Filter.Reset()
			Filter.Add("ProductId", ProductId)
			Me.Fill()

		End Sub


		Public Shadows Function Add(Item As IProductMobileImage) As Integer Implements CALNENIX.API.ProductInfo.IProductMobileImages.Add

			MyBase.Add(Item)
			' Returns Count - 1 as the new item's index, which holds when the base Add appends at
			' the end: with two items before the call, Count becomes 3 and the index is 2.
			Return Me.Count - 1

		End Function

		Public Shadows Function AddNew() As IProductMobileImage Implements CALNENIX.API.ProductInfo.IProductMobileImages.AddNew

			Return CType(MyBase.AddNew(), IProductMobileImage)

		End Function

		Public Function CreateNew() As IProductMobileImage Implements CALNENIX.API.ProductInfo.IProductMobileImages.CreateNew

			' Unlike AddNew, which only casts what the base AddNew returns, this sets
			' IsNewObjectFlag on the object from BaseCreateNew before handing it back.
			Dim newItem As IBusinessObject = MyBase.BaseCreateNew()
			newItem.IsNewObjectFlag = True
			Return CType(newItem, IProductMobileImage)

		End Function

		Public Shadows Sub Remove(Item As IProductMobileImage) Implements CALNENIX.API.ProductInfo.IProductMobileImages.Remove

			MyBase.Remove(Item)

		End Sub

		Protected Overrides Sub InitializeSchema()

			Dim SchemaInfo As ISchema
			' Properties are added to this schema one at a time, and it is registered in Schemas
			' only at the end, once every column is described.
			SchemaInfo = New Schema() 'Create the proper type of Schema object for the container.
			SchemaInfo.Name = Me._ListInterface.FullName
			SchemaInfo.ItemCaption = "Product Mobile Image"
			SchemaInfo.TableName = "PRODUCT_MOBILE_IMAGE"
			SchemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			Dim pi_ProductId As New LongValuePropertyInfo
			With pi_ProductId
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Product Id"
				.Description = "Product Id"
				.IsValueType = True
				.IsRequired = True
				' ProductId is required and holds key position 1. Its range of -999999999999 to
				' 999999999999 allows twelve digits either way.
				.KeyPosition = 1
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			SchemaInfo.Add(pi_ProductId)

			Dim pi_BitmapSmallImage As New StringValuePropertyInfo
			With pi_BitmapSmallImage
				.Name = "BitmapSmallImage"
				.ColumnName = "BITMAP_SMALL_IMAGE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Bitmap Small Image"
				.Description = "Bitmap Small Image"
				.IsValueType = True
				.IsRequired = True
				' Both bitmap columns are required and capped at 16 characters.
				.MaxLength = 16
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "image"
			End With
			SchemaInfo.Add(pi_BitmapSmallImage)

			Dim pi_BitmapLargeImage As New StringValuePropertyInfo
			With pi_BitmapLargeImage
				.Name = "BitmapLargeImage"
				.ColumnName = "BITMAP_LARGE_IMAGE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Bitmap Large Image"
				.Description = "Bitmap Large Image"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 16
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "image"
			End With
			SchemaInfo.Add(pi_BitmapLargeImage)

			Dim pi_AddedBy As New StringValuePropertyInfo
			With pi_AddedBy
				.Name = "AddedBy" : .ColumnName = "ADDOPER" : .Type = GetType(String) : .PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Added By" : .Description = "Added By" : .IsValueType = True
				' The user columns allow 20 characters and carry an uppercase capitalization rule.
				.MaxLength = 20 : .Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			SchemaInfo.Add(pi_AddedBy)

			Dim pi_AddedOn As New DateValuePropertyInfo
			With pi_AddedOn
				.Name = "AddedOn" : .ColumnName = "ADDDATE" : .Type = GetType(Date) : .PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Added On" : .Description = "Added On" : .IsValueType = True
				.IsRequired = True
				' Date.Today is evaluated when the schema is built, so this default is the date of
				' that call, not the date each row is added.
				.DefaultValue = Date.Today.Date
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			SchemaInfo.Add(pi_AddedOn)

			Dim pi_ChangedBy As New StringValuePropertyInfo
			With pi_ChangedBy
				.Name = "ChangedBy" : .ColumnName = "MODOPER" : .Type = GetType(String) : .PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Changed By" : .Description = "Changed By" : .IsValueType = True
				.MaxLength = 20 : .Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			SchemaInfo.Add(pi_ChangedBy)

			Dim pi_ChangedOn As New DateValuePropertyInfo
			With pi_ChangedOn
				.Name = "ChangedOn" : .ColumnName = "MODDATE" : .Type = GetType(Date) : .PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Changed On" : .Description = "Changed On" : .IsValueType = True
				' Unlike AddedOn, ChangedOn is not required and has no default.
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			SchemaInfo.Add(pi_ChangedOn)

			Dim pi_ConcurrencyId As New LongValuePropertyInfo
			With pi_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.Persistent
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			SchemaInfo.Add(pi_ConcurrencyId)
			Schemas.Add(SchemaInfo)

		End Sub

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim BusinessObjectType As Type
			Dim descriptorCustomizer As MethodInfo

			BusinessObjectType = App.GetAPITypeForInterface(GetType(IProductMobileImage))
			' Combining Static with FlattenHierarchy lets the lookup also find a public shared
			' PropertyDescriptors declared on a base class of the item type.
			descriptorCustomizer = BusinessObjectType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
			If (descriptorCustomizer Is Nothing) Then
				' With no such method, the item type's ordinary descriptors are returned in
				' TypeDescriptor's own order.
				Return TypeDescriptor.GetProperties(BusinessObjectType)
			Else
				' Invoke with Nothing for both the target and the arguments calls the shared,
				' parameterless method; when the registered type is ProductMobileImage, this
				' yields its ordered list.
				Return CType(descriptorCustomizer.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If

		End Function

	End Class

End Namespace
