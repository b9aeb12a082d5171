' Defines a bindable, serializable collection of product invoice message records and the record
' type itself, both mapped onto the PRODUCT_INVOICE_MESSAGE table. The collection's
' InitializeClass resolves the list and item types from their interfaces. InitializeSchema builds
' the single schema whose property names the item's Getter and Setter calls look up, so those
' names must match exactly. Fill(MessageID) replaces the filter with that one key and loads
' through the base Fill. Both classes expose a shared PropertyDescriptors; the collection's
' version reaches the item type's static method through reflection, which returns the bindable
' properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo
	<Global.System.Serializable(), System.ComponentModel.Bindable(True)> _
	<System.ComponentModel.Description("A collection of Product Invoice Message object")> _
	<System.ComponentModel.ListBindable(True)> _
	Public Class ProductInvoiceMessages
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages

		''' <summary>
		''' Every constructor only forwards to the base collection; the serialization one lets the
		''' Serializable attribute round-trip the list.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(Name As String, ByVal ParentObject As API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' A name already set, for example through the (Name, ParentObject) constructor, is
			' kept; only an empty name gets the default.
			If Name.Length = 0 Then Name = "ProductInvoiceMessages"
			CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo
			_ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages)
			' The concrete list and item types are looked up from their interfaces rather than
			' named directly, so the result depends on the type that lookup maps to each
			' interface.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages.Item
			Get
				' An out-of-range index returns Nothing instead of throwing; with 3 items, both -1
				' and 3 give Nothing, while 0 to 2 return the cast item.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage)
				Else
					Return Nothing
				End If
			End Get
		End Property

		Public Overridable Overloads Sub Fill(ByVal MessageID As Long) Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages.Fill
			' Reset drops any earlier criteria, so the load is driven only by MessageID; the Long
			' is passed in string form, so 42 becomes "42".
			Filter.Reset()
			Filter.Add("MessageID", CStr(MessageID))
			Fill()
		End Sub

		Public Shadows Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage) As Integer Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages.Add
			MyBase.Add(Item)
			' The returned index assumes the base Add appends at the end; adding to an empty list
			' returns 0.
			Return Count - 1
		End Function

		Public Shadows Function AddNew() As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages.AddNew
			Return CType(MyBase.AddNew(), CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage)
		End Function

		Public Shadows Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages.CreateNew
			' Unlike AddNew, this method never calls Add itself; it only builds the item and sets
			' IsNewObjectFlag, so the item is marked as a new record.
			Dim newItem = CType(BaseCreateNew(), IBusinessObject)
			newItem.IsNewObjectFlag = True
			Return CType(newItem, CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage)
		End Function

		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage) Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessages.Remove
			MyBase.Remove(Item)
		End Sub

		Protected Overrides Sub InitializeSchema()
			' create the schema
			Dim oSchema As ISchema = New Schema
			' set/define basic schema properties
			oSchema.Name = _ListInterface.FullName
			' ItemCaption is the display name for one row; TableName and DatabaseObjectType tie
			' the schema to a database table.
			oSchema.ItemCaption = "Product Invoice Message"
			oSchema.TableName = "PRODUCT_INVOICE_MESSAGE"
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			Dim pi As StringValuePropertyInfo
			Dim dpi As DateValuePropertyInfo
			Dim lpi As LongValuePropertyInfo
			Dim ri As CodePropertyInfo
			Dim ci As ObjectValuePropertyInfo

			' The four audit fields follow: the two user names are capped at 20 characters and
			' upper-cased, and all four are read-only through the API.
			pi = New StringValuePropertyInfo
			With pi
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(pi)

			dpi = New DateValuePropertyInfo
			With dpi
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.IsRequired = True
				' The default is the server's date with the time part stripped, read once when the
				' schema is built, not each time a record is created.
				.DefaultValue = App.ServerDateTime.Date
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(dpi)

			pi = New StringValuePropertyInfo
			With pi
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(pi)

			dpi = New DateValuePropertyInfo
			With dpi
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(dpi)

			' ConcurrencyId starts at 0 and is bounded to plus or minus twelve nines, the same
			' magnitude as the MessageID range.
			lpi = New LongValuePropertyInfo
			With lpi
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(lpi)

			' MessageID is the only key column (position 1). It is auto-numbered with the number
			' generated upfront, and it cannot change on update. Its range runs from 0 to
			' 999999999999.
			lpi = New LongValuePropertyInfo
			With lpi
				.Name = "MessageID"
				.ColumnName = "MESSAGE_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Message ID"
				.Description = ""
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0L
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(lpi)

			pi = New StringValuePropertyInfo
			With pi
				' MessageCode is the only property in this schema flagged for advanced search. It
				' is capped at 24 characters and upper-cased.
				.Name = "MessageCode"
				.ColumnName = "MESSAGE_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Message Code"
				.Description = ""
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.IsRequired = True
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CODE_CODE"
				.IsAvailableforAdvancedSearch = True
			End With
			oSchema.Add(pi)

			pi = New StringValuePropertyInfo
			With pi
				.Name = "MessageText"
				.ColumnName = "MESSAGE_TEXT"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Message Text"
				.Description = ""
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.IsRequired = True
				' MessageText gets no capitalization rule, so its case is kept as entered, up to
				' 500 characters.
				.MaxLength = 500
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			oSchema.Add(pi)

			pi = New StringValuePropertyInfo
			With pi
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Subsystem"
				.Description = ""
				.IsValueType = True		'1/31/2022 WI#69225 also added .IsValueType=True because proptype was set to PropertyTypeEnum.DataProperty so the system
				' was processing it as a reference type and it should be a value type.
				.IsRequired = True
				' Subsystem is limited to 4 upper-cased characters.
				.MaxLength = 4
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SUBSYSTEM_CODE"
			End With
			oSchema.Add(pi)

			' OutputType is the one reference property: it is typed AppCode, stored in
			' REPORT_OUTPUT_CODE, and its allowed codes are narrowed by the two CodeParameters,
			' Type REPORT_OUTPUT and Subsystem ORD.
			ri = New CodePropertyInfo
			With ri
				.Name = "OutputType"
				.ColumnName = "REPORT_OUTPUT_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.ReferenceProperty
				.Type = GetType(AppCode)
				.Caption = "Output Type"
				.Description = ""
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "REPORT_OUTPUT", False))
				.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			End With
			oSchema.Add(ri)

			' SubsystemList is given no ColumnName, so this schema maps it to no table column.
			ci = New ObjectValuePropertyInfo
			With ci
				.Name = "SubsystemList"
				.Type = GetType(ICodeList)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Subsystem List"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			' The double cast moves the object through its PropertyInfo base to the IPropertyInfo
			' interface that this Add call takes.
			oSchema.Add(CType(CType(ci, PropertyInfo), IPropertyInfo))

			' add the schema to the collection 
			Schemas.Add(oSchema)

		End Sub

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim mi As Reflection.MethodInfo
			' The type is resolved from the item interface, so the same mapping used by
			' InitializeClass decides which class supplies the descriptors.
			Dim T = App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage)) 'IMPORTANT: must use the Interface, not the Object, to get the property descriptors
			' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
			' of T also be found.
			mi = T.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				' Without such a method, the standard TypeDescriptor listing of T's properties is
				' returned, unfiltered and unsorted.
				Return System.ComponentModel.TypeDescriptor.GetProperties(T)
			Else
				' The method is shared and takes no arguments, so Invoke receives Nothing for both
				' the target and the parameters.
				Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

	End Class

	<Global.System.Serializable()> _
	<System.ComponentModel.Description("Product Invoice Message")>
	Public Class ProductInvoiceMessage
		Inherits BusinessObject
		Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage

		''' <summary>
		''' _SubsystemList backs SubsystemList. It is Friend so code in the same assembly can assign
		''' it; the property returns whatever it holds, Nothing included.
		''' </summary>
		Friend _SubsystemList As ICodeList

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(Container As IBusinessObjectCollection)
			' A container with no DataRow is passed on as Nothing for the row.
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

		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' ContainerType ties each item back to the collection class that owns it.
				Return GetType(ProductInvoiceMessages)
			End Get
		End Property

		''' <summary>
		''' The audit properties have getters only and read their values by the names defined in
		''' InitializeSchema.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements Core.IAudit.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn As Date Implements Core.IAudit.AddedOn
			Get
				' If Getter returns Nothing, CType gives Date's default value instead of failing;
				' the same holds for ChangedOn.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy As String Implements Core.IAudit.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As Date Implements Core.IAudit.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId As Long Implements Core.IAudit.ConcurrencyId
			Get
				' A Nothing from Getter becomes 0 here, the same value as the schema default.
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		Public Overridable Property OutputType As ICode Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage.OutputType
			Get
				' Getter returns the code object. Setter stores it under the name "OutputType"
				' defined in the schema.
				Return CType(Getter("OutputType"), ICode)
			End Get
			Set(value As ICode)
				Setter("OutputType", value)
			End Set
		End Property

		Public Property OutputTypeString As String
			Get
				' The True argument asks Getter for a string form of the code instead of the ICode
				' object, which is why the result is cast to String.
				Return CType(Getter("OutputType", True), String)
			End Get
			Set(value As String)
				' The string is looked up in the List of the current OutputType and turned back
				' into a code object. This requires OutputType to be set already, because the list
				' is reached through the current value.
				OutputType = OutputType.List.Item(value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property MessageID As Long Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage.MessageID
			Get
				' A Nothing from Getter becomes 0, inside the schema's range of 0 to 999999999999.
				Return CType(Getter("MessageID"), Long)
			End Get
			Set(value As Long)
				Setter("MessageID", value)
			End Set
		End Property

		Public Overridable Property MessageCode As String Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage.MessageCode
			Get
				Return CType(Getter("MessageCode"), String)
			End Get
			Set(value As String)
				' Setter stores the value under the schema name. The schema requires the value,
				' upper-cases it and allows at most 24 characters.
				Setter("MessageCode", value)
			End Set
		End Property

		Public Overridable Property MessageText As String Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage.MessageText
			Get
				Return CType(Getter("MessageText"), String)
			End Get
			Set(value As String)
				' The schema caps MessageText at 500 characters.
				Setter("MessageText", value)
			End Set
		End Property

		Public Overridable Property Subsystem As String Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage.Subsystem
			Get
				Return CType(Getter("Subsystem"), String)
			End Get
			Set(value As String)
				' The schema caps Subsystem at 4 upper-cased characters.
				Setter("Subsystem", value)
			End Set
		End Property

		Public Overridable ReadOnly Property SubsystemList As ICodeList Implements CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage.SubsystemList
			Get
				' No getter call is made; the field is returned as it stands.
				Return _SubsystemList
			End Get
		End Property

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The single-element array carries BindableAttribute(True), so only properties marked
			' bindable are returned by GetProperties.
			Dim attributes(0) As System.Attribute
			Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
			' Sort places the properties named in this array first, in this order; any remaining
			' ones, such as SubsystemList if it is bindable, follow sorted by name.
			Dim order() As String = {"AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId",
				 "OutputType", "MessageID", "MessageCode", "MessageText", "Subsystem"}
			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' The properties come from the interface-mapped type through App.TypeCache, filtered
			' by the bindable attribute.
			descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage)), attributes)
			Return descriptors.Sort(order)
		End Function

	End Class

End Namespace
