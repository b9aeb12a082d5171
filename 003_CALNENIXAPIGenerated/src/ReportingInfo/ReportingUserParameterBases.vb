' Holds reporting user parameter base items loaded from the TRS_USER_PARAMETER_BASE table and
' describes that table to the base BusinessObjectCollection. InitializeClass resolves the list and
' item types from their interfaces. InitializeSchema then uses the list interface to name a schema
' that maps each property to a column, with key positions, lengths and required flags. Callers
' load rows with the three-argument Fill, which rebuilds the filter from the three key values. The
' typed Item, Add, AddNew, CreateNew and Remove members wrap the base collection with the item
' interface type. PropertyDescriptors defers to the item type's own shared method when it has one.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.ReportingInfo

Namespace ReportingInfo
	<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of ReportingUserParameterBase objects.")>
	Public Class ReportingUserParameterBases
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBases


		Public Sub New()

		End Sub

		''' <summary>
		''' Scopes the collection to an organization and organization unit, passed to the base
		''' unchanged.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a named child collection under a parent business object.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor that hands the stored data straight to the base.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets identity and type information for the collection; InitializeSchema reads
		''' _ListInterface, so that field must already be set here.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Only an empty name falls back to the class name, so a name given through a
			' constructor is kept.
			If Name.Length = 0 Then
				Name = "ReportingUserParameterBases"
			End If

			CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ReportingInfo

			_ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserParameterBases)
			' Concrete list and item types are looked up from their interfaces, so the collection
			' works with whatever API type is registered for each.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserParameterBase)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		Public Overloads ReadOnly Default Property Item(nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserParameterBase Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBases.Item
			Get
				' An index out of range returns Nothing instead of throwing. With three items,
				' indexes 0 to 2 return objects, and -1 or 3 return Nothing.
				If (nIndex >= 0) And (nIndex < Items.Count) Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingUserParameterBase)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads the rows matching all three values. These are the schema's three key columns
		''' (positions 1, 2 and 3).
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal SetupCode As String, ByVal ParameterName As String) Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBases.Fill
			' Reset clears criteria from any earlier fill, so only the three added below apply.
			Filter.Reset()
			Filter.Add("Application", Application)
			Filter.Add("SetupCode", SetupCode)
			Filter.Add("ParameterName", ParameterName)
			' The parameterless Fill runs the load using the filter just built.
			Fill()
		End Sub

		Public Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserParameterBase) As Integer Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBases.Add
			MyBase.Add(Item)
			' Relies on the base appending at the end: with two items before the call, the new
			' item sits at index 2 and 2 is returned.
			Return Count - 1
		End Function

		Public Shadows Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserParameterBase Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBases.AddNew
			Return MyBase.AddNew
		End Function

		''' <summary>
		''' Builds an item through BaseCreateNew and marks it as new before returning it typed as
		''' the item interface.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserParameterBase Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBases.CreateNew
			Dim NewItem = MyBase.BaseCreateNew
			NewItem.IsNewObjectFlag = True
			Return NewItem
		End Function

		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserParameterBase) Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBases.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Describes the table so the base can map columns to properties; the schema is registered
		''' only by the final Schemas.Add.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim schema = New Schema

			' Uses the _ListInterface set by InitializeClass, so the schema is named after the
			' list interface's full name.
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Reporting User Parameter Base"
			schema.TableName = "TRS_USER_PARAMETER_BASE"
			schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' Application is required, is key position 1 and allows up to 120 characters.
			Dim Prop_Application = New StringValuePropertyInfo With {
				.Name = "Application",
				.ColumnName = "APPLICATION",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Application",
				.Description = "This value property displays the application.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 1,
				.MaxLength = 120,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "APPLICATION_CODE_MEDIUM"
			}
			schema.Add(Prop_Application)

			' ParameterName is required, is key position 3 and allows up to 30 characters.
			Dim Prop_ParameterName = New StringValuePropertyInfo With {
				.Name = "ParameterName",
				.ColumnName = "PARAMETER_NAME",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Parameter Name",
				.Description = "This value property displays the parameter name.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 3,
				.MaxLength = 30,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "TABLE_VIEW_NAME"
			}
			schema.Add(Prop_ParameterName)

			' DefaultValue and HelpText are optional, with no key position, and each allows up to
			' 2000 characters.
			Dim Prop_DefaultValue = New StringValuePropertyInfo With {
				.Name = "DefaultValue",
				.ColumnName = "DEFAULT_VALUE",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Default Value",
				.Description = "This value property displays the default value.",
				.IsValueType = True,
				.MaxLength = 2000,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "varchar"
			}
			schema.Add(Prop_DefaultValue)

			Dim Prop_HelpText = New StringValuePropertyInfo With {
				.Name = "HelpText",
				.ColumnName = "HELP_TEXT",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Help Text",
				.Description = "This value property displays the help text.",
				.IsValueType = True,
				.MaxLength = 2000,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "COMMENTS_LONG"
			}
			schema.Add(Prop_HelpText)

			Dim Prop_PromptFlag = New BooleanValuePropertyInfo With {
				.Name = "PromptFlag",
				.ColumnName = "PROMPT_FLAG",
				.Type = GetType(Boolean),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Prompt",
				.Description = "This value property allows for the setting of the Prompt flag.",
				.IsValueType = True,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "YES_NO"
			}
			schema.Add(Prop_PromptFlag)

			' AddedBy is required and upper-cased with at most 20 characters; ChangedBy below has
			' the same length and casing but is not required.
			Dim Prop_AddedBy = New StringValuePropertyInfo With {
				.Name = "AddedBy",
				.ColumnName = "ADDOPER",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Added by",
				.Description = "This value property displays the name of the person who added the record.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 20,
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "USER_ID"
			}
			schema.Add(Prop_AddedBy)

			Dim Prop_AddedOn = New DateValuePropertyInfo With {
				.Name = "AddedOn",
				.ColumnName = "ADDDATE",
				.Type = GetType(DateTime),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Added on",
				.Description = "This value property displays the date the record was added.",
				.IsValueType = True,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "datetime"
			}
			schema.Add(Prop_AddedOn)

			Dim Prop_ChangedBy = New StringValuePropertyInfo With {
				.Name = "ChangedBy",
				.ColumnName = "MODOPER",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Modified by",
				.Description = "This value property displays the name of the person who last modified the record.",
				.IsValueType = True,
				.MaxLength = 20,
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "USER_ID"
			}
			schema.Add(Prop_ChangedBy)

			Dim Prop_ChangedOn = New DateValuePropertyInfo With {
				.Name = "ChangedOn",
				.ColumnName = "MODDATE",
				.Type = GetType(DateTime),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Modified on",
				.Description = "This value property displays the date the record was last modified.",
				.IsValueType = True,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "datetime"
			}
			schema.Add(Prop_ChangedOn)

			' ConcurrencyId is bounded from 0 to 999999999999, twelve digits.
			Dim Prop_ConcurrencyId = New LongValuePropertyInfo With {
				.Name = "ConcurrencyId",
				.ColumnName = "CONCURRENCY_ID",
				.Type = GetType(Long),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value,
				.Caption = "Concurrency ID",
				.Description = "This value property displays the concurrency ID.",
				.IsValueType = True,
				.MinValue = 0,
				.MaxValue = 999999999999,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite,
				.TypeRef = "CONCURRENCY_ID"
			}
			schema.Add(Prop_ConcurrencyId)

			' SetupCode is a code property typed as AppCode, required, and key position 2, between
			' Application and ParameterName.
			Dim Prop_SetupCode = New CodePropertyInfo With {
				.Name = "SetupCode",
				.ColumnName = "SETUP_CODE",
				.IsValueType = True,
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code,
				.Type = GetType(CALNENIX.API.Core.AppCode),
				.Caption = "Setup Code",
				.Description = "Setup Code",
				.KeyPosition = 2,
				.IsRequired = True,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
			}
			' The two CodeParameter entries, Subsystem TRS and Type SETUP, are attached to this
			' property's code definition.
			Prop_SetupCode.Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
			Prop_SetupCode.Parameters.Add(New CodeParameter("Type", "SETUP", False))
			schema.Add(Prop_SetupCode)

			Schemas.Add(schema)
		End Sub

		''' <summary>
		''' Returns the item type's descriptors, so binding to the collection shows the same
		''' properties and order as binding to one item.
		''' </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
			Dim DescriptorsMethod As Reflection.MethodInfo
			Dim ItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingUserParameterBase))
			' FlattenHierarchy also finds a public shared PropertyDescriptors declared on a base
			' class of the registered item type.
			DescriptorsMethod = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			' Without such a method, the fallback returns every property TypeDescriptor reports
			' for the item type, with no Bindable filter or fixed order.
			If DescriptorsMethod Is Nothing Then
				Return ComponentModel.TypeDescriptor.GetProperties(ItemType)
			End If
			' The method is shared, so it is invoked with no target and no arguments, and its
			' result is cast to the descriptor collection.
			Return DirectCast(DescriptorsMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
		End Function

	End Class
End Namespace
