' Defines the collection and item classes for application images. The collection describes the
' APP_IMAGE table as a schema, and each item reads and writes its values through that schema by
' property name. InitializeClass looks up the concrete list and item types from their interfaces
' through CALNENIX.Global.App, and InitializeSchema registers one schema built from six property
' descriptions. Fill(ImageId) resets the collection's filter, adds one ImageId criterion, then
' runs the inherited parameterless Fill. Every ApplicationImage property passes a string key to
' Getter or Setter, so each key must equal a Name set in InitializeSchema. Both classes expose a
' static PropertyDescriptors, and the collection's version finds the item type's method by
' reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

	#Region "Application Images Collection"

	<Serializable()>
	<System.ComponentModel.Bindable(True)>
	<System.ComponentModel.ListBindableAttribute(True)>
	<System.ComponentModel.DescriptionAttribute("A collection of ApplicationImage objects.")> _
	Public Class ApplicationImages
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.ApplicationInfo.IApplicationImages

		#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region ' Constructors

		#Region " Class Members "

		Protected Overrides Sub InitializeClass()
			' A default name is set only when none was supplied, so a name passed to the (Name,
			' ParentObject) constructor is kept.
			If Name.Length = 0 Then Name = "ApplicationImages"
			Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
			_ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationImages)
			' The list and item types come from the application's interface-to-type lookup rather
			' than being fixed to these classes, and InitializeSchema later names the schema after
			' _ListInterface.
			_ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationImage)
			_ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		#End Region ' Class Members

		#Region " Properties "

		Public Shadows ReadOnly Property Item(nIndex As Int32) As CALNENIX.API.ApplicationInfo.IApplicationImage Implements CALNENIX.API.ApplicationInfo.IApplicationImages.Item
			Get
				' An index outside 0 to Count - 1 returns Nothing instead of throwing; with 3
				' items, index 3 or -1 gives Nothing. The non-short-circuit And is harmless here
				' because both comparisons are always safe to evaluate.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationImage)
				End If
				Return Nothing
			End Get
		End Property

		#End Region ' Properties

		#Region " Methods "

		Public Overridable Overloads Sub Fill(ImageId As Int64) Implements CALNENIX.API.ApplicationInfo.IApplicationImages.Fill
			Me.Filter.Reset()
			' The filter is reset before the single criterion is added, and the key is passed as
			' text, so 42 becomes "42" under the schema property name "ImageId".
			Me.Filter.Add("ImageId", CStr(ImageId))
			Fill()
		End Sub

		Public Shadows Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationImage) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationImages.Add
			MyBase.Add(Item)
			' The returned index assumes the inherited Add appended the item at the end; adding to
			' a list of 2 items returns 2.
			Return Count - 1
		End Function

		Public Shadows Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationImage Implements CALNENIX.API.ApplicationInfo.IApplicationImages.AddNew
			Return DirectCast(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationImage)
		End Function

		Public Shadows Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationImage Implements CALNENIX.API.ApplicationInfo.IApplicationImages.CreateNew
			Dim o As IBusinessObject
			o = BaseCreateNew()
			' The object from BaseCreateNew is flagged as new, and this method does not call Add
			' itself, which sets it apart from AddNew.
			o.IsNewObjectFlag = True
			Return DirectCast(o, CALNENIX.API.ApplicationInfo.IApplicationImage)
		End Function

		Public Shadows Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationImage) Implements CALNENIX.API.ApplicationInfo.IApplicationImages.Remove
			MyBase.Remove(Item)
		End Sub

		Protected Overrides Sub InitializeSchema()
			Dim addedByInfo As CALNENIX.API.Core.StringValuePropertyInfo
			Dim addedOnInfo As CALNENIX.API.Core.DateValuePropertyInfo
			Dim bitmapImageInfo As CALNENIX.API.Core.StringValuePropertyInfo
			Dim customerInfo As CALNENIX.API.Core.ListPropertyInfo
			Dim imageIdInfo As CALNENIX.API.Core.LongValuePropertyInfo
			Dim organizationUnitsInfo As CALNENIX.API.Core.ListPropertyInfo
			Dim schema As ISchema
			schema = New CALNENIX.API.Core.Schema()
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Application Image"
			schema.TableName = "APP_IMAGE"
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			#Region " ImageId "
			imageIdInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
			With imageIdInfo
				.Name = "ImageId"
				.ColumnName = "IMAGE_ID"
				.Type = GetType(Int64)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Image ID"
				.Description = "This value property displays the image ID."
				.IsValueType = True
				' ImageId is the auto-numbered, required first key column, read-only on update and
				' bounded from 0 to 999999999999.
				.IsAutoNumbered = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "NUMERIC_ID"
			End With
			schema.Add(imageIdInfo)
			#End Region
			#Region " BitmapImage "
			bitmapImageInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			With bitmapImageInfo
				.Name = "BitmapImage"
				.ColumnName = "BITMAP_IMAGE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Bitmap Image"
				.Description = "This value property displays the bitmap image."
				.IsValueType = True
				.IsRequired = True
				' The image is held as a string column limited to 300000 characters and required
				' on every record.
				.MaxLength = 300000
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "image"
			End With
			schema.Add(bitmapImageInfo)
			#End Region
			#Region " AddedBy "
			addedByInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			With addedByInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.MaxLength = 20
				' AddedBy is limited to 20 characters and uppercased. ApplicationImage gives it no
				' setter, and the same holds for AddedOn.
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "USER_ID"
			End With
			schema.Add(addedByInfo)
			#End Region
			#Region " AddedOn "
			addedOnInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
			With addedOnInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"
			End With
			schema.Add(addedOnInfo)
			#End Region
			#Region " OrganizationUnits "
			organizationUnitsInfo = New CALNENIX.API.Core.ListPropertyInfo()
			With organizationUnitsInfo
				.Name = "OrganizationUnits"
				.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
				.PropertyType = PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the organization units."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
				.Relationship.MinOccurs = 0
				' Both relationships on this schema copy ImageId from the image to the child's
				' ImageId, in the parent-to-child direction. This one allows MaxOccurs 0, while
				' Customer uses 1.
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ImageId", "ImageId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
				.AccessModifier = AccessModifiers.Private
			End With
			schema.Add(organizationUnitsInfo)
			#End Region
			#Region " Customer "
			customerInfo = New CALNENIX.API.Core.ListPropertyInfo()
			With customerInfo
				.Name = "Customer"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the customers."
				.IsValueType = False
				' The relationship targets the ICustomers collection, but the property type is the
				' single ICustomer, which matches MaxOccurs 1 and the single-object Customer
				' property on ApplicationImage.
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ImageId", "ImageId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
				.AccessModifier = AccessModifiers.Private
			End With
			schema.Add(customerInfo)
			#End Region

			' The schema is added to Schemas only after all six property descriptions are in
			' place.
			Schemas.Add(schema)
		End Sub

		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim TypeRef As Type
			Dim MethodRef As Reflection.MethodInfo
			TypeRef = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationImage))
			' Public, Static and FlattenHierarchy find a static PropertyDescriptors declared on
			' the item type or inherited from its base classes.
			MethodRef = TypeRef.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
			If MethodRef Is Nothing Then
				' Without that method, TypeDescriptor returns the type's properties unfiltered and
				' in no set order.
				Return System.ComponentModel.TypeDescriptor.GetProperties(TypeRef)
			Else
				' The method is static and takes no arguments, so Invoke gets Nothing for both the
				' target and the argument list.
				Return CType(MethodRef.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

		#End Region ' Methods

	End Class

	#End Region ' Application Images Collection

	#Region "Application Image"

	''' <summary>
	''' Represents the Application Image
	''' </summary>
	<Serializable()>
	<System.ComponentModel.DescriptionAttribute("Application Image")> _
	Public Class ApplicationImage
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.ApplicationInfo.IApplicationImage

		#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region ' Constructors

		Public Overrides ReadOnly Property ContainerType As System.Type
			Get
				' This links each item back to ApplicationImages as its container type.
				Return GetType(ApplicationImages)
			End Get
		End Property

		#Region " Properties "

		Public Overridable Property ImageId As Int64 Implements CALNENIX.API.ApplicationInfo.IApplicationImage.ImageId
			Get
				' Getter returns an untyped value that CType converts; the key "ImageId" must
				' match the schema entry's Name, not its ColumnName IMAGE_ID.
				Return CType(Getter("ImageId"), Int64)
			End Get
			Set(Value As Int64)
				Setter("ImageId", Value)
			End Set
		End Property

		Public Overridable Property BitmapImage As String Implements CALNENIX.API.ApplicationInfo.IApplicationImage.BitmapImage
			Get
				Return CType(Getter("BitmapImage"), String)
			End Get
			Set(Value As String)
				Setter("BitmapImage", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationImage.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationImage.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property OrganizationUnits As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits Implements CALNENIX.API.ApplicationInfo.IApplicationImage.OrganizationUnits
			Get
				' The related organization units come back as a collection through the same Getter
				' mechanism, keyed by the schema's list property name.
				Return DirectCast(Getter("OrganizationUnits"), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
			End Get
		End Property

		Public Overridable ReadOnly Property Customer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ApplicationInfo.IApplicationImage.Customer
			Get
				' Customer is returned as one ICustomer, not a collection, even though its schema
				' relationship targets ICustomers.
				Return DirectCast(Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		#End Region ' Properties

		#Region " Methods "

		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim PropertySortOrder() As String
			Dim Attributes() As Attribute
			Dim Row As System.ComponentModel.PropertyDescriptorCollection
			' In Visual Basic, ReDim sets an upper bound, so (3) gives four slots, 0 to 3, and (0)
			' gives one slot.
			ReDim PropertySortOrder(3)
			ReDim Attributes(0)
			PropertySortOrder(0) = "ImageId"
			PropertySortOrder(1) = "BitmapImage"
			PropertySortOrder(2) = "AddedBy"
			PropertySortOrder(3) = "AddedOn"
			' Only properties carrying Bindable(True) are requested, the same attribute the
			' collection class declares.
			Attributes(0) = New System.ComponentModel.BindableAttribute(True)
			Row = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationImage)), Attributes)
			' Sort places the four listed names first in the given order, and any other returned
			' properties follow alphabetically, so OrganizationUnits or Customer would come after
			' AddedOn.
			Return Row.Sort(PropertySortOrder)
		End Function

		#End Region ' Methods

	End Class

	#End Region ' Application Image

End Namespace
