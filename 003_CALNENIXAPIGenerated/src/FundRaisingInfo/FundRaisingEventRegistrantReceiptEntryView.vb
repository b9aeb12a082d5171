' Describes read-only records from the FND_EVENT_REGISTRANT_RECEIPT_ENTRY_VW database view and a
' collection that loads them. The list's InitializeClass finds the concrete list and item types
' from their interfaces through App.GetAPITypeForInterface. InitializeSchema builds the column
' metadata (names, types, ranges, padding, code lookups) and registers it in Schemas. Fill(Long)
' narrows the base filter to one registrant before loading. Each item reads its values by property
' name through the base Getter, so the names in the schema, the properties and the
' PropertyDescriptors ordering list must match exactly. Only EventTypeSubcode and its string form
' have setters.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

''' <summary>
''' Typed collection of the view records; its item members cast to and from
''' IFundRaisingEventRegistrantReceiptEntryView around the untyped base members.
''' </summary>
<Serializable()>
<System.ComponentModel.Description("A collection of Fund Raising Event Registrant Receipt Entry View objects")>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
Public Class FundRaisingEventRegistrantReceiptEntryViewList
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantReceiptEntryViewList

#Region "Methods - Constructor"
	Public Sub New()
		MyBase.New()

	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)

	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)

	End Sub

	''' <summary>
	''' Has the signature .NET uses for custom deserialization; it only forwards to the base.
	''' </summary>
	Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region "Methods - Protected"

	Protected Overrides Sub InitializeClass()
		' A name already given through the Name/ParentObject constructor is kept; the default name
		' is used only when Name is empty.
		If Name.Length = 0 Then Name = "FundRaisingEventRegistrantReceiptEntryViewList"
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
		_ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantReceiptEntryViewList)
		' The list and item types come from the application's interface-to-type mapping, not from
		' the classes declared in this file.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantReceiptEntryView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' Builds one schema, named after the list interface's full name, with a property entry for
	''' each view column.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim objSchema As ISchema
		Dim objProperty As ValuePropertyInfo

		objSchema = New Schema()
		objSchema.Name = _ListInterface.FullName
		objSchema.ItemCaption = "Fund Raising Event Registrant Receipt Entry View"
		objSchema.TableName = "FND_EVENT_REGISTRANT_RECEIPT_ENTRY_VW"
		' Marked as a view rather than a table.
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

		'
		' Primary key
		'
		objProperty = New LongValuePropertyInfo()
		With DirectCast(objProperty, LongValuePropertyInfo)
			.Name = "FundRaisingEventRegistrantId"
			.ColumnName = "FND_EVENT_REGISTRANT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Fund Raising Event Registrant Id"
			.Description = "Fund Raising Event Registrant Id"
			.IsValueType = True
			.IsRequired = True
			' No other property sets KeyPosition, so the registrant id alone forms the key, and
			' Fill(Long) filters on it.
			.KeyPosition = 1
			.MinValue = 0
			' Accepted ids run from 0 to twelve nines; the same range is used for the other Long
			' ids.
			.MaxValue = 999999999999L
			.AccessModifier = AccessModifiers.None
			.TypeRef = "BIGINT"
		End With
		objSchema.Add(objProperty)

		objProperty = New LongValuePropertyInfo()
		With DirectCast(objProperty, LongValuePropertyInfo)
			.Name = "FundRaisingEventDetailId"
			.ColumnName = "FND_EVENT_DETAIL_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Fund Raising Event Detail Id"
			.Description = "Fund Raising Event Detail Id"
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999L
			.AccessModifier = AccessModifiers.None
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objProperty)

		objProperty = New StringValuePropertyInfo()
		With DirectCast(objProperty, StringValuePropertyInfo)
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			' The maximum length is a runtime setting, not a constant. With left padding by '0',
			' an id shorter than that length gets zeros in front: with a length of 8, "123"
			' becomes "00000123".
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.NumericCharactersOnly
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.None
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objProperty)

		objProperty = New LongValuePropertyInfo()
		With DirectCast(objProperty, LongValuePropertyInfo)
			.Name = "FundRaisingEventTeamId"
			.ColumnName = "FND_EVENT_TEAM_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Fund Raising Event Team Id"
			.Description = "Fund Raising Event Team Id"
			.IsValueType = True
			' Required, although it is not part of the key.
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999L
			.AccessModifier = AccessModifiers.None
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objProperty)

		objProperty = New DateValuePropertyInfo()
		With DirectCast(objProperty, DateValuePropertyInfo)
			.Name = "RegistrationDate"
			.ColumnName = "REGISTRATION_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Registration Date"
			.Description = "Registration Date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.None
			.TypeRef = "datetime"
		End With
		objSchema.Add(objProperty)

		objProperty = New IntegerValuePropertyInfo()
		With DirectCast(objProperty, IntegerValuePropertyInfo)
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			' Defaults to 0 and accepts values from -999 to 999.
			.DefaultValue = CType(0, Integer)
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.None
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objProperty)

		objProperty = New StringValuePropertyInfo()
		With DirectCast(objProperty, StringValuePropertyInfo)
			.Name = "WalkerName"
			.ColumnName = "Walker_Name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Walker Name"
			.Description = "Walker Name"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.None
			.TypeRef = "varchar"
			' Only WalkerName and WalkName are flagged for advanced search.
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(objProperty)

		objProperty = New StringValuePropertyInfo()
		With DirectCast(objProperty, StringValuePropertyInfo)
			.Name = "TeamName"
			.ColumnName = "Team_Name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Team Name"
			.Description = "Team Name"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.None
			.TypeRef = "varchar"
		End With
		objSchema.Add(objProperty)

		objProperty = New StringValuePropertyInfo()
		With DirectCast(objProperty, StringValuePropertyInfo)
			.Name = "WalkName"
			.ColumnName = "Walk_Name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Walk Name"
			.Description = "Walk Name"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.None
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch =true
		End With
		objSchema.Add(objProperty)

		'
		' Application Code value properties
		'
		objProperty = New CodePropertyInfo()
		With DirectCast(objProperty, CodePropertyInfo)
			.Name = "RegisteredAsCode"
			.ColumnName = "REGISTERED_AS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeValue
			.Type = GetType(AppCode)
			.Caption = "Registered As"
			.Description = "Registered As Code"
			.AccessModifier = AccessModifiers.None
			' The Type and Subsystem parameters select the code list for this column; both use
			' False as their third argument.
			.Parameters.Add(New CodeParameter("Type", "PARTICIPATION_STATUS", False))
			.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
		End With
		objSchema.Add(objProperty)

		objProperty = New CodePropertyInfo()
		With DirectCast(objProperty, CodePropertyInfo)
			.Name = "RegistrantStatusCode"
			.ColumnName = "REGISTRANT_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeValue
			.Type = GetType(AppCode)
			.Caption = "Registrant Status Code"
			.Description = "Registrant Status Code"
			.AccessModifier = AccessModifiers.None
			' Unlike RegisteredAsCode, this lookup gives only a Type parameter and no Subsystem.
			.Parameters.Add(New CodeParameter("Type", "REGISTRANT_STATUS", False))
		End With
		objSchema.Add(objProperty)

		'
		' Application Subcode value properties
		'
		objProperty = New CodePropertyInfo()
		With DirectCast(objProperty, CodePropertyInfo)
			.Name = "EventTypeSubcode"
			.ColumnName = "EVENT_TYPE_SUBCODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeValue
			' Typed as a subcode, not a code.
			.Type = GetType(AppSubcode)
			.Caption = "Sub Event Type"
			.Description = ""
			.IsRequired = True
			.AccessModifier = AccessModifiers.None
			.Parameters.Add(New CodeParameter("Type", "EVENT_TYPE", False))
			.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
			' The only parameter with True as its third argument, and its value is a column name
			' rather than a code type.
			.Parameters.Add(New CodeParameter("CODE", "EVENT_TYPE_CODE", True))
		End With
		objSchema.Add(objProperty)

		' Registers the schema only after all properties are added.
		Schemas.Add(objSchema)

	End Sub

#End Region

#Region "Methods - Public"

	''' <summary>
	''' Hides the base indexer. An index out of range gives Nothing instead of an error: with 3
	''' items, Item(3) and Item(-1) both return Nothing.
	''' </summary>
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventRegistrantReceiptEntryView
		Get
			If nIndex >= 0 And nIndex < Items.Count Then
				Return DirectCast(MyBase.Item(nIndex), IFundRaisingEventRegistrantReceiptEntryView)
			End If

			Return Nothing
		End Get
	End Property


	''' <summary>
	''' Reset clears earlier criteria so that repeated calls do not stack filters. The id is passed
	''' as text, so 42 becomes "42". The parameterless Fill then loads using that filter.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal FundRaisingEventRegistrantId As Long)
		Filter.Reset()
		Filter.Add("FundRaisingEventRegistrantId", CStr(FundRaisingEventRegistrantId))
		Fill()

	End Sub

	''' <summary>
	''' Returns Count - 1, which is the new item's index when the base appends it at the end: adding
	''' to a list of 2 returns 2.
	''' </summary>
	Public Function Add(ByVal Item As IFundRaisingEventRegistrantReceiptEntryView) As Integer
		MyBase.Add(Item)
		Return Count - 1
	End Function

	Public Function AddNew() As IFundRaisingEventRegistrantReceiptEntryView
		Return DirectCast(MyBase.AddNew, IFundRaisingEventRegistrantReceiptEntryView)
	End Function

	''' <summary>
	''' Unlike AddNew, it uses BaseCreateNew and then sets IsNewObjectFlag on the result before
	''' returning it.
	''' </summary>
	Public Function CreateNew() As IFundRaisingEventRegistrantReceiptEntryView
		Dim objNew As IBusinessObject = MyBase.BaseCreateNew()
		objNew.IsNewObjectFlag = True
		Return DirectCast(objNew, IFundRaisingEventRegistrantReceiptEntryView)
	End Function

	Public Sub Remove(ByVal Item As IFundRaisingEventRegistrantReceiptEntryView)
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Searches the resolved item type for a public static PropertyDescriptors method.
	''' FlattenHierarchy also finds one that is inherited. If none exists, it falls back to the
	''' standard TypeDescriptor properties.
	''' </summary>
	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		Dim objAPIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantReceiptEntryView))
		Dim objPropertyDescriptorMethod As Reflection.MethodInfo = objAPIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

		If objPropertyDescriptorMethod Is Nothing Then
			Return ComponentModel.TypeDescriptor.GetProperties(objAPIType)
		Else
			' Invoke gets Nothing for both the target and the arguments because the method is
			' static and takes no parameters.
			Return DirectCast(objPropertyDescriptorMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
		End If
	End Function

#End Region

End Class

''' <summary>
''' One record of the view. Its values come from the row or container passed to the base constructor
''' and are read through Getter by schema property name.
''' </summary>
<Serializable()>
<System.ComponentModel.Description("Fund Raising Event Registrant Receipt Entry View")>
Public Class FundRaisingEventRegistrantReceiptEntryView 
	Inherits BusinessObject
	Implements IFundRaisingEventRegistrantReceiptEntryView

#Region "Methods - Constructor"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Creates an item tied to a container but with no data row.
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

#End Region

#Region "Methods - Public"
	''' <summary>
	''' Ties this item type to the typed list above.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(FundRaisingEventRegistrantReceiptEntryViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingEventRegistrantId As Long
		Get
			' Getter is keyed by the schema property name, and CType converts the returned object
			' to the declared type.
			Return CType(Getter("FundRaisingEventRegistrantId"), Long)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingEventDetailId As Long
		Get
			Return CType(Getter("FundRaisingEventDetailId"), Long)
		End Get
	End Property

	Public Overridable ReadOnly Property MasterCustomerId As String
		Get
			Return CType(Getter("MasterCustomerId"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property FundRaisingEventTeamId As Long
		Get
			Return CType(Getter("FundRaisingEventTeamId"), Long)
		End Get
	End Property

	Public Overridable ReadOnly Property RegisteredAsCode As ICode
		Get
			Return DirectCast(Getter("RegisteredAsCode"), ICode)
		End Get
	End Property

	Public ReadOnly Property RegisteredAsCodeString As String
		Get
			' The second Getter argument, True, makes the getter return the code as a string; each
			' *CodeString property works this way.
			Return CType(Getter("RegisteredAsCode", True), String)
		End Get
	End Property

	''' <summary>
	''' Converted with CType to Date.
	''' </summary>
	Public Overridable ReadOnly Property RegistrationDate As Date
		Get
			Return CType(Getter("RegistrationDate"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property RegistrantStatusCode As ICode
		Get
			Return DirectCast(Getter("RegistrantStatusCode"), ICode)
		End Get
	End Property

	Public ReadOnly Property RegistrantStatusCodeString As String
		Get
			Return CType(Getter("RegistrantStatusCode", True), String)
		End Get
	End Property

	Public Overridable ReadOnly Property SubCustomerId As Integer
		Get
			Return CType(Getter("SubCustomerId"), Integer)
		End Get
	End Property

	Public Overridable ReadOnly Property WalkerName As String
		Get
			Return CType(Getter("WalkerName"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property TeamName As String
		Get
			Return CType(Getter("TeamName"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property WalkName As String
		Get
			Return CType(Getter("WalkName"), String)
		End Get
	End Property

	Public Overridable Property EventTypeSubcode As ICode
		Get
			Return DirectCast(Getter("EventTypeSubcode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			' The only writable value in the record; it goes through the base Setter under the
			' same schema name.
			Setter("EventTypeSubcode", Value)
		End Set
	End Property

	Public Property EventTypeSubcodeString As String
		Get
			Return CType(Getter("EventTypeSubcode", True), String)
		End Get
		Set(ByVal Value As String)
			' Looks up the text in the list of the current EventTypeSubcode and converts the match
			' to a code object. A value must already be present, because its List is used, and the
			' result is stored through the property setter above.
			EventTypeSubcode = EventTypeSubcode.List(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	''' Returns the bindable properties of the item type, sorted into the order of the names below.
	''' The *CodeString properties are not in the list.
	''' </summary>
	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		' An upper bound of 11 gives 12 slots, one for each name assigned below.
		Dim strPropertyList(11) As String
		Dim objAttributeArray(0) As System.Attribute

		strPropertyList(0) = "FundRaisingEventRegistrantId"
		strPropertyList(1) = "FundRaisingEventDetailId"
		strPropertyList(2) = "MasterCustomerId"
		strPropertyList(3) = "FundRaisingEventTeamId"
		strPropertyList(4) = "RegisteredAsCode"
		strPropertyList(5) = "RegistrationDate"
		strPropertyList(6) = "RegistrantStatusCode"
		strPropertyList(7) = "SubCustomerId"
		strPropertyList(8) = "WalkerName"
		strPropertyList(9) = "TeamName"
		strPropertyList(10) = "WalkName"
		strPropertyList(11) = "EventTypeSubcode"

		' Acts as the attribute filter, so only properties marked Bindable(True) are returned.
		objAttributeArray(0) = New System.ComponentModel.BindableAttribute(True)

		' The item type is again resolved through the interface mapping, so the descriptors
		' describe whichever concrete type is registered.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantReceiptEntryView)), objAttributeArray).Sort(strPropertyList)

	End Function

#End Region

End Class

End Namespace
