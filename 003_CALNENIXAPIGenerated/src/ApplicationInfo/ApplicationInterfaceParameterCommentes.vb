' Defines a bindable, serializable collection of application interface parameter comment objects,
' keyed by subsystem, interface name and parameter name. InitializeClass names the collection and
' resolves the concrete list and item types through App.GetAPITypeForInterface. The keyed Fill
' overload rebuilds the Filter and then calls the base Fill. InitializeSchema maps each item
' property to a column of the APP_INTERFACE_PARAMETER_COMMENTS table, with keys, lengths,
' capitalization and defaults, and registers that one schema in Schemas. The shared
' PropertyDescriptors hands column discovery to the item type when that type offers its own.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

''' <summary>
''' Bindable and ListBindable let data-binding designers offer this collection as a list source, and
''' Serializable lets it round-trip through the serialization constructor below.
''' </summary>
<Serializable(),
Description("A collection of Application Interface Parameter Comments objects"),
Bindable(True),
ListBindable(True)>
Public Class ApplicationInterfaceParameterCommentes
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterCommentes

#Region "Constructor(s)"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes the organisation and organisation unit identifiers straight to the base collection.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' The runtime calls this constructor when deserializing, and it hands the stored state to the
	''' base collection.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	Protected Overrides Sub InitializeClass()
		' A non-empty Name already on the collection is kept, and the class name is used only when
		' it is empty.
		If Name.Length = 0 Then Name = "ApplicationInterfaceParameterCommentes"
		CALNENIXNamespace = NamespaceEnum.ApplicationInfo
		_ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterCommentes)
		' The list and item types are looked up from their interfaces at runtime rather than fixed
		' here, and PropertyDescriptors below resolves the item type the same way.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
#End Region

#Region "Collection Methods"

	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments
		Get
			' Out-of-range indexes return Nothing instead of throwing, so with 3 items both -1 and
			' 3 give Nothing while 0 to 2 return the cast item.
			If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments)
			Return Nothing
		End Get
	End Property

	Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal InterfaceName As String, ByVal ParameterName As String)

		' Reset clears any earlier criteria, so only these three key values narrow the following
		' load.
		Filter.Reset()
		Filter.Add("Subsystem", Subsystem)
		Filter.Add("ParameterName", ParameterName)
		Filter.Add("InterfaceName", InterfaceName)
		' The parameterless base Fill runs the load with the Filter just built.
		Fill()

	End Sub

	Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments) As Integer
		MyBase.Add(Item)
		' The index is taken as Count - 1 after the add, so a collection growing from 4 to 5 items
		' returns 4.
		Return Count - 1
	End Function

	Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments
		' Calling through the BindingList(Of IBusinessObject) view picks the binding list's AddNew
		' rather than this overload, which would otherwise call itself.
		Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew, CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments)
	End Function

	Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments
		Dim NewItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
		' Unlike AddNew, this path marks the object as new explicitly before returning it.
		NewItem.IsNewObjectFlag = True
		Return CType(NewItem, CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments)
	End Function

	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments)
		MyBase.Remove(Item)
	End Sub
#End Region

#Region "Schema"

	''' <summary>
	''' Builds the single schema that maps item properties to table columns; it reads
	''' _ListInterface, so InitializeClass must already have run.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim Schema As CALNENIX.API.Core.ISchema
		Dim prop_0000 As CALNENIX.API.Core.StringValuePropertyInfo
		Dim prop_0001 As CALNENIX.API.Core.StringValuePropertyInfo
		Dim prop_0002 As CALNENIX.API.Core.StringValuePropertyInfo
		Dim prop_0003 As CALNENIX.API.Core.StringValuePropertyInfo
		Dim prop_0004 As CALNENIX.API.Core.DateValuePropertyInfo
		Dim prop_0005 As CALNENIX.API.Core.StringValuePropertyInfo
		Dim prop_0006 As CALNENIX.API.Core.DateValuePropertyInfo
		Dim prop_0007 As CALNENIX.API.Core.LongValuePropertyInfo
		Dim prop_0008 As CALNENIX.API.Core.StringValuePropertyInfo

		Schema = New CALNENIX.API.Core.Schema
		' The schema is named after the list interface's full name.
		Schema.Name = _ListInterface.FullName
		Schema.ItemCaption = "Application Interface Parameter Comments"
		Schema.TableName = "APP_INTERFACE_PARAMETER_COMMENTS"
		Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region "Subsystem"
		prop_0000 = New CALNENIX.API.Core.StringValuePropertyInfo
		With prop_0000
			.Name = "Subsystem"
			.ColumnName = "SUBSYSTEM"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Subsystem"
			.Description = "This value property displays the subsystem."
			.IsValueType = True
			.IsRequired = True
			' Subsystem, InterfaceName and ParameterName hold key positions 1, 2 and 3, so the key
			' order differs from the order the properties are added here.
			.KeyPosition = 1
			' Four characters at most, stored in upper case.
			.MaxLength = 4
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUBSYSTEM_CODE"
		End With
		Schema.Add(prop_0000)
#End Region

#Region "ParameterName"
		prop_0001 = New CALNENIX.API.Core.StringValuePropertyInfo
		With prop_0001
			.Name = "ParameterName"
			.ColumnName = "PARAMETER_NAME"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Parameter Name"
			.Description = "This value property displays the parameter name."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "FULL_NAME"
		End With
		Schema.Add(prop_0001)
#End Region

#Region "Comments"
		prop_0002 = New CALNENIX.API.Core.StringValuePropertyInfo
		With prop_0002
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Comments"
			.Description = "This value property displays any comments."
			.IsValueType = True
			.MaxLength = 2000
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "COMMENTS_LONG"
		End With
		Schema.Add(prop_0002)
#End Region

#Region "AddedBy"
		prop_0003 = New CALNENIX.API.Core.StringValuePropertyInfo
		With prop_0003
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		Schema.Add(prop_0003)
#End Region

#Region "AddedOn"
		prop_0004 = New CALNENIX.API.Core.DateValuePropertyInfo
		With prop_0004
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.IsRequired = True
			' The time is dropped with .Date, so the default is midnight of the server date read
			' when the schema is built, not when a record is added.
			.DefaultValue = App.ServerDateTime.Date
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		Schema.Add(prop_0004)
#End Region

#Region "ChangedBy"
		prop_0005 = New CALNENIX.API.Core.StringValuePropertyInfo
		With prop_0005
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		Schema.Add(prop_0005)
#End Region

#Region "ChangedOn"
		prop_0006 = New CALNENIX.API.Core.DateValuePropertyInfo
		With prop_0006
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		Schema.Add(prop_0006)
#End Region

#Region "ConcurrencyId"
		prop_0007 = New CALNENIX.API.Core.LongValuePropertyInfo
		With prop_0007
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			' Starts at 0 and is bounded to plus or minus 999,999,999,999, twelve digits, well
			' inside the Int64 range.
			.DefaultValue = 0
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		Schema.Add(prop_0007)
#End Region

#Region "InterfaceName"
		prop_0008 = New CALNENIX.API.Core.StringValuePropertyInfo
		With prop_0008
			.Name = "InterfaceName"
			.ColumnName = "INTERFACE"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Interface"
			.Description = "This value property displays the interface name."
			.IsValueType = True
			.IsRequired = True
			' InterfaceName, key position 2, may be set when a record is inserted but is marked
			' read-only on update.
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 2
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		Schema.Add(prop_0008)
#End Region

		' The finished schema is registered only after all nine properties have been added to it.
		Schemas.Add(Schema)
	End Sub

	''' <summary>
	''' Shared so callers can get the item columns without an instance; the item class's own
	''' PropertyDescriptors sorts them into a fixed column order.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		'Where possible, this method tries to call the PropertyDescriptors() method on the related object: ApplicationInterfaceParameterComments

		Dim mi As System.Reflection.MethodInfo
		Dim t As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments))
		' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors declared
		' on a base class of the item type.
		mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		' With no such method, the descriptors come straight from TypeDescriptor for the item
		' type, in whatever order it reports.
		If mi Is Nothing Then Return TypeDescriptor.GetProperties(t)
		' The method is shared and takes no arguments, so it is invoked with no target and no
		' parameters.
		Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
	End Function
#End Region

End Class
End Namespace
