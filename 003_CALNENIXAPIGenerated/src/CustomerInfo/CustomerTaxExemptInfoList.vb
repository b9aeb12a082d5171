' Provides a typed list of customer tax-exempt records on top of BusinessObjectCollection, so
' callers work with ICustomerTaxExemptInfo rather than untyped business objects. InitializeClass
' sets the entity name and namespace and resolves the concrete list and item types through
' App.GetAPITypeForInterface. InitializeSchema describes every property with its
' CUS_TAX_EXEMPT_INFO column, length, capitalisation, default and key role. Fill narrows the base
' filter to one id before loading. The Item, Add, AddNew, CreateNew and Remove members wrap the
' base calls and cast to or from the item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' A collection of Customer Tax Exempt Info objects
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Customer Tax Exempt Info objects")> _
Public Class CustomerTaxExemptInfoList
	Inherits BusinessObjectCollection
	Implements ICustomerTaxExemptInfoList


#Region " Constructors "

	''' <summary>
	''' Standard constructor
	''' </summary>
	Public Sub New()
		' Does no setup of its own; everything happens in the base constructor.
		MyBase.new()
	End Sub

	''' <summary>
	''' Constructor with org id and org unit id
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		' The organisation and organisation unit ids go to the base unchanged.
		MyBase.new(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Child collection constructor
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		' Used when the list is a child of another object; InitializeClass keeps a Name given here
		' and only sets its default when Name is empty.
		MyBase.new(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' Mirrors the base deserialization constructor so a serialized list can be rebuilt with
		' the same state.
		MyBase.New(info, context)
	End Sub

#End Region

	''' <summary>
	''' Invoked to initialize all collection metadata properties
	''' </summary>
	Protected Overrides Sub InitializeClass()
		'The entity name of the object
		If Me.Name.Length = 0 Then Me.Name = "CustomerTaxExemptInfoList"
		'The namespace the object resides in
		Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
		'The GLOBAL interface that defines both the list and the 
		'individual objects for this specific list object
		Me._ListInterface = GetType(API.CustomerInfo.ICustomerTaxExemptInfoList)
		' The concrete list type comes from the App lookup keyed on the interface, not from this
		' class's own type.
		Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(API.CustomerInfo.ICustomerTaxExemptInfo)
		' The item type is resolved the same way; PropertyDescriptors below repeats this lookup
		' for the item interface.
		Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

	End Sub

	''' <summary>
	''' List item at the given index
	''' </summary>
	Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo
		Get
			' Out-of-range indexes return Nothing rather than throwing; with 3 items, index 3 or
			' -1 yields Nothing. Both sides of the And are evaluated, which is harmless here. The
			' bound is taken from Items.Count.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Fill the collection
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal CustomerTaxExemptId As String)
		' Resetting first drops any earlier criteria, so the load is narrowed by this one id and
		' nothing else.
		Me.Filter.Reset()
		' The filter key is the schema property Name "CustomerTaxExemptId", not its column name
		' CUS_TAX_EXEMPT_ID.
		Me.Filter.Add("CustomerTaxExemptId", CustomerTaxExemptId)
		' The parameterless base Fill performs the load using the filter just set.
		Me.Fill()
	End Sub

	''' <summary>
	''' Adds a Customer Tax Exempt Info object to the list
	''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfoList.Add
		MyBase.Add(Item)
		' The returned index is Count - 1, the last position. For example, adding to a list of 2
		' items returns 2, which matches the new item only when the base Add appends it at the
		' end.
		Return Count - 1
	End Function

	''' <summary>
	''' Adds a new customerTaxExemptInfo object to the object
	''' collection. The newly created
	''' object is returned so that it can be initialized with business
	''' object references to parent objects.
	''' </summary>
	Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo
		' DirectCast throws InvalidCastException if the base returns an object that does not
		' implement ICustomerTaxExemptInfo.
		Return DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo)
	End Function

	''' <summary>
	''' Creates a new Customer Tax Exempt Info object but does not add it to this list
	''' </summary>
	Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo
		Dim obj As IBusinessObject = BaseCreateNew()
		' The object is flagged as new but is not in the list; the caller must Add it for the
		' collection to hold it.
		obj.IsNewObjectFlag = True
		Return DirectCast(obj, CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo)
	End Function

	''' <summary>
	''' Remove the Customer Tax Exempt Info object from this list
	''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo) Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfoList.Remove
		' Passes the item straight to the base Remove.
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Invoked to create the schema definition for this object
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' The schema is named after the list interface's full name, not after this class.
		Dim oSchema As ISchema = New Schema()
		oSchema.Name = Me._ListInterface.FullName
		oSchema.ItemCaption = "Customer Tax Exempt Info"
		oSchema.TableName = "CUS_TAX_EXEMPT_INFO"
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
		Dim propmaster_customer_id As New StringValuePropertyInfo()
		With propmaster_customer_id
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			.IsRequired = True
			' The length comes from a runtime parameter rather than a fixed number. Values are
			' upper-cased and left-padded with '0'; with a length of 8, "123" becomes "00000123".
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(propmaster_customer_id)
		Dim propsub_customer_id As New StringValuePropertyInfo()
		With propsub_customer_id
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			' Unlike the master id, the sub id has a fixed length of 5 and no padding or
			' capitalisation rule.
			.MaxLength = 5
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		oSchema.Add(propsub_customer_id)
		Dim propbegin_date As New DateValuePropertyInfo()
		With propbegin_date
			.Name = "BeginDate"
			.ColumnName = "BEGIN_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Begin Date"
			.Description = "Begin Date"
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(propbegin_date)
		Dim propend_date As New DateValuePropertyInfo()
		With propend_date
			.Name = "EndDate"
			.ColumnName = "END_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "End Date"
			.Description = "End Date"
			.IsValueType = True
			' EndDate is not marked required, unlike BeginDate, so a record can exist without an
			' end date.
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(propend_date)
		Dim proptax_exempt_id As New StringValuePropertyInfo()
		With proptax_exempt_id
			.Name = "TaxExemptId"
			.ColumnName = "TAX_EXEMPT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Tax Exempt Id"
			.Description = "Tax Exempt Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		oSchema.Add(proptax_exempt_id)
		Dim propcomments As New StringValuePropertyInfo()
		With propcomments
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Comments"
			.Description = "Comments"
			.IsValueType = True
			.MaxLength = 255
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "COMMENTS_MEDIUM"
		End With
		oSchema.Add(propcomments)
		Dim propaddoper As New StringValuePropertyInfo()
		With propaddoper
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(propaddoper)
		Dim propadddate As New DateValuePropertyInfo()
		With propadddate
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			' Date.Today is read when the schema is built, so the default is the date at
			' initialisation, not the date the record is saved.
			.DefaultValue = Date.Today.Date
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(propadddate)
		Dim propmodoper As New StringValuePropertyInfo()
		With propmodoper
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(propmodoper)
		Dim propmoddate As New DateValuePropertyInfo()
		With propmoddate
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(propmoddate)
		Dim propconcurrency_id As New StringValuePropertyInfo()
		With propconcurrency_id
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
			' New records start with "0" as the concurrency value.
			.DefaultValue = "0"
			.MaxLength = 9
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(propconcurrency_id)
		Dim propcus_tax_exempt_id As New StringValuePropertyInfo()
		With propcus_tax_exempt_id
			.Name = "CustomerTaxExemptId"
			.ColumnName = "CUS_TAX_EXEMPT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Customer Tax Exempt Id"
			.Description = "Customer Tax Exempt Id"
			.IsValueType = True
			.IsAutoNumbered = True
			.IsRequired = True
			' This is the only property with a KeyPosition and the only one marked auto-numbered,
			' so it alone identifies a record.
			.KeyPosition = 1
			.MaxLength = 9
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(propcus_tax_exempt_id)
		Dim propactive_flag As New BooleanValuePropertyInfo()
		With propactive_flag
			.Name = "ActiveFlag"
			.ColumnName = "ACTIVE_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Active"
			.Description = "This flag is set when tax emept date falls between begin and end date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(propactive_flag)
		Dim propcountry_code_code As New CodePropertyInfo()
		With propcountry_code_code
			.Name = "CountryCode"
			.ColumnName = "COUNTRY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			' A code property typed as CountryCode, not a plain string, and it is required.
			.Type = GetType(CountryCode)
			.Caption = "Country"
			.Description = "CountryCode"
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(propcountry_code_code)
		Dim propstate_code As New CodePropertyInfo()
		With propstate_code
			.Name = "State"
			.ColumnName = "STATE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(StateCode)
			.Caption = "State"
			.Description = "State"
			.AccessModifier = AccessModifiers.ReadWrite
			' The state lookup takes a parameter tied to the COUNTRY_CODE column, so the codes
			' offered for State depend on the record's country.
			.Parameters.Add(New CodeParameter("COUNTRY_CODE", "COUNTRY_CODE", True))
		End With
		oSchema.Add(propstate_code)
		' Only after every property is added is the finished schema registered in the Schemas
		' collection.
		Me.Schemas.Add(oSchema)
	End Sub

	''' <summary>
	''' Gets an array of property descriptors (names, types, etc.) for this object. Property
	''' descriptors are used to populate grid controls.
	''' </summary>
	Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Shared, so it needs no list instance; it works from the item type resolved for the item
		' interface.
		Dim tobj As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo))
		' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
		' the item type be found too.
		Dim method As System.Reflection.MethodInfo = tobj.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		If method Is Nothing Then
			' With no such method, descriptors come from TypeDescriptor reflection over the item
			' type.
			Return System.ComponentModel.TypeDescriptor.GetProperties(tobj)
		End If
		' Invoke gets Nothing as its target and arguments because the method is static and takes
		' no parameters.
		Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
	End Function

End Class
End Namespace
