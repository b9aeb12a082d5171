' Holds a bindable list of BusinessIntelligenceLastCustomer items and declares how they map to the
' BIS_LAST_CUSTOMER table. InitializeClass records the list and item interfaces and resolves their
' concrete types through App.GetAPITypeForInterface. InitializeSchema then registers one property
' entry per column, and each entry's Name is the same string the item class passes to Getter and
' Setter. Fill(ControlKey) narrows the base Filter before it loads, and the typed Item, Add,
' AddNew, CreateNew and Remove members cast between the interface and Core.IBusinessObject around
' the base collection calls.
Option Explicit On
Option Infer Off
Option Strict On
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.BusinessIntelligenceSystemInfo

Namespace BusinessIntelligenceSystemInfo

	<Serializable(), _
	 ListBindable(True), Bindable(True), _
	 Description("A collection of Business Intelligence System Last Customer objects")> _
	Public Class BusinessIntelligenceLastCustomers
		Inherits Core.BusinessObjectCollection
		Implements IBusinessIntelligenceLastCustomers

#Region " Base Overrides "

		Public Sub New()
			Call MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
			ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.new(info, context)
		End Sub

		''' <summary>
		''' Runs during base setup. An empty Name is replaced with the class name, so any name
		''' passed to the Name constructor survives.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then Name = "BusinessIntelligenceLastCustomers"
			CALNENIXNamespace = Enumerations.NamespaceEnum.BusinessIntelligenceSystemInfo
			_ListInterface = GetType(IBusinessIntelligenceLastCustomers)
			' Interface and concrete type are kept in pairs, so another class registered for the
			' interface is what the base creates and what PropertyDescriptors inspects.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IBusinessIntelligenceLastCustomer)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Returns Nothing instead of throwing for an index outside 0 to Count-1. For example, with
		''' 3 items, indexes 3 and -1 both yield Nothing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IBusinessIntelligenceLastCustomer _
			Implements IBusinessIntelligenceLastCustomers.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), IBusinessIntelligenceLastCustomer)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads only rows whose ControlKey equals the argument; for example, 42 becomes the filter
		''' text "42".
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal [ControlKey] As Long) Implements IBusinessIntelligenceLastCustomers.Fill
			' Reset runs first so that criteria left from an earlier Fill or filter do not also
			' constrain this load.
			Filter.Reset()
			Filter.Add("ControlKey", CStr([ControlKey]))
			Fill()
		End Sub

		Public Overloads Function Add(ByVal [Item] As IBusinessIntelligenceLastCustomer) As Integer _
			Implements IBusinessIntelligenceLastCustomers.Add
			Call MyBase.Add(DirectCast((Item), Core.IBusinessObject))
			' Reports Count - 1 after the base Add; if Count went from 3 to 4, the caller receives
			' 3.
			Return Count - 1
		End Function

		Public Overloads Function AddNew() As IBusinessIntelligenceLastCustomer Implements IBusinessIntelligenceLastCustomers.AddNew
			Return DirectCast(MyBase.AddNew, IBusinessIntelligenceLastCustomer)
		End Function

		''' <summary>
		''' Unlike AddNew, this calls BaseCreateNew and does not add the object to the list here,
		''' then flags it as new so later save logic can tell it apart from loaded rows.
		''' </summary>
		Public Shadows Function CreateNew() As IBusinessIntelligenceLastCustomer Implements IBusinessIntelligenceLastCustomers.CreateNew
			Dim Obj As Core.IBusinessObject = MyBase.BaseCreateNew
			Obj.IsNewObjectFlag = True
			Return DirectCast(Obj, IBusinessIntelligenceLastCustomer)
		End Function

		Public Overloads Sub Remove(ByVal [Item] As IBusinessIntelligenceLastCustomer) Implements IBusinessIntelligenceLastCustomers.Remove
			Call MyBase.Remove(DirectCast((Item), Core.IBusinessObject))
		End Sub

		Protected Overrides Sub InitializeSchema()
			Dim Schema As Core.ISchema = New Core.Schema
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "Business Intelligence System Last Customer"
			' Rows are read from this table as a table object; each Prop below pairs a property
			' Name with its column.
			Schema.TableName = "BIS_LAST_CUSTOMER"
			Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

			Dim Prop As Core.IPropertyInfo

			Prop = New Core.LongValuePropertyInfo
			With DirectCast(Prop, Core.LongValuePropertyInfo)
				.Name = "ControlKey"
				.ColumnName = "CONTROL_KEY"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Control Key"
				.Description = "Control Key"
				.IsValueType = True
				.IsRequired = True
				' ControlKey is the only entry given a KeyPosition, so it alone forms the key, and
				' it is also the column Fill filters on.
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
				.IsAvailableforAdvancedSearch = True
			End With
			Schema.Add(Prop)

			Prop = New Core.StringValuePropertyInfo
			With DirectCast(Prop, Core.StringValuePropertyInfo)
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Order Number"
				.Description = "Order Number"
				.IsValueType = True
				' OrderNumber allows 10 characters and declares leading "0" padding with prefix
				' "1"; the base schema handling applies them.
				.MaxLength = 10
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Leading
				.PaddingCharacter = CChar("0")
				.PaddingPrefix = "1"
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "ORDER_NO"
			End With
			Schema.Add(Prop)

			Prop = New Core.DateValuePropertyInfo
			With DirectCast(Prop, Core.DateValuePropertyInfo)
				.Name = "OrderDate"
				.ColumnName = "ORDER_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Order Date"
				.Description = "Order Date"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(Prop)

			Prop = New Core.DecimalValuePropertyInfo
			With DirectCast(Prop, Core.DecimalValuePropertyInfo)
				.Name = "BaseTotalAmount"
				.ColumnName = "BASE_TOTAL_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Base Total Amount"
				.Description = "Base Total Amount"
				.IsValueType = True
				' The range spans plus or minus 9999999999999.99, which is 13 integer digits and 2
				' decimals.
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			Schema.Add(Prop)

			Prop = New Core.StringValuePropertyInfo
			With DirectCast(Prop, Core.StringValuePropertyInfo)
				.Name = "ParentProduct"
				.ColumnName = "PARENT_PRODUCT"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Parent Product"
				.Description = "Parent Product"
				.IsValueType = True
				.MaxLength = 24
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"
			End With
			Schema.Add(Prop)

			Prop = New Core.StringValuePropertyInfo
			With DirectCast(Prop, Core.StringValuePropertyInfo)
				.Name = "ProductCode"
				.ColumnName = "PRODUCT_CODE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Product Code"
				.Description = "Product Code"
				.IsValueType = True
				.MaxLength = 24
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"
			End With
			Schema.Add(Prop)

			Prop = New Core.StringValuePropertyInfo
			With DirectCast(Prop, Core.StringValuePropertyInfo)
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				' The length comes from a runtime parameter, so it can differ between
				' installations, and CInt fails if that value cannot convert to an Integer.
				.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Leading
				.PaddingCharacter = CChar("0")
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(Prop)

			Prop = New Core.IntegerValuePropertyInfo
			With DirectCast(Prop, Core.IntegerValuePropertyInfo)
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.MinValue = 0
				' SubCustomerId is limited to 0 through 999.
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(Prop)

			Prop = New Core.StringValuePropertyInfo
			With DirectCast(Prop, Core.StringValuePropertyInfo)
				.Name = "LastFirstName"
				.ColumnName = "LAST_FIRST_NAME"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Last First Name"
				.Description = "Last First Name"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "FULL_NAME"
			End With
			Schema.Add(Prop)

			Prop = New Core.StringValuePropertyInfo
			With DirectCast(Prop, Core.StringValuePropertyInfo)
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				' Required, with a fixed default string so a new row has a value before a user is
				' set; values are upper-cased to at most 20 characters.
				.DefaultValue = "Contoso"
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(Prop)

			Prop = New Core.DateValuePropertyInfo
			With DirectCast(Prop, Core.DateValuePropertyInfo)
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(Prop)

			Prop = New Core.StringValuePropertyInfo
			With DirectCast(Prop, Core.StringValuePropertyInfo)
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(Prop)

			Prop = New Core.DateValuePropertyInfo
			With DirectCast(Prop, Core.DateValuePropertyInfo)
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(Prop)

			Prop = New Core.LongValuePropertyInfo
			With DirectCast(Prop, Core.LongValuePropertyInfo)
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Normal
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' Starts at 0 and must stay within 0 to 999999999999; the item exposes it
				' read-only.
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(Prop)

			' The schema only takes effect once added to Schemas; adding properties after this
			' line would leave them out.
			Schemas.Add(Schema)
		End Sub

#End Region

		''' <summary>
		''' Lets callers get item descriptors from the collection type alone. It prefers the item
		''' class's own PropertyDescriptors for its Bindable filter and order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim ClsType As System.Type = App.GetAPITypeForInterface(GetType(IBusinessIntelligenceLastCustomer))
			' FlattenHierarchy with Static and Public also finds a public shared
			' PropertyDescriptors declared on a base class of the resolved type.
			Dim Method As System.Reflection.MethodInfo = ClsType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
			' With no such method, TypeDescriptor.GetProperties returns every property with no
			' Bindable filter and no ListOrder sequence.
			If Method Is Nothing Then
				Return (System.ComponentModel.TypeDescriptor.GetProperties(ClsType))
			Else
				' Invoke gets Nothing as target and arguments because the method is shared and
				' takes no parameters.
				Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

	End Class

End Namespace
