' Defines a collection of security menu favorites and its item class, both mapped onto the
' SEC_MENU_FAVORITE table through a schema that the collection builds. InitializeClass records the
' list and item interfaces and resolves their concrete types. InitializeSchema uses the list
' interface's name and describes each column, key position and value limit, and Fill narrows
' loading to one user and menu item by filter. Items read and write their fields through the base
' Getter and Setter under the same names the schema uses, and ContainerType links each item back
' to the collection. The collection's PropertyDescriptors defers by reflection to the item type's
' own shared PropertyDescriptors when one exists.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Shared
Imports CALNENIX.Common.Utilities

Namespace SecurityInfo

	''' <summary>
	''' A collection of SecurityMenuFavorite objects.
	''' </summary>
	<Serializable> _
	<System.ComponentModel.Description("A collection of SecurityMenuFavorite objects.")> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	Public Class SecurityMenuFavorites
		Inherits BusinessObjectCollection
		Implements ISecurityMenuFavorites

		''' <summary>
		''' A name that is already set is kept, and the class name is used only when Name is empty.
		''' The list and item interfaces are then recorded and each is mapped to its concrete API
		''' type through App. InitializeSchema later reads _ListInterface for the schema name.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then
				Me.Name = "SecurityMenuFavorites"
			End If
			CALNENIXNamespace = NamespaceEnum.SecurityInfo
			_ListInterface = GetType(ISecurityMenuFavorites)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(ISecurityMenuFavorite)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

    '************************************ Constructors **********************************

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.new(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a new collection object using the specified name, parent object and container type.
		''' The list will load only the children of the parent object.
		''' </summary>
		''' <param name="Name">The name of the collection object</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
				ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

	''' <summary>
	''' Returns Nothing instead of throwing when the index is out of range. With 3 items, indexes 0
	''' to 2 return items, while -1 and 3 both return Nothing.
	''' </summary>
	Public Default ReadOnly Property Item(ByVal nIndex As Integer) As ISecurityMenuFavorite
			Get
			 If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(MyBase.Item(nIndex), ISecurityMenuFavorite)
				Else 
					Return Nothing
				End If
			End Get
		End Property


		''' <summary>
		''' Reset must come first so that conditions from an earlier fill do not remain in the
		''' filter. The two filter names match the schema's key properties at positions 1 and 2, and
		''' the parameterless Fill then loads using that filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal UserId As String, ByVal MenuItem As String)
			Filter.Reset()
			Filter.Add("UserId", UserId)
			Filter.Add("MenuItem", MenuItem)
			Fill()
		End Sub


		''' <summary>
		''' Returns Count - 1, the last position; for example, adding to a list of 4 gives 4. This
		''' equals the new item's index only when the base Add places it at the end.
		''' </summary>
		Public Function Add(ByVal Item As ISecurityMenuFavorite) As Integer
			MyBase.Add(Item)
			Return Count - 1
		End Function

		''' <summary>
		''' Shadows hides the base AddNew, so calls through this class or ISecurityMenuFavorites get
		''' the typed result, while a call through a base-typed reference reaches the base method.
		''' </summary>
		Shadows Function AddNew() As ISecurityMenuFavorite Implements ISecurityMenuFavorites.AddNew
			Return CType(MyBase.AddNew, ISecurityMenuFavorite)
		End Function

		Public Shadows Function CreateNew() As ISecurityMenuFavorite
			Dim Item As IBusinessObject = MyBase.BaseCreateNew()
			' The flag is set before the cast, so the caller always receives an item that is
			' already marked as new.
			Item.IsNewObjectFlag = True
			Return CType(Item, ISecurityMenuFavorite)
		End Function


		Public Shadows Sub Remove(ByVal Item As ISecurityMenuFavorite)
			' The cast to IBusinessObject selects the base Remove that takes a business object,
			' rather than calling this shadowing method again.
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Builds one schema that describes SEC_MENU_FAVORITE and registers it in Schemas. Every
		''' property Name set here must equal the key used by the item's Getter and Setter, by
		''' Fill's filter and by the item's sortlist.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim _schema As ISchema 
			Dim _property_UserId As StringValuePropertyInfo
			Dim _property_MenuItem As StringValuePropertyInfo
			Dim _property_DisplaySeqn As IntegerValuePropertyInfo
			Dim _property_Application As StringValuePropertyInfo
			Dim _property_IconFile As StringValuePropertyInfo
			Dim _property_AddedBy As StringValuePropertyInfo
			Dim _property_AddedOn As DateValuePropertyInfo
			Dim _property_ChangedBy As StringValuePropertyInfo
			Dim _property_ChangedOn As DateValuePropertyInfo
			Dim _property_ConcurrencyId As LongValuePropertyInfo
			_schema = New Schema
		    _schema.Name = _ListInterface.FullName
			_schema.ItemCaption = "Security Menu Favorite"
			_schema.TableName = "SEC_MENU_FAVORITE"
			_schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

	 
		
			' UserId and MenuItem carry KeyPosition 1 and 2, so the pair forms the record's key.
			' UserId is also required, limited to 20 characters and has the uppercase
			' capitalization rule.
			_property_UserId = New StringValuePropertyInfo
			 
			With _property_UserId
				.Name = "UserId"
				.ColumnName = "USER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "User ID"
				.Description = "This value property displays the user's ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
	
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "USER_ID"
			End With
			_schema.Add(_property_UserId)
		
			_property_MenuItem = New StringValuePropertyInfo
			 
			With _property_MenuItem
				.Name = "MenuItem"
				.ColumnName = "MENU_ITEM"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Menu Item"
				.Description = "This value property displays the menu item."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
	
				.MaxLength = 30
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "varchar"
			End With
			_schema.Add(_property_MenuItem)
		
			' DisplaySeqn is not marked required and is bounded from -99 to 99, so negative
			' ordering values are accepted.
			_property_DisplaySeqn = New IntegerValuePropertyInfo
			 
			With _property_DisplaySeqn
				.Name = "DisplaySeqn"
				.ColumnName = "DISPLAY_SEQN"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Display Order"
				.Description = "This value property displays the order the menu items will display."
				.IsValueType = True
	
				.MinValue = -99
				.MaxValue = 99
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "numeric"
			End With
			_schema.Add(_property_DisplaySeqn)
		
			' Application is required and uppercase like UserId, with a 12-character limit;
			' IconFile, defined next, is not marked required.
			_property_Application = New StringValuePropertyInfo
			 
			With _property_Application
				.Name = "Application"
				.ColumnName = "APPLICATION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Application"
				.Description = "This value property displays the application."
				.IsValueType = True
				.IsRequired = True
	
				.MaxLength = 12
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "APPLICATION_CODE"
			End With
			_schema.Add(_property_Application)
		
			_property_IconFile = New StringValuePropertyInfo
			 
			With _property_IconFile
				.Name = "IconFile"
				.ColumnName = "ICON_FILE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Icon File"
				.Description = "This value property displays the file the icon comes from."
				.IsValueType = True
	
				.MaxLength = 30
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "varchar"
			End With
			_schema.Add(_property_IconFile)
		
			' The four audit properties map to the ADDOPER, ADDDATE, MODOPER and MODDATE columns.
			' Only AddedBy is marked required here, while the item class exposes all four as
			' read-only.
			_property_AddedBy = New StringValuePropertyInfo
			 
			With _property_AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				.IsRequired = True
	
				.MaxLength = 20
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "varchar"
			End With
			_schema.Add(_property_AddedBy)
		
			_property_AddedOn = New DateValuePropertyInfo
			 
			With _property_AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Added on"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
	
	
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "datetime"
			End With
			_schema.Add(_property_AddedOn)
		
			_property_ChangedBy = New StringValuePropertyInfo
			 
			With _property_ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
	
				.MaxLength = 20
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "varchar"
			End With
			_schema.Add(_property_ChangedBy)
		
			_property_ChangedOn = New DateValuePropertyInfo
			 
			With _property_ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
	
	
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "datetime"
			End With
			_schema.Add(_property_ChangedOn)
		
			' MaxValue 999999999999 (twelve nines) is larger than Integer's 2147483647, so the
			' value needs Long, matching LongValuePropertyInfo and the item's Long ConcurrencyId.
			_property_ConcurrencyId = New LongValuePropertyInfo
			 
			With _property_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.None
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
	
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Friends
				.TypeRef = "CONCURRENCY_ID"
			End With
			_schema.Add(_property_ConcurrencyId)
		

			' Only this line registers the finished schema with the collection, so every property
			' must already be added to _schema before it runs.
			Schemas.Add(_schema)

		End Sub

		Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The item type is resolved through App, so the descriptors come from whatever
			' concrete type implements ISecurityMenuFavorite.
			Dim Type As Type = App.GetAPITypeForInterface(GetType(ISecurityMenuFavorite))
			' The lookup accepts only a public shared PropertyDescriptors, and FlattenHierarchy
			' also lets one inherited from a base class count.
			Dim Method As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", _
				System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If Method Is Nothing Then
				' With no such method, TypeDescriptor.GetProperties returns the type's properties
				' without the Bindable filter or the custom order.
				Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
			Else 
				' Invoke(Nothing, Nothing) calls the shared method with no instance and no
				' arguments; for SecurityMenuFavorite this reaches its PropertyDescriptors below.
				Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
	  End Function


End Class

 
	''' <summary>
	''' Security Menu Favorite
	''' </summary>

	<Serializable> _
	<System.ComponentModel.Description("Security Menu Favorite")> _
	Public Class SecurityMenuFavorite
		Inherits BusinessObject
		Implements ISecurityMenuFavorite
 
    '************************************ Constructors **********************************

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Supplies Nothing as the row, so the item is attached to the collection without a
			' DataRow being passed in.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.new(Schema)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
						ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Pairs each item with SecurityMenuFavorites, whose InitializeSchema defines the
				' names and columns these accessors rely on.
				Return GetType(SecurityMenuFavorites)
			End Get
		End Property

		' Key properties for ISecurityMenuFavorite
 
		Public Overridable Overloads Property UserId As String Implements ISecurityMenuFavorite.UserId 
			Get
				' Each key string must equal a property Name in the collection's schema; for
				' example, "DisplaySeqn" is the schema entry mapped to column DISPLAY_SEQN.
				Return CType(Getter("UserId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("UserId", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property MenuItem As String Implements ISecurityMenuFavorite.MenuItem 
			Get
				Return CType(Getter("MenuItem"), String)
			End Get
			Set(ByVal Value As String)
				Setter("MenuItem", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property DisplaySeqn As Integer Implements ISecurityMenuFavorite.DisplaySeqn 
			Get
				' If Getter yields Nothing, CType converts it to 0, which lies inside the schema's
				' -99 to 99 range.
				Return CType(Getter("DisplaySeqn"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("DisplaySeqn", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property [Application] As String Implements ISecurityMenuFavorite.[Application] 
			Get
				Return CType(Getter("Application"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Application", Value)
			End Set
		End Property
 
 
		Public Overridable Overloads Property IconFile As String Implements ISecurityMenuFavorite.IconFile 
			Get
				Return CType(Getter("IconFile"), String)
			End Get
			Set(ByVal Value As String)
				Setter("IconFile", Value)
			End Set
		End Property
 
 
		''' <summary>
		''' The audit and concurrency fields have no setter here, so callers can read them but
		''' cannot assign them.
		''' </summary>
		Public Overridable Overloads ReadOnly Property AddedBy() As String Implements ISecurityMenuFavorite.AddedBy 
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property AddedOn() As Date Implements ISecurityMenuFavorite.AddedOn 
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property ChangedBy() As String Implements ISecurityMenuFavorite.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property ChangedOn() As Date Implements ISecurityMenuFavorite.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property
 
 
		Public Overridable Overloads ReadOnly Property ConcurrencyId() As Long Implements ISecurityMenuFavorite.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property
 
 

		Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
				' sortlist(9) gives ten slots at indexes 0 to 9, one per item property; the bound,
				' the names and the collection's schema must change together when a field is
				' added.
				Dim sortlist(9) As String
				Dim attrs(0) As System.Attribute
				sortlist(0) = "UserId"
				sortlist(1) = "MenuItem"
				sortlist(2) = "DisplaySeqn"
				sortlist(3) = "Application"
				sortlist(4) = "IconFile"
				sortlist(5) = "AddedBy"
				sortlist(6) = "AddedOn"
				sortlist(7) = "ChangedBy"
				sortlist(8) = "ChangedOn"
				sortlist(9) = "ConcurrencyId"
				attrs(0) = New System.ComponentModel.BindableAttribute(True)
				' Only properties marked Bindable(True) are requested for the type resolved from
				' ISecurityMenuFavorite, and Sort then lists them in sortlist order, with any
				' unnamed ones placed after in the default order.
				Dim propertiesList As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SecurityInfo.ISecurityMenuFavorite)), attrs)
				Return propertiesList.Sort(sortlist)
		End Function

End Class

End Namespace
