' Holds the business intelligence system's dashboard report entries as a bindable collection
' mapped to the BIS_DASHBOARD_REPORT table. InitializeClass names the collection and resolves the
' concrete list and item types from their interfaces. InitializeSchema then describes each column,
' key position, length and audit field so the base collection can map rows to items. Fill loads
' entries by turning the four key values into filter criteria before the base load runs. The typed
' members wrap base collection calls so callers work with IBusinessIntelligenceDashboardReport,
' and the shared PropertyDescriptors borrows the item type's descriptor list when the item type
' offers one.
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessIntelligenceSystemInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace BusinessIntelligenceSystemInfo
	<Serializable(), _
	 System.ComponentModel.ListBindable(True), _
	 System.ComponentModel.Bindable(True), _
	 System.ComponentModel.Description("A collection of Business Intelligence System Dashboard Report objects")> _
	Public Class BusinessIntelligenceDashboardReports
		Inherits BusinessObjectCollection
		Implements IBusinessIntelligenceDashboardReports

		''' <summary>
		''' Creates a new instance of the class.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Creates a new instance of the class.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a new instance of the class.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Creates a new instance of the class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Initializes the object when it is created.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Keeps any name already set and gives an empty Name the class name as its default.
			If Me.Name.Length = 0 Then
				Me.Name = "BusinessIntelligenceDashboardReports"
			End If
			MyBase.CALNENIXNamespace = NamespaceEnum.BusinessIntelligenceSystemInfo
			' The interfaces are fixed here, and the concrete types are looked up through App so
			' the implementation registered for each interface is used. InitializeSchema reads
			' _ListInterface, so it depends on this having run.
			_ListInterface = GetType(IBusinessIntelligenceDashboardReports)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IBusinessIntelligenceDashboardReport)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Only indexes 0 through Count minus 1 reach the base indexer. Any other index, for
		''' example -1 or Count, returns Nothing instead of throwing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IBusinessIntelligenceDashboardReport Implements IBusinessIntelligenceDashboardReports.Item
			Get
				' Return the object
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return MyBase.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

		Public Overridable Overloads Sub Fill( _
		  ByVal PersonaCode As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ReportName As String) Implements IBusinessIntelligenceDashboardReports.Fill
			' Reset clears criteria left over from an earlier Fill, so only these four apply. They
			' match the schema's key positions: PersonaCode 1, OrganizationId 2,
			' OrganizationUnitId 3 and ReportName 4.
			Filter.Reset()
			Filter.Add("PersonaCode", PersonaCode)
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("ReportName", ReportName)
			' The parameterless base Fill runs the load using the filter just built.
			Fill()
		End Sub

		Public Shadows Function Add( _
		  ByVal Item As IBusinessIntelligenceDashboardReport) As Integer Implements IBusinessIntelligenceDashboardReports.Add
			MyBase.Add(Item)
			' Assume the item is added to the end of the collection,
			' so return the index of the last item (Count - 1).
			Return Me.Count - 1 ' index is zero-relative
		End Function

		Public Shadows Function AddNew() As IBusinessIntelligenceDashboardReport Implements IBusinessIntelligenceDashboardReports.AddNew
			' The cast relies on the base creating an instance of the registered item type, which
			' implements IBusinessIntelligenceDashboardReport.
			Return CType(MyBase.AddNew, IBusinessIntelligenceDashboardReport)
		End Function

		Public Shadows Function CreateNew() As IBusinessIntelligenceDashboardReport Implements IBusinessIntelligenceDashboardReports.CreateNew
			Dim Item As IBusinessObject
			Item = MyBase.BaseCreateNew
			' Unlike AddNew, this path gets the item from BaseCreateNew and sets IsNewObjectFlag
			' itself before returning it.
			Item.IsNewObjectFlag = True
			Return CType(Item, IBusinessIntelligenceDashboardReport)
		End Function

		Public Overloads Sub Remove(ByVal Item As IBusinessIntelligenceDashboardReport) Implements IBusinessIntelligenceDashboardReports.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Initializes the schema for this collection.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim Schema As ISchema
			Dim vPropertyInfo As StringValuePropertyInfo
			Dim dPropertyInfo As DateValuePropertyInfo
			Dim lPropertyInfo As LongValuePropertyInfo
			Dim ccPropertyInfo As CodePropertyInfo

			Schema = New Schema
			' The schema is named after the list interface's full name, which InitializeClass must
			' already have set.
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "Business Intelligence System Dashboard Report"
			Schema.TableName = "BIS_DASHBOARD_REPORT"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			vPropertyInfo = New StringValuePropertyInfo
			With vPropertyInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				' OrganizationId is required, limited to 8 characters, upper-cased and read-only
				' on update. KeyPosition 2 makes it the second of the four key parts, and
				' OrganizationUnitId below follows the same rules as part 3.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			Schema.Add(vPropertyInfo)

			vPropertyInfo = New StringValuePropertyInfo
			With vPropertyInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 3
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			Schema.Add(vPropertyInfo)

			vPropertyInfo = New StringValuePropertyInfo
			With vPropertyInfo
				.Name = "ReportName"
				.ColumnName = "REPORT_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Report Name"
				.Description = "Report Name"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' ReportName is the last key part, allows up to 50 characters and, unlike the
				' organization ids, sets no capitalization rule.
				.KeyPosition = 4
				.MaxLength = 50
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			Schema.Add(vPropertyInfo)

			vPropertyInfo = New StringValuePropertyInfo
			With vPropertyInfo
				.Name = "ReportPath"
				.ColumnName = "REPORT_PATH"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Report Path"
				.Description = "Report Path"
				.IsValueType = True
				.IsRequired = True
				' ReportPath is required and read-only on update like the key columns. It has no
				' KeyPosition, though, so it takes no part in identifying an entry.
				.IsReadOnly.OnUpdate = True
				.MaxLength = 200
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "FILE_PATH"
			End With
			Schema.Add(vPropertyInfo)

			vPropertyInfo = New StringValuePropertyInfo
			With vPropertyInfo
				.Name = "ReportDisplayName"
				.ColumnName = "REPORT_DISPLAY_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Report Display Name"
				.Description = "Report Display Name"
				' ReportDisplayName is the only non-audit column without IsRequired, so an entry
				' may be stored without it.
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "LONG_DESCRIPTION"
			End With
			Schema.Add(vPropertyInfo)

			vPropertyInfo = New StringValuePropertyInfo
			With vPropertyInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not,
				' so the change fields may be empty.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			Schema.Add(vPropertyInfo)

			dPropertyInfo = New DateValuePropertyInfo
			With dPropertyInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			Schema.Add(dPropertyInfo)

			vPropertyInfo = New StringValuePropertyInfo
			With vPropertyInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			Schema.Add(vPropertyInfo)

			dPropertyInfo = New DateValuePropertyInfo
			With dPropertyInfo
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			Schema.Add(dPropertyInfo)

			lPropertyInfo = New LongValuePropertyInfo
			With lPropertyInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' ConcurrencyId defaults to 0 and is bounded from 0 to 999999999999, twelve nines,
				' well inside the range of a Long.
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(lPropertyInfo)

			' PersonaCode is declared last yet holds KeyPosition 1, the first part of the key. Its
			' values are AppCode objects, with the code list chosen by the Type parameter PERSONA.
			ccPropertyInfo = New CodePropertyInfo
			With ccPropertyInfo
				.Name = "PersonaCode"
				.ColumnName = "PERSONA_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Persona Code"
				.Description = "Persona Code"
				.KeyPosition = 1
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "PERSONA", False))
			End With
			Schema.Add(ccPropertyInfo)

		  ' The schema is registered only once all eleven properties have been added to it.
		  Schemas.Add(Schema)
	   End Sub
	   ''' <summary>
	   ''' Shared Shadows replaces the base version for this collection. The descriptors come from
	   ''' the item type, so binding a list of these entries sees the item's properties.
	   ''' </summary>
	   Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		  Dim newPDCMethodInfo As Reflection.MethodInfo
		  Dim itemInterfaceType As Type

		  ' Resolves the concrete item type registered for the item interface, the same lookup
		  ' InitializeClass uses for _ItemType.
		  itemInterfaceType = App.GetAPITypeForInterface(GetType(IBusinessIntelligenceDashboardReport))
		  ' Public, Static and FlattenHierarchy together find a public shared PropertyDescriptors
		  ' declared on the item type or inherited from one of its base classes.
		  newPDCMethodInfo = itemInterfaceType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or _
																  Reflection.BindingFlags.FlattenHierarchy Or _
																  Reflection.BindingFlags.Static)
		  ' When no such method exists, the standard TypeDescriptor properties of the item type
		  ' are returned in their default order.
		  If newPDCMethodInfo Is Nothing Then
			 ' .... otherwise, we must get the type level descriptions
			 Return System.ComponentModel.TypeDescriptor.GetProperties(itemInterfaceType)
		  End If
		  ' The found method is shared and takes no arguments, so it is invoked with Nothing for
		  ' both the target and the argument list. Its result is then cast to a descriptor
		  ' collection.
		  Return CType(newPDCMethodInfo.Invoke(Nothing, Nothing),  _
						  System.ComponentModel.PropertyDescriptorCollection)
	   End Function

	End Class
End Namespace
