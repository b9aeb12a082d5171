' Holds a list of order sales tax records and describes how each one maps to the ORD_SALES_TAX
' table. The constructors defer to BusinessObjectCollection. InitializeClass records the list and
' item interfaces and the concrete types that App resolves for them. InitializeSchema then uses
' the list interface name to build a single column map that is registered in Schemas. The typed
' members (Item, Add, AddNew, CreateNew, Remove, Fill) wrap base calls and cast to IOrderSalesTax.
' The shared PropertyDescriptors asks the resolved item type for its properties without needing an
' instance.
Option Strict Off

Imports System.Data.SqlClient
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ErrorAndEventHandling
Imports CALNENIX.API.Interfaces
Namespace OrderInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, and the ListBindable
''' and Bindable attributes let designers and data binding treat the collection as a bindable list.
''' </summary>
<Serializable(), ListBindable(True), Bindable(True), Description("A collection of OrderSalesTax objects.")> _
Public Class OrderSalesTaxes
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.OrderInfo.IOrderSalesTaxes

#Region " Class Member Declarations "

#End Region

#Region " Public Methods "
	''' <summary>
	''' Creates an empty collection with no organization scope or parent; all setup is left to the
	''' base constructor.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub


	''' <summary>
	''' Hands the organization and organization unit IDs to the base; how they limit the data is
	''' decided there.
	''' </summary>
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	''' <summary>
	''' Creates a named collection owned by a parent business object; InitializeClass keeps this
	''' name because it only sets a default when Name is empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	''' <summary>
	''' This is the deserialization constructor signature that .NET serialization calls on
	''' ISerializable types, and it forwards the stored state to the base unchanged.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets up per-class metadata, and it must run before InitializeSchema because the schema name
	''' is read from _ListInterface.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' Falls back to "OrderSalesTaxes" only for an empty name, so a name passed to the parent
		' constructor survives.
		If Me.Name.Length = 0 Then Me.Name = "OrderSalesTaxes"
		Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
		Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxes)
	    ' The concrete list class is resolved at run time from the interface through App, not
	    ' fixed here, so the mapping decides which class backs the list.
	    Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

        Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderSalesTax)
	    ' The item type is resolved the same way, and PropertyDescriptors repeats that lookup for
	    ' IOrderSalesTax.
	    Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

	End Sub


	''' <summary>
	''' Shadows the base indexer with a typed one that returns Nothing for an out-of-range index
	''' instead of throwing.
	''' </summary>
	Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderSalesTax Implements CALNENIX.API.OrderInfo.IOrderSalesTaxes.Item
		Get
            ' With three items, indexes 0 to 2 pass while -1 and 3 both return Nothing; And
            ' evaluates both comparisons but neither can fail.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderSalesTax)
            End If
            Return Nothing
		End Get
	End Property

	''' <summary>
	''' Loads records by sales tax ID through the shared Filter, which the parameterless Fill reads.
	''' </summary>
	Public Overridable Overloads Sub Fill(OrderSalesTaxId As Long) Implements CALNENIX.API.OrderInfo.IOrderSalesTaxes.Fill
		' Reset clears earlier filter conditions first, so a leftover condition cannot narrow this
		' query.
		Me.Filter.Reset()
		Me.Filter.Add("OrderSalesTaxId", OrderSalesTaxId)
		Me.Fill()
	End Sub


	''' <summary>
	''' Returns Count - 1 as the new item's index, which is only correct if the base appends to the
	''' end; with two items already present the result is 2.
	''' </summary>
	Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderSalesTax) As Integer Implements CALNENIX.API.OrderInfo.IOrderSalesTaxes.Add
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

	''' <summary>
	''' Casts whatever the base AddNew returns to the typed item interface.
	''' </summary>
	Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderSalesTax Implements CALNENIX.API.OrderInfo.IOrderSalesTaxes.AddNew
		Return CType(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderSalesTax)
	End Function

	''' <summary>
	''' Gets a fresh object from BaseCreateNew and flags it as new, and this method itself makes no
	''' Add call.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderSalesTax Implements CALNENIX.API.OrderInfo.IOrderSalesTaxes.CreateNew
		Dim o As IBusinessObject = Me.BaseCreateNew()
		o.IsNewObjectFlag = True
		Return CType(o, CALNENIX.API.OrderInfo.IOrderSalesTax)
	End Function

	''' <summary>
	''' A typed pass-through to the base Remove, so the interface can accept IOrderSalesTax
	''' directly.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderSalesTax) Implements CALNENIX.API.OrderInfo.IOrderSalesTaxes.Remove
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Builds the column map for ORD_SALES_TAX: each property gets a name, column, type, caption
	''' and validation rules, and the finished schema is added once at the end.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim o As ISchema = New Schema()
		' p is reused for every property, and each block assigns a new instance before configuring
		' it, so properties already added are not changed.
		Dim p As PropertyInfo
		' The schema is named after the list interface's full name, which is why _ListInterface
		' must already be set.
		o.Name = Me._ListInterface.FullName
		o.ItemCaption = "Order Sales Tax"
		o.TableName = "ORD_SALES_TAX"
		o.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		' This is the key column: key position 1, autonumbered, required, read-only on update, and
		' limited to 0 through 999999999999.
		p = New LongValuePropertyInfo
		With CType(p, LongValuePropertyInfo)
			.Name = "OrderSalesTaxId"
			.ColumnName = "ORD_SALES_TAX_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Sales Tax ID"
			.Description = "This value property displays the sales tax ID."
			.IsValueType = True
			.IsAutoNumbered = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 1
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		o.Add(p)

		' The organization and organization unit fields are both required, limited to 8 characters
		' and forced to uppercase, and they share the ORG TypeRef.
		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"
		End With
		o.Add(p)

		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"
		End With
		o.Add(p)

		' County and City share the ADDRESS_CITY TypeRef, each allows up to 40 characters in title
		' case, and neither is required.
		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "County"
			.ColumnName = "COUNTY"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "County"
			.Description = "This value property displays the country."
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = Enumerations.CapitalizationRuleEnum.Titlecase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ADDRESS_CITY"
		End With
		o.Add(p)

		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "City"
			.ColumnName = "CITY"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "City"
			.Description = "This value property displays the city."
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = Enumerations.CapitalizationRuleEnum.Titlecase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ADDRESS_CITY"
		End With
		o.Add(p)

		' The postal bounds are strings of up to 15 characters with no capitalization rule, and
		' neither bound is required.
		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "PostalLow"
			.ColumnName = "POSTAL_LOW"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Postal Code Low"
			.Description = "This value property displays the postal code low."
			.IsValueType = True
			.MaxLength = 15
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "POSTAL_CODE"
		End With
		o.Add(p)

		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "PostalHigh"
			.ColumnName = "POSTAL_HIGH"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Postal Code High"
			.Description = "This value property displays the postal code high."
			.IsValueType = True
			.MaxLength = 15
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "POSTAL_CODE"
		End With
		o.Add(p)

		' Only the begin date is required; EffectiveEndDate below has no IsRequired, so a rate can
		' be entered without an end date.
		p = New DateValuePropertyInfo
		With CType(p, DateValuePropertyInfo)
			.Name = "EffectiveBeginDate"
			.ColumnName = "EFFECTIVE_BEGIN_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Valid from"
			.Description = "This value property displays the effective begin date."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		o.Add(p)

		p = New DateValuePropertyInfo
		With CType(p, DateValuePropertyInfo)
			.Name = "EffectiveEndDate"
			.ColumnName = "EFFECTIVE_END_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Valid thru"
			.Description = "This value property displays the Valid Thru date."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		o.Add(p)

		' TaxPct must be present and fall between -999.999 and 999.999, so negative percentages
		' pass this range check.
		p = New DecimalValuePropertyInfo
		With CType(p, DecimalValuePropertyInfo)
			.Name = "TaxPct"
			.ColumnName = "TAX_PCT"
			.Type = GetType(Decimal)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Tax Percent"
			.Description = "This value property displays the tax percent."
			.IsValueType = True
			.IsRequired = True
			.MinValue = -999.999D
			.MaxValue = 999.999D
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "PERCENTAGE"
		End With
		o.Add(p)

		' PosFlag and ShippingTaxableFlag further down are booleans with the YES_NO TypeRef, and
		' neither is required.
		p = New BooleanValuePropertyInfo
		With CType(p, BooleanValuePropertyInfo)
			.Name = "PosFlag"
			.ColumnName = "POS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "POS"
			.Description = "This value property allows the setting of the POS flag."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		o.Add(p)

		' AddedBy is required, up to 20 characters and uppercase, while ChangedBy and both audit
		' dates are optional.
		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		o.Add(p)

		p = New DateValuePropertyInfo
		With CType(p, DateValuePropertyInfo)
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		o.Add(p)

		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Modified by"
			.Description = "This value property displays the name of the last person to modify the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		o.Add(p)

		p = New DateValuePropertyInfo
		With CType(p, DateValuePropertyInfo)
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		o.Add(p)

		' ConcurrencyId shares the key's 0 to 999999999999 range but is neither autonumbered nor
		' required.
		p = New LongValuePropertyInfo
		With CType(p, LongValuePropertyInfo)
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		o.Add(p)

		p = New BooleanValuePropertyInfo
		With CType(p, BooleanValuePropertyInfo)
			.Name = "ShippingTaxableFlag"
			.ColumnName = "SHIPPING_TAXABLE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Tax Shipping"
			.Description = "This value property allows the setting of the Shipping Taxable flag."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		o.Add(p)

		' The liability account is a required string of up to 32 characters; its description field
		' further down has no column.
		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "LiabilityAccount"
			.ColumnName = "LIABILITY_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Liability Account"
			.Description = "This value property displays the liability account."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 32
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ACCOUNT_NO"
		End With
		o.Add(p)

		' Code properties look up AppCode values, and the two constant parameters pass False as
		' the third argument to limit the lookup to subsystem ORD and type CALC_METHOD.
		p = New CodePropertyInfo
		With CType(p, CodePropertyInfo)
			.Name = "CalcMethodCode"
			.ColumnName = "CALC_METHOD_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(AppCode)
            .Caption = "Calculation Method"
			.Description = "This code property displays the Calc Method code."
			.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Default
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		    .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
		    .Parameters.Add(New CodeParameter("Type", "CALC_METHOD", False))
		End With
		o.Add(p)

		' TaxCategoryCode is required and, along with CompanyNumber, is one of just two properties
		' flagged for advanced search.
		p = New CodePropertyInfo
		With CType(p, CodePropertyInfo)
			.Name = "TaxCategoryCode"
			.ColumnName = "TAX_CATEGORY_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
		    .Type = GetType(AppCode)
            .Caption = "Tax Category"
			.Description = "This code property displays the Tax Category code."
			.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Default
			.IsRequired = True
			.IsAvailableforAdvancedSearch = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		    .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
		    .Parameters.Add(New CodeParameter("Type", "TAX_CATEGORY", False))
		End With
		o.Add(p)

		' TaxLevelCode uses the same ORD subsystem lookup with type TAX_LEVEL, and unlike the
		' other AppCode properties it is not required.
		p = New CodePropertyInfo
		With CType(p, CodePropertyInfo)
			.Name = "TaxLevelCode"
			.ColumnName = "TAX_LEVEL_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
		    .Type = GetType(AppCode)
            .Caption = "Tax Level"
			.Description = "This code property displays the Tax Level Code - Not currently used."
			.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Default
			.AccessModifier = Enumerations.AccessModifiers.Public
		    .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
		    .Parameters.Add(New CodeParameter("Type", "TAX_LEVEL", False))
		End With
		o.Add(p)

		' CountryCode uses the CountryCode lookup type without parameters, and it is required and
		' read-only on update.
		p = New CodePropertyInfo
		With CType(p, CodePropertyInfo)
			.Name = "CountryCode"
			.ColumnName = "COUNTRY_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CountryCode)
			.Caption = "Country"
			.Description = "This code property displays the Country code."
			.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Default
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		o.Add(p)

		' The company lookup passes True as the third argument for its ORG_ID parameter, while the
		' constant parameters above pass False; the field is required and cannot change on update.
		p = New CodePropertyInfo
		With CType(p, CodePropertyInfo)
			.Name = "CompanyNumber"
			.ColumnName = "COMPANY_NUMBER"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
		    .Type = GetType(FGLCompanyLookup)
		    .Caption = "Company"
		    .Description = "This code property displays the Company Number."
		    .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Default
		    .IsRequired = True
		    .IsReadOnly.OnUpdate = True
		    .IsAvailableforAdvancedSearch = True
		    .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
		End With
		o.Add(p)

		' The state lookup takes a country_code parameter, also flagged True, and a state code is
		' optional.
		p = New CodePropertyInfo
		With CType(p, CodePropertyInfo)
			.Name = "StateCode"
			.ColumnName = "STATE_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(StateCode)
			.Caption = "State"
			.Description = "This code property displays the State code."
			.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Default
			.AccessModifier = Enumerations.AccessModifiers.Public
		    .Parameters.Add(New CodeParameter("country_code", "country_code", True))
        End With
		o.Add(p)

		' A child list of AR transaction taxes joined on OrderSalesTaxId, with the Composition
		' relationship type and value propagation set to all; it has no ColumnName of its own.
		p = New ListPropertyInfo
		With CType(p, ListPropertyInfo)
			.Name = "ARTransactionTaxes"
			.Type = GetType(CALNENIX.API.AccountingInfo.IARTransactionTaxes)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
			.Description = "This list property displays the AR transaction taxes."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionTaxes)
			.Relationship.MinOccurs = 0
			' MinOccurs and MaxOccurs are both 0 in this relationship.
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderSalesTaxId", "OrderSalesTaxId", True, Enumerations.ValuePropogationFlags.all))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		o.Add(p)

		' No ColumnName is set here or on KeyValue below, so these two string properties are not
		' tied to any table column in this schema.
		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "LiabilityAccountDescription"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Liability Account Description"
			.Description = "This transient property displays the liability account description."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		o.Add(p)

		p = New StringValuePropertyInfo
		With CType(p, StringValuePropertyInfo)
			.Name = "KeyValue"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Key Value"
			.Description = "This transient property displays Key Value."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		o.Add(p)

		' The schema is registered only after every property has been added, so Schemas never
		' holds a partly built map.
		Schemas.Add(o)

	End Sub


	''' <summary>
	''' Shared, so callers can get the item properties without an instance; the item type is
	''' resolved through App exactly as in InitializeClass.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderSalesTax))
		Dim mi As System.Reflection.MethodInfo
		' FlattenHierarchy lets a public static PropertyDescriptors method inherited from a base
		' class of the item type be found as well.
		mi = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
		If mi Is Nothing Then
			' When the item type has no such method, the standard TypeDescriptor properties of the
			' resolved type are returned instead.
			Return TypeDescriptor.GetProperties(oType)
		Else
			' The first Nothing marks a static call and the second means no arguments; the result
			' is cast to PropertyDescriptorCollection.
			Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function

#End Region

#Region " Public Event Handlers "

#End Region

#Region " Private Methods "

#End Region

End Class
End Namespace
