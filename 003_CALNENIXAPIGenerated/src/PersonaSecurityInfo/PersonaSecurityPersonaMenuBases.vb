' A typed, serializable and bindable collection of persona menu base records, mapped to the
' PSM_PERSONA_MENU_BASE table. InitializeClass sets the collection name and namespace and resolves
' the list and item types from their interfaces. InitializeSchema then reads _ListInterface to
' describe every column and register the schema, so it relies on InitializeClass having run first.
' Fill loads rows by the two-part key of persona code and menu id. The list members wrap base
' calls, casting between IBusinessObject and the model interface.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports Model = CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.PersonaSecurityInfo
Namespace PersonaSecurityInfo
<Serializable>
<ListBindable(True)>
<Bindable(True)>
<Description("A collection of Persona Security Persona Menu Base objects")>
Public Class PersonaSecurityPersonaMenuBases
	Inherits BusinessObjectCollection
	Implements Model.IPersonaSecurityPersonaMenuBases
#Region " Constructors(Generated) "
	Public Sub New()
	End Sub
	''' <summary>
	''' Hands the organisation and organisation-unit ids straight to the base collection; nothing
	''' else is set here.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	''' <summary>
	''' Passes the collection name and owning business object to the base, so this list can live as
	''' a child of another object.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	''' <summary>
	''' Deserialization constructor, called by the formatter with the stored SerializationInfo; all
	''' restoring is left to the base class.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub
	Protected Overrides Sub InitializeClass()
		' Only an empty name is replaced, so a name already supplied through a constructor is
		' kept.
		If Name.Length = 0 Then
			Name = "PersonaSecurityPersonaMenuBases"
		End If
		CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
		_ListInterface = GetType(Model.IPersonaSecurityPersonaMenuBases)
		' The concrete list type is looked up at run time from the interface, so callers depend on
		' the interface and not on this class directly.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(Model.IPersonaSecurityPersonaMenuBase)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	Protected Overrides Sub InitializeSchema()
		Dim Schema As ISchema = New Core.Schema()
		' The schema is keyed by the interface's full name, which ties it to the list interface
		' resolved in InitializeClass.
		Schema.Name = _ListInterface.FullName
		Schema.ItemCaption = "Persona Security Persona Menu Base"
		Schema.TableName = "PSM_PERSONA_MENU_BASE"
		Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		' MenuId is the second part of the composite key, with PersonaCode first. It is numbered
		' before insert, cannot change on update and must lie between 1 and 999999999999.
		Dim MenuId As LongValuePropertyInfo = New LongValuePropertyInfo()
		With MenuId
		.Name = "MenuId"
		.ColumnName = "MENU_ID"
		.Type = GetType(Long)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Menu Code"
		.Description = "Menu Id"
		.IsValueType = True
		' IsAutoNumbered together with IsNumberGeneratedUpfront means the id is assigned before
		' the row is saved rather than by the database afterwards.
		.IsAutoNumbered = True
		.IsNumberGeneratedUpfront = True
		.IsRequired = True
		.IsReadOnly.OnUpdate = True
		.KeyPosition = 2
		.DefaultValue = 1
		.MinValue = 1L
		.MaxValue = 999999999999L
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(MenuId)

		Dim ParentMenuId As LongValuePropertyInfo = New LongValuePropertyInfo()
		With ParentMenuId
		.Name = "ParentMenuId"
		.ColumnName = "PARENT_MENU_ID"
		.Type = GetType(Long)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Parent Menu Id"
		.Description = "Parent Menu Id"
		.IsValueType = True
		' Unlike MenuId, ParentMenuId is optional and accepts negative values down to
		' -999999999999.
		.MinValue = -999999999999L
		.MaxValue = 999999999999L
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(ParentMenuId)

		Dim ActiveFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
		With ActiveFlag
		.Name = "ActiveFlag"
		.ColumnName = "ACTIVE_FLAG"
		.Type = GetType(Boolean)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Active Flag"
		.Description = "Active Flag"
		.IsValueType = True
		' New rows start active unless the caller sets the flag otherwise.
		.DefaultValue = CBool(True)
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "YES_NO"
		End With
		Schema.Add(ActiveFlag)

		Dim DisplayOrder As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
		With DisplayOrder
		.Name = "DisplayOrder"
		.ColumnName = "DISPLAY_ORDER"
		.Type = GetType(Integer)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Display Order"
		.Description = "Display Order"
		.IsValueType = True
		.IsRequired = True
		' DisplayOrder is required and limited to -999 through 999, so a value such as 1000 falls
		' outside the declared range.
		.MinValue = -999
		.MaxValue = 999
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "SUB_SEQUENCE"
		End With
		Schema.Add(DisplayOrder)

		Dim MenuCaption As StringValuePropertyInfo = New StringValuePropertyInfo()
		With MenuCaption
		.Name = "MenuCaption"
		.ColumnName = "MENU_CAPTION"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Menu Caption"
		.Description = "Menu Caption"
		.IsValueType = True
		.IsRequired = True
		' MenuCaption is required and capped at 50 characters. ImageName, Command and Tooltip
		' below are optional and allow 200, 2000 and 255 characters.
		.MaxLength = 50
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		Schema.Add(MenuCaption)

		Dim ImageName As StringValuePropertyInfo = New StringValuePropertyInfo()
		With ImageName
		.Name = "ImageName"
		.ColumnName = "IMAGE_NAME"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Image Name"
		.Description = "Image Name"
		.IsValueType = True
		.MaxLength = 200
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "FILE_PATH"
		End With
		Schema.Add(ImageName)

		Dim Command As StringValuePropertyInfo = New StringValuePropertyInfo()
		With Command
		.Name = "Command"
		.ColumnName = "COMMAND"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Command"
		.Description = "Command"
		.IsValueType = True
		.MaxLength = 2000
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "SQLSTATEMENT"
		End With
		Schema.Add(Command)

		Dim Tooltip As StringValuePropertyInfo = New StringValuePropertyInfo()
		With Tooltip
		.Name = "Tooltip"
		.ColumnName = "TOOLTIP_TEXT"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Tooltip"
		.Description = "Tooltip Text"
		.IsValueType = True
		.MaxLength = 255
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "LONG_DESCRIPTION"
		End With
		Schema.Add(Tooltip)

		Dim AddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
		With AddedBy
		.Name = "AddedBy"
		.ColumnName = "ADDOPER"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Added By"
		.Description = "Added By"
		.IsValueType = True
		.IsRequired = True
		.MaxLength = 20
		' AddedBy and ChangedBy both use the Uppercase capitalization rule and a 20-character
		' limit under the USER_ID type reference.
		.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "USER_ID"
		End With
		Schema.Add(AddedBy)

		Dim AddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
		With AddedOn
		.Name = "AddedOn"
		.ColumnName = "ADDDATE"
		.Type = GetType(Date)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Added On"
		.Description = "Added On"
		.IsValueType = True
		' AddedOn is required, while ChangedOn below is not, so a record that has never been
		' changed can leave the change fields empty.
		.IsRequired = True
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "datetime"
		End With
		Schema.Add(AddedOn)

		Dim ChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
		With ChangedBy
		.Name = "ChangedBy"
		.ColumnName = "MODOPER"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Changed By"
		.Description = "Changed By"
		.IsValueType = True
		.MaxLength = 20
		.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "USER_ID"
		End With
		Schema.Add(ChangedBy)

		Dim ChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
		With ChangedOn
		.Name = "ChangedOn"
		.ColumnName = "MODDATE"
		.Type = GetType(Date)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Changed On"
		.Description = "Changed On"
		.IsValueType = True
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "datetime"
		End With
		Schema.Add(ChangedOn)

		' ConcurrencyId is required and shares the wide signed range used by ParentMenuId.
		Dim ConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
		With ConcurrencyId
		.Name = "ConcurrencyId"
		.ColumnName = "CONCURRENCY_ID"
		.Type = GetType(Long)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Concurrency Id"
		.Description = "Concurrency Id"
		.IsValueType = True
		.IsRequired = True
		.MinValue = -999999999999L
		.MaxValue = 999999999999L
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "CONCURRENCY_ID"
		End With
		Schema.Add(ConcurrencyId)

		Dim AccessPointCode As StringValuePropertyInfo = New StringValuePropertyInfo()
		With AccessPointCode
		.Name = "AccessPointCode"
		.ColumnName = "ACCESSPOINT_CODE"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Access Point"
		.Description = "This value property displays the access-point code."
		.IsValueType = True
		.MaxLength = 24
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "varchar"
		End With
		Schema.Add(AccessPointCode)

		Dim PersonaCode As StringValuePropertyInfo = New StringValuePropertyInfo()
		With PersonaCode
		.Name = "PersonaCode"
		.ColumnName = "PERSONA_CODE"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.GeneralUserProperty
		.Caption = "Persona Code"
		.Description = "This value property displays the persona code."
		.IsValueType = True
		.IsRequired = True
		.IsReadOnly.OnUpdate = True
		' PersonaCode is key position 1 and read-only on update, so together with MenuId it
		' identifies a row and neither part can change once saved.
		.KeyPosition = 1
		.MaxLength = 24
		.AccessModifier = Enumerations.AccessModifiers.Update
		.TypeRef = "varchar"
		End With
		Schema.Add(PersonaCode)

		' The finished schema is registered only once, after every property has been added.
		Schemas.Add(Schema)
	End Sub
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim IBaseObjectType As Type = [Global].App.GetAPITypeForInterface(GetType(Model.IPersonaSecurityPersonaMenuBase))
		' Looks on the item type for a public static PropertyDescriptors method, including
		' inherited ones through FlattenHierarchy, and invokes it when found. Otherwise it falls
		' back to the descriptors reported by TypeDescriptor.
		Dim oMethod As MethodInfo = IBaseObjectType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
		If oMethod Is Nothing Then Return CType(TypeDescriptor.GetProperties(IBaseObjectType), PropertyDescriptorCollection) Else Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
	End Function
#End Region
#Region " List Access "
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As Model.IPersonaSecurityPersonaMenuBase
		Get
			' An out-of-range index returns Nothing instead of throwing. With three items, indexes
			' 0 to 2 return items, while -1 or 3 return Nothing.
			If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), Model.IPersonaSecurityPersonaMenuBase)
			Return Nothing
		End Get
	End Property
#End Region
	Public Overridable Overloads Sub Fill(ByVal PersonaCode As String, ByVal MenuId As Long)
		' The filter is cleared first, so criteria from an earlier Fill do not combine with this
		' key.
		Filter.Reset()
		' The numeric id goes into the filter as text, so MenuId 42 becomes "42".
		Filter.Add("MenuId", CStr(MenuId))
		Filter.Add("PersonaCode", PersonaCode)
		' The parameterless base Fill runs the load using the two filter entries just set.
		Fill()
	End Sub
#Region " List Manipulation "
	Public Overloads Function Add(ByVal Item As Model.IPersonaSecurityPersonaMenuBase) As Integer
		MyBase.Add(CType(Item, IBusinessObject))
		' Reports Count - 1, the last position, as the index of the item just added.
		Return Count - 1
	End Function
	Public Overloads Function AddNew() As Model.IPersonaSecurityPersonaMenuBase
		' Delegates creation to the base AddNew and only casts the result to the item interface.
		Return CType(MyBase.AddNew(), Model.IPersonaSecurityPersonaMenuBase)
	End Function
	Public Overloads Function CreateNew() As Model.IPersonaSecurityPersonaMenuBase
		Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
		' The created item is flagged as new before it is returned, so it is treated as an unsaved
		' record.
		oItem.IsNewObjectFlag = True
		Return CType(oItem, Model.IPersonaSecurityPersonaMenuBase)
	End Function
	Public Overloads Sub Remove(ByVal Item As Model.IPersonaSecurityPersonaMenuBase)
		' The item is cast to IBusinessObject so the base collection can remove it.
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub
#End Region

End Class
End Namespace
