' Defines a marketing map function record, stored in table MKT_MAP_FUNCTION, together with its
' collection type. InitializeClass resolves the concrete list and item types from their interfaces
' through Global.App. InitializeSchema then describes every column, the key, the code lookups and
' the two child lists, and registers that description in Schemas. Each item property reads and
' writes its value by name through Getter and Setter, so those strings must match the Name values
' in the schema. Both classes have a shared PropertyDescriptors method for data binding, and the
' collection's version hands the call on to the item type's version when one exists.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace MarketingInfo
	
	''' <summary>
	''' Typed collection of marketing map functions. Every member works through the
	''' IMarketingMapFunction interface, so the concrete item type can be whatever Global.App maps
	''' that interface to.
	''' </summary>
	<Serializable()> _
	<Bindable(true), Description("A collection of MarketingMapFunction objects.")> _
	<ListBindable(True)> _
	Public Class MarketingMapFunctions 
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctions
		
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
		''' Deserialization constructor, needed so that instances of this Serializable class can be
		''' rebuilt from SerializationInfo.
		''' </summary>
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		
		''' <summary>
		''' A Name given to a constructor is kept; the default name is applied only when Name is
		''' empty.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then Name = "MarketingMapFunctions"
			
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo
			
			' InitializeSchema builds the schema name from _ListInterface.FullName, so this field
			' must be set before the schema is built.
			_ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunctions)
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			
			_ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunction)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub
		
		''' <summary>
		''' Bounds-checked indexer that returns Nothing instead of throwing. For example, with three
		''' items, indexes 0 to 2 return an item, while 3 or -1 return Nothing.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMapFunction Implements IMarketingMapFunctions.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then Return MyBase.Item(nIndex)
				Return Nothing
			End Get
		End Property
		
		''' <summary>
		''' Loads the records whose key equals MarketingMapFunctionId. The filter is reset first so
		''' that criteria left from an earlier call cannot narrow the result, and the parameterless
		''' Fill then loads using that filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal MarketingMapFunctionId As String) Implements IMarketingMapFunctions.Fill
			Filter.Reset()
			Filter.Add("MarketingMapFunctionId",MarketingMapFunctionId)
			Fill()
		End Sub
		
		''' <summary>
		''' Reports the new item's index as the last position. For example, with two items already
		''' present, the added item is reported at index 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunction) As Integer Implements IMarketingMapFunctions.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function
		
		Public Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunction Implements IMarketingMapFunctions.AddNew
			Return MyBase.AddNew()
		End Function
		
		''' <summary>
		''' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag to
		''' True before returning it.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunction Implements IMarketingMapFunctions.CreateNew
			Dim obj = MyBase.BaseCreateNew
			obj.IsNewObjectFlag = True
			Return obj
		End Function
		
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunction) Implements IMarketingMapFunctions.Remove
			MyBase.Remove(Item)
		End Sub
		
		''' <summary>
		''' Builds a single schema that maps each property to its column in MKT_MAP_FUNCTION, then
		''' adds it to Schemas. The order of the sch.Add calls is the order of the property entries.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim sch As ISchema
			
			sch = New Schema
			sch.Name = _ListInterface.FullName
			
			sch.ItemCaption = "Marketing Map Function"
			
			sch.TableName = "MKT_MAP_FUNCTION"
			sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			
			' Key column: KeyPosition 1, required, at most 12 characters, upper case, and
			' read-only on update, so an existing record's ID cannot be changed through the API.
			Dim p0 As New CALNENIX.API.Core.StringValuePropertyInfo
			With p0
				.Name = "MarketingMapFunctionId"
				.ColumnName = "MKT_MAP_FUNCTION_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Map Function ID"
				.Description = "This value property displays the marketing map function ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MaxLength = 12
				.Capitalization = CapitalizationRuleEnum.tiCapitalizationRule_Upper
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "varchar"
			End With
			sch.Add(p0)
			
			' Required text of up to 255 characters. Its TypeRef names a domain type rather than a
			' SQL type.
			Dim p1 As New CALNENIX.API.Core.StringValuePropertyInfo
			With p1
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Description"
				.Description = "This value property displays the description."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "LONG_DESCRIPTION"
			End With
			sch.Add(p1)
			
			' New records start active because DefaultValue is True.
			Dim p2 As New CALNENIX.API.Core.BooleanValuePropertyInfo
			With p2
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Active"
				.Description = "This value property allows for the setting of the Active flag."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "YES_NO"
			End With
			sch.Add(p2)
			
			' The audit columns AddedBy, AddedOn, ChangedBy and ChangedOn are defined here, but
			' the item class exposes them only as ReadOnly properties, so callers cannot set them.
			Dim p3 As New CALNENIX.API.Core.StringValuePropertyInfo
			With p3
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.tiCapitalizationRule_Upper
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "USER_ID"
			End With
			sch.Add(p3)
			
			Dim p4 As New CALNENIX.API.Core.DateValuePropertyInfo
			With p4
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "datetime"
			End With
			sch.Add(p4)
			
			Dim p5 As New CALNENIX.API.Core.StringValuePropertyInfo
			With p5
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.tiCapitalizationRule_Upper
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "USER_ID"
			End With
			sch.Add(p5)
			
			Dim p6 As New CALNENIX.API.Core.DateValuePropertyInfo
			With p6
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "datetime"
			End With
			sch.Add(p6)
			
			' ConcurrencyId is limited to the range 0 to 999999999999. The item exposes it
			' read-only.
			Dim p7 As New CALNENIX.API.Core.LongValuePropertyInfo
			With p7
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.tiPropertyType_Value
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			sch.Add(p7)
			
			' Code property whose lookup is fixed by literal parameters: Subsystem "MKT" and Type
			' "MAP_FUNCTION_TYPE", both passed with False. It is required, read-only on update,
			' and offered for advanced search.
			Dim p8 As New CALNENIX.API.Core.CodePropertyInfo
			With p8
				.Name = "MapFunctionTypeCode"
				.ColumnName = "MAP_FUNCTION_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.tiPropertyType_Code
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Function Type"
				.Description = "Map Function Type Code"
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.Parameters.Add(New CodeParameter("Subsystem","MKT",False))
				.Parameters.Add(New CodeParameter("Type","MAP_FUNCTION_TYPE",False))
			End With
			sch.Add(p8)
			
			' Code property typed as AppSubsystem. It defaults to "CUS" and cannot be changed once
			' the record exists.
			Dim p9 As New CALNENIX.API.Core.CodePropertyInfo
			With p9
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.tiPropertyType_Code
				.Type = GetType(CALNENIX.API.Core.AppSubsystem)
				.Caption = "Subsystem"
				.Description = "Subsystem"
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.DefaultValue = "CUS"
			End With
			sch.Add(p9)
			
			' The parameter value "Subsystem" here matches the Name of the property defined just
			' above, and its third argument is True, whereas the literal parameters of
			' MapFunctionTypeCode use False.
			Dim p10 As New CALNENIX.API.Core.CodePropertyInfo
			With p10
				.Name = "Type"
				.ColumnName = "TYPE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.tiPropertyType_Code
				.Type = GetType(CALNENIX.API.Core.AppType)
				.Caption = "Type"
				.Description = "Type"
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
				.Parameters.Add(New CodeParameter("Subsystem","Subsystem",True))
			End With
			sch.Add(p10)
			
			' Parent-child list of IMarketingMapFunctionDetails. The single relationship pair
			' links MarketingMapFunctionId on both sides and carries the Parent_To_Child
			' propagation flag.
			Dim p11 As New CALNENIX.API.Core.ListPropertyInfo
			With p11
				.Name = "Details"
				.Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails)
				.PropertyType = PropertyTypeEnum.tiPropertyType_CollectionList
				.Caption = ""
				.Description = "This value property displays the details."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("MarketingMapFunctionId","MarketingMapFunctionId",True, ValuePropogationFlags.tiValuePropogationFlag_Parent_To_Child))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.tiRelationshipType_ParentChild
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
			End With
			sch.Add(p11)
			
			' Second parent-child list, of IMarketingListMapDetails, tied to this record by the
			' same MarketingMapFunctionId pair with Parent_To_Child propagation.
			Dim p12 As New CALNENIX.API.Core.ListPropertyInfo
			With p12
				.Name = "ListMapDetails"
				.Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapDetails)
				.PropertyType = PropertyTypeEnum.tiPropertyType_CollectionList
				.Caption = ""
				.Description = "This list property displays details about the list map."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("MarketingMapFunctionId","MarketingMapFunctionId",True, ValuePropogationFlags.tiValuePropogationFlag_Parent_To_Child))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.tiRelationshipType_ParentChild
				.AccessModifier = AccessModifiers.tiAccessModifier_Public
			End With
			sch.Add(p12)
			
			Schemas.Add(sch)
			
		End Sub
		
		''' <summary>
		''' Finds the concrete item type and looks for a public shared PropertyDescriptors method on
		''' it, including inherited ones through FlattenHierarchy. If the method exists it is
		''' invoked with no arguments; otherwise the plain TypeDescriptor properties of that type
		''' are returned. When the interface maps to MarketingMapFunction, its ordered list is the
		''' result.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim objType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunction))
			Dim methodInfo As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
			If methodInfo Is Nothing Then
				Return TypeDescriptor.GetProperties(objType)
			Else
				Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function
		
	End Class
	
	''' <summary>
	''' Single marketing map function record. Its values are held by the base BusinessObject and
	''' reached by property name.
	''' </summary>
	<Serializable()> _
	<Description("Marketing Map Function")> _
	Public Class MarketingMapFunction
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.MarketingInfo.IMarketingMapFunction
		
		Public Sub New()
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Creates an item inside a container without a DataRow. The overload below passes a row.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		
		''' <summary>
		''' Names the collection type that holds this item.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(MarketingMapFunctions)
			End Get
		End Property
		
		''' <summary>
		''' Each property here passes the schema property Name to Getter and Setter. Renaming one
		''' string without changing the matching schema entry breaks that property.
		''' </summary>
		Public Overridable Property MarketingMapFunctionId() As String Implements IMarketingMapFunction.MarketingMapFunctionId
			Get
				Return Getter("MarketingMapFunctionId")
			End Get
			Set
				Setter("MarketingMapFunctionId",Value) 
			End Set
		End Property
		
		Public Overridable Property Description() As String Implements IMarketingMapFunction.Description
			Get
				Return Getter("Description")
			End Get
			Set
				Setter("Description",Value) 
			End Set
		End Property
		
		Public Overridable Property ActiveFlag() As Boolean Implements IMarketingMapFunction.ActiveFlag
			Get
				Return Getter("ActiveFlag")
			End Get
			Set
				Setter("ActiveFlag",Value) 
			End Set
		End Property
		
		Public Overridable Property MapFunctionTypeCode() As CALNENIX.API.Core.ICode Implements IMarketingMapFunction.MapFunctionTypeCode
			Get
				Return Getter("MapFunctionTypeCode")
			End Get
			Set
				Setter("MapFunctionTypeCode",Value) 
			End Set
		End Property
		
		''' <summary>
		''' The getter calls Getter with True as the second argument to get the code as a string.
		''' The setter reads the current MapFunctionTypeCode to reach its List, looks Value up there
		''' and stores the matching code object, so the property must already hold a code object
		''' before a string is assigned.
		''' </summary>
		Public Property MapFunctionTypeCodeString() As String Implements IMarketingMapFunction.MapFunctionTypeCodeString
			Get
				Return Getter("MapFunctionTypeCode", True)
			End Get
			Set(ByVal Value As String)
				Me.MapFunctionTypeCode = Me.MapFunctionTypeCode.List(Value).ToCodeObject
			End Set
		End Property
		
		''' <summary>
		''' ReadOnly here, although the schema marks this column as required.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements IMarketingMapFunction.AddedBy
			Get
				Return Getter("AddedBy")
			End Get
		End Property
		
		Public Overridable ReadOnly Property AddedOn() As DateTime Implements IMarketingMapFunction.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property
		
		Public Overridable ReadOnly Property ChangedBy() As String Implements IMarketingMapFunction.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property
		
		Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IMarketingMapFunction.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property
		
		Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IMarketingMapFunction.ConcurrencyId
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property
		
		''' <summary>
		''' Child collection of detail rows, linked to this record by MarketingMapFunctionId as the
		''' schema describes. It is read-only, so callers change its contents rather than replacing
		''' it.
		''' </summary>
		Public Overridable ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails Implements IMarketingMapFunction.Details
			Get
				Return Getter("Details")
			End Get
		End Property
		
		Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements IMarketingMapFunction.Subsystem
			Get
				Return Getter("Subsystem")
			End Get
			Set
				Setter("Subsystem",Value) 
			End Set
		End Property
		
		''' <summary>
		''' Works like MapFunctionTypeCodeString: the current Subsystem code's List is used to turn
		''' the string into a code object.
		''' </summary>
		Public Property SubsystemString() As String Implements IMarketingMapFunction.SubsystemString
			Get
				Return Getter("Subsystem", True)
			End Get
			Set(ByVal Value As String)
				Me.Subsystem = Me.Subsystem.List(Value).ToCodeObject
			End Set
		End Property
		
		Public Overridable Property Type() As CALNENIX.API.Core.ICode Implements IMarketingMapFunction.Type
			Get
				Return Getter("Type")
			End Get
			Set
				Setter("Type",Value) 
			End Set
		End Property
		
		''' <summary>
		''' Same string conversion as above, applied to the Type code.
		''' </summary>
		Public Property TypeString() As String Implements IMarketingMapFunction.TypeString
			Get
				Return Getter("Type", True)
			End Get
			Set(ByVal Value As String)
				Me.Type = Me.Type.List(Value).ToCodeObject
			End Set
		End Property
		
		''' <summary>
		''' Second child collection, of list map details, linked by MarketingMapFunctionId and
		''' read-only in the same way as Details.
		''' </summary>
		Public Overridable ReadOnly Property ListMapDetails() As CALNENIX.API.MarketingInfo.IMarketingListMapDetails Implements IMarketingMapFunction.ListMapDetails
			Get
				Return Getter("ListMapDetails")
			End Get
		End Property
		
		''' <summary>
		''' Returns only the properties marked Bindable(True), taken from Global.App.TypeCache for
		''' the concrete item type. PropertyDescriptorCollection.Sort puts the names in first in
		''' that order, and any other bindable properties come after them.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim first As String() = {"MarketingMapFunctionId", "Description", "ActiveFlag", "MapFunctionTypeCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "Subsystem", "Type"}
			Dim attributes() As System.Attribute = {New BindableAttribute(True)}
			Dim colProps As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunction)), attributes)
			Return colProps.Sort(first)
		End Function
		
	End Class
	
End Namespace
