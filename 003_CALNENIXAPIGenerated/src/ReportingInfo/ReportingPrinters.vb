' Holds a list of reporting printers and describes how they are stored. InitializeClass resolves
' the list and item interfaces to implementation types. InitializeSchema then uses the list
' interface's name to build one schema that maps each printer property to a TRS_PRINTER column.
' That schema also declares UserFiles and UserSetupList as composite child lists joined on
' PrinterName, with the value passed along on save. Typed wrappers over the base collection give
' indexed access, filling filtered by printer name, and adding, creating and removing printers,
' while PropertyDescriptors asks the item type for its own ordered descriptors.
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo
	<Serializable()> _
	<ListBindable(True)> _
	<Bindable(True)> _
	<Description("A collection of ReportingPrinter objects.")> _
	Public Class ReportingPrinters

		Inherits BusinessObjectCollection
		Implements CALNENIX.API.ReportingInfo.IReportingPrinters

#Region "Constructors & Schema"
		''' <summary>
		'''     Parameterless constructor.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal OrgId As [String], ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		''' <summary>
		'''     Constructor for deserialization.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' 	Initialize the class name of the collection, and the Type and Interface information
		'''     for both the collection itself, and the object contained in it.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Protected Overloads Overrides Sub InitializeClass()
			' A name already given, for example through the (Name, ParentObject) constructor, is
			' kept; the default applies only when Name is empty.
			If Name.Length = 0 Then Name = "ReportingPrinters"
			CALNENIXNamespace = NamespaceEnum.ReportingInfo
			' _listInterface must be set before InitializeSchema runs, because that method names
			' the schema from _listInterface.FullName.
			_listInterface = GetType(CALNENIX.API.ReportingInfo.IReportingPrinters)
			' The concrete list and item types come from App.GetApiTypeForInterface rather than
			' being fixed here, so whichever classes the app maps to these interfaces are used.
			_ListType = App.GetApiTypeForInterface(_listInterface)
			_itemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingPrinter)
			_ItemType = App.GetApiTypeForInterface(_itemInterface)
		End Sub

		''' <summary>
		''' Builds a single schema and registers it in Schemas. The value properties are added in
		''' the same order that ReportingPrinter.PropertyDescriptors repeats, so a column added here
		''' also belongs in that order list.
		''' </summary>
		Protected Overloads Overrides Sub InitializeSchema()
			Dim newSchema As ISchema
			newSchema = New Schema
			newSchema.Name = _listInterface.FullName
			newSchema.ItemCaption = "Reporting Printer"
			newSchema.TableName = "TRS_PRINTER"
			newSchema.DatabaseObjectType = (CALNENIX.API.Core.DatabaseObjectTypeEnum.Table)
			Dim piPrinterName As New StringValuePropertyInfo
			With piPrinterName
				.Name = "PrinterName"
				.ColumnName = "PRINTER_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Printer"
				.Description = "This value property displays the name of the printer the report will be printed on."
				.IsValueType = True
				.IsRequired = True
				' With KeyPosition 1 this is the key column. IsReadOnly.OnUpdate marks it as fixed
				' for updates, and both child relationships below join on it.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MaxLength = 30
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "TABLE_VIEW_NAME"
			End With
			newSchema.Add(piPrinterName)
			Dim piUncPath As New StringValuePropertyInfo
			With piUncPath
				.Name = "PrinterUncPath"
				.ColumnName = "PRINTER_UNC_PATH"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Printer Path"
				.Description = "This value property displays the printer path."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 200
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "FILE_PATH"
				' Among the properties in this schema, only the path is flagged for advanced
				' search.
				.IsAvailableforAdvancedSearch = True
			End With
			newSchema.Add(piUncPath)
			Dim piActiveFlag As New BooleanValuePropertyInfo
			With piActiveFlag
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Active"
				.Description = "This value property allows for the setting of the Active flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				' ActiveFlag sets no IsRequired, unlike the name, the path and AddedBy.
				.TypeRef = "YES_NO"
			End With
			newSchema.Add(piActiveFlag)
			Dim piAddedBy As New StringValuePropertyInfo
			With piAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				' AddedBy and ChangedBy share the Uppercase rule, the 20-character limit and the
				' USER_ID type reference; only AddedBy is marked required.
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			newSchema.Add(piAddedBy)
			Dim piAddedOn As New DateValuePropertyInfo
			With piAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			newSchema.Add(piAddedOn)
			Dim piChangedBy As New StringValuePropertyInfo
			With piChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			newSchema.Add(piChangedBy)
			Dim piChangedOn As New DateValuePropertyInfo
			With piChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			newSchema.Add(piChangedOn)
			Dim piConcurrencyId As New LongValuePropertyInfo
			With piConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.Direct
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				' Bounds the id from 0 to 999999999999, twelve digits, which fits the Long exposed
				' by ReportingPrinter.ConcurrencyId.
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			newSchema.Add(piConcurrencyId)
			Dim piUserFiles As New CALNENIX.API.Core.ListPropertyInfo
			With piUserFiles
				.Name = "UserFiles"
				.Type = GetType(CALNENIX.API.ReportingInfo.IReportingUserFiles)
				.PropertyType = PropertyTypeEnum.List
				' List properties set no ColumnName; they are described by their Relationship
				' instead of a column.
				.Caption = ""
				.Description = "This list property displays the user files."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserFiles)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Pairs the printer's PrinterName with the child's PrinterName, with propagation
				' set to OnSave.
				.Relationship.Add(New RelationshipPair("PrinterName", "PrinterName", True, ValuePropogationFlags.OnSave))
				' The same composite, PrinterName-keyed setup is repeated for UserSetupList below.
				.Relationship.RelationshipType = RelationshipTypeEnum.Composite
				.AccessModifier = AccessModifiers.Public
			End With
			newSchema.Add(piUserFiles)
			Dim piUserSetupList As New CALNENIX.API.Core.ListPropertyInfo
			With piUserSetupList
				.Name = "UserSetupList"
				.Type = GetType(CALNENIX.API.ReportingInfo.IReportingUserSetupList)
				.PropertyType = PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the user setup list."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserSetupList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("PrinterName", "PrinterName", True, ValuePropogationFlags.OnSave))
				.Relationship.RelationshipType = RelationshipTypeEnum.Composite
				.AccessModifier = AccessModifiers.Public
			End With
			newSchema.Add(piUserSetupList)

			' newSchema is only a local variable, so this Add is what makes the schema built above
			' reachable from the collection.
			Me.Schemas.Add(newSchema)
		End Sub

#End Region

#Region "Public Properties"

		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingPrinter Implements CALNENIX.API.ReportingInfo.IReportingPrinters.Item
			Get
				' Out-of-range indexes return Nothing instead of raising an exception. With three
				' items, indexes 0 to 2 return printers, while 3 or -1 return Nothing. And
				' evaluates both tests, which causes no harm here.
				If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingPrinter)
				Return Nothing
			End Get
		End Property

#End Region

#Region "Collection Methods"

		Public Overridable Overloads Sub Fill(ByVal PrinterName As String) Implements CALNENIX.API.ReportingInfo.IReportingPrinters.Fill
			' The filter is reset first so that criteria from an earlier fill do not combine with
			' the new printer name.
			Filter.Reset()
			Filter.Add("PrinterName", PrinterName)
			' The parameterless base Fill then loads using the filter just set.
			Fill()
		End Sub

		Public Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingPrinter) As Integer Implements CALNENIX.API.ReportingInfo.IReportingPrinters.Add
			MyBase.Add(Item)
			' Count - 1 is the last position, which is the new item's index when the base Add
			' appends at the end. The return value is not taken from MyBase.Add.
			Return Count - 1
		End Function

		Public Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingPrinter Implements CALNENIX.API.ReportingInfo.IReportingPrinters.AddNew
			' Casting to BindingList(Of IBusinessObject) calls that list's own AddNew instead of
			' this same-signature overload, which would otherwise call itself. BindingList.AddNew
			' both creates an item and adds it to the list.
			Return CType(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.ReportingInfo.IReportingPrinter)
		End Function

		Public Overloads Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingPrinter Implements CALNENIX.API.ReportingInfo.IReportingPrinters.CreateNew
			' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag, so the
			' object is marked as new before it is returned.
			Dim Obj As IBusinessObject = MyBase.BaseCreateNew
			Obj.IsNewObjectFlag = True
			Return CType(Obj, CALNENIX.API.ReportingInfo.IReportingPrinter)
		End Function

		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingPrinter) Implements CALNENIX.API.ReportingInfo.IReportingPrinters.Remove
			MyBase.Remove(Item)
		End Sub

#End Region

#Region "Public Shared Functions"

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim myMethod As MethodInfo
			Dim myType As System.Type

			' Resolves the same implementation type the items use. When that type is
			' ReportingPrinter, its shared PropertyDescriptors with the fixed order is found.
			myType = App.GetApiTypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingPrinter))
			'Now determine if the class has a Shared PropertyDescriptors method
			myMethod = myType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			'If it does have one, call it to get its property descriptor collection. Otherwise use the
			'TypeDescriptor to generate one from its attributes.
			If myMethod Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(myType)
			Else
				' Invoke takes Nothing as the target because the method is Shared, and Nothing as
				' the arguments because it takes none.
				Return DirectCast(myMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If

		End Function

#End Region


	End Class
End Namespace
