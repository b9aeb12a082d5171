' Holds a bindable, serializable collection of IOrderCouponView items on top of
' BusinessObjectCollection, with typed wrappers around the base collection members.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema then builds a schema named after that list
' interface, so the class setup must have run before the schema setup. The schema maps each item
' property to a column of the CPN_ORD_COUPON_VW view, with its caption, length or numeric range,
' whether it is required, and its default. Item, Add, AddNew, CreateNew and Remove cast to and
' from IOrderCouponView around the base members, and the shared PropertyDescriptors gives binding
' code the item type's property list.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports System.Runtime.Serialization
Namespace OrderInfo
	''' <summary>
	''' A collection of  Order Coupon View objects
	''' </summary>
	<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of  Order Coupon View objects")> Public Class OrderCouponViewList
		Inherits BusinessObjectCollection : Implements CALNENIX.API.OrderInfo.IOrderCouponViewList
	
		''' <summary>
		''' Parameterless constructor; all setup is left to the base constructor.
		''' </summary>
		Public Sub New()
			MyBase.New()
        End Sub
	
		''' <summary>
		''' Passes the organization and org unit identifiers straight to the base constructor;
		''' nothing is checked or stored here.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
        End Sub
	
		''' <summary>
		''' Passes the collection name and its owning business object to the base constructor, for a
		''' list that lives under a parent object.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
        End Sub
	
		''' <summary>
		''' Has the signature .NET runtime serialization uses to rebuild an object from a
		''' SerializationInfo; both arguments go unchanged to the base constructor.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
        End Sub
	
		''' <summary>Initialize the collection class</summary>
		Protected Overrides Sub InitializeClass()
            ' A name already set is kept, and only an empty one is replaced by the default; Name
            ' must not be Nothing here, or reading Length throws NullReferenceException.
            If Name.Length = 0 Then
                Name = "OrderCouponViewList"
            End If
            ' Tags the collection with the OrderInfo namespace value from the shared enumeration.
            CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
            ' InitializeSchema reads _ListInterface.FullName, so this field must be set before the
            ' schema is built.
            _ListInterface = GetType(IOrderCouponViewList)
            ' The concrete list type is looked up from the interface instead of being named
            ' directly, so the class that backs IOrderCouponViewList is whatever
            ' App.GetAPITypeForInterface returns.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IOrderCouponView)
            ' The item type is resolved the same way; PropertyDescriptors repeats this lookup on
            ' its own because, being Shared, it cannot read these instance fields.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
	
		''' <summary>Returns an object referenced by its index in the list</summary>
		''' <value>The index of the object in the list</value>
		''' <returns>A strongly-typed reference to the object.</returns>
		Public Default ReadOnly Property Item(nIndex As Integer) As IOrderCouponView Implements IOrderCouponViewList.Item
			Get
	            ' Out-of-range indexes give Nothing instead of an exception; with three items,
	            ' index 3 or -1 returns Nothing and index 2 returns the last item. And evaluates
	            ' both comparisons, which is harmless here because neither has side effects.
	            If nIndex >= 0 And nIndex < Items.Count Then
	                ' The stored item is cast with DirectCast, so an entry that does not implement
	                ' IOrderCouponView throws InvalidCastException rather than returning Nothing.
	                Return DirectCast(MyBase.Item(nIndex), IOrderCouponView)
	            End If
	            Return Nothing
			End Get
		End Property
	
		''' <summary>Add an object to the collection</summary>
		Public Function Add(Item As IOrderCouponView) As Integer Implements IOrderCouponViewList.Add
            ' The item is handed to the base Add as it is; this method does no checking for
            ' Nothing or duplicates.
            MyBase.Add(Item)
            ' The returned index is computed after the add as Count - 1, so it is the new item's
            ' position only if the base Add appends at the end; on an empty list one Add returns
            ' 0.
            Return Count - 1
        End Function
	
		''' <summary>Adds a new object to the collection</summary>
		''' <remarks>
        ''' This function returns a reference to the new item, allowing additional setup directly on the item. 
		''' </remarks>
        ''' <returns>A reference to the new item</returns>
        Public Function AddNew() As IOrderCouponView Implements IOrderCouponViewList.AddNew
            ' The base AddNew creates and inserts the item; this wrapper only casts the result so
            ' the caller can set it up through IOrderCouponView.
            Return DirectCast(MyBase.AddNew(), IOrderCouponView)
        End Function
	
		''' <summary>Creates a new object that is a child of the current object.</summary>
		''' <returns>A new child object.</returns>
        Public Function CreateNew() As IOrderCouponView Implements IOrderCouponViewList.CreateNew
            ' BaseCreateNew supplies the child object; unlike AddNew, this method then marks it as
            ' new before returning it.
            Dim objBusinessObject As IBusinessObject = BaseCreateNew()
        	' The flag is set on the IBusinessObject reference before the cast, so the caller
        	' always receives the object already marked as new.
        	objBusinessObject.IsNewObjectFlag = True
        	Return DirectCast(objBusinessObject, IOrderCouponView)
        End Function
	
		''' <summary>Removes the selected object </summary>
		Public Sub Remove(Item As IOrderCouponView) Implements IOrderCouponViewList.Remove
            ' Removal is delegated to the base Remove with the item reference unchanged.
            MyBase.Remove(Item)
        End Sub
	
        ''' <summary>Initialize the explicit schema for this business object</summary>
        ''' <remarks>This function defines each property for the object and stores the 
        ''' information needed to manage it at runtime.</remarks>
        Protected Overrides Sub InitializeSchema()
            ' These typed variables are reused for each property of their kind; every block below
            ' assigns a fresh instance before its With, so changing a later block never alters a
            ' property info that was already added.
            Dim strPropInfo As StringValuePropertyInfo
            Dim datePropInfo As DateValuePropertyInfo
            Dim boolPropInfo As BooleanValuePropertyInfo
            Dim decPropInfo As DecimalValuePropertyInfo
            Dim codePropInfo As CodePropertyInfo
            ' The schema is built locally, filled in full, and added to Schemas only at the end of
            ' the method.
            Dim objSchema As ISchema
            ' Allocate the schema 
            objSchema = New Schema()
            ' Save the name and longName
            objSchema.Name = _ListInterface.FullName
            ' The caption is the readable singular name of one item, not of the list.
            objSchema.ItemCaption = "Order Coupon View"
            ' Save the table and fixed scope
            objSchema.TableName = "CPN_ORD_COUPON_VW"
            ' The source is marked as a database view rather than a table.
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            ' A separate variable of the same StringValuePropertyInfo type holds the two
            ' organization columns; it behaves exactly like strPropInfo.
            Dim valpropInfocolumn As StringValuePropertyInfo
            valpropInfocolumn = New StringValuePropertyInfo()
            With valpropInfocolumn
                ' The organization identifier is required, at most 8 characters, and set to
                ' uppercase by its capitalization rule.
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
            ' The order of Add calls sets the order in which properties are registered in the
            ' schema.
            objSchema.Add(valpropInfocolumn)

            ' A new instance is needed before reuse; writing into the old one would change the
            ' OrganizationId info that is already in the schema.
            valpropInfocolumn = New StringValuePropertyInfo()
            With valpropInfocolumn
                ' The org unit identifier has the same rules as the organization: required, 8
                ' characters, uppercase, with TypeRef "ORG".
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
            objSchema.Add(valpropInfocolumn)
            ' Add the (non-key) property info for CouponCode
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "CouponCode"
                .ColumnName = "COUPON_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Coupon"
                .Description = "This value property displays the coupon code."
                .IsValueType = True
                .IsRequired = True
                ' 8000 is the longest text any property in this schema allows; the other long
                ' free-text columns use the same limit.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for Description
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                ' The item's own description is required, while the later descriptions of the
                ' status, type and rules are optional.
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for StatusDescription
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                ' The column name is spelled STATUS_Description, and the other description columns
                ' use the same mixed case; the ColumnName strings must be kept exactly as written.
                .Name = "StatusDescription"
                .ColumnName = "STATUS_Description"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the status description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for StatusDate
            datePropInfo = New DateValuePropertyInfo
            With datePropInfo
                .Name = "StatusDate"
                .ColumnName = "STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Status Date"
                .Description = "This value property displays the status date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With
            objSchema.Add(datePropInfo)
            ' Add the (non-key) property info for CouponTypeDescription
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "CouponTypeDescription"
                .ColumnName = "COUPON_TYPE_Description"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the coupon type description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for MembersOnlyFlag
            boolPropInfo = New BooleanValuePropertyInfo
            With boolPropInfo
                .Name = "MembersOnlyFlag"
                .ColumnName = "MEMBERS_ONLY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Members Only"
                .Description = "This value property allows for the setting of the Members Only flag."
                .IsValueType = True
                ' Unless another value is given, a coupon is not limited to members.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "char"

            End With
            objSchema.Add(boolPropInfo)
            ' Add the (non-key) property info for EffectiveBeginDate
            datePropInfo = New DateValuePropertyInfo
            With datePropInfo
                .Name = "EffectiveBeginDate"
                .ColumnName = "EFFECTIVE_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid from"
                .Description = "This value property displays the effective begin date."
                .IsValueType = True
                .IsRequired = True
                ' The default is worked out once, when the schema is built, and .Date drops the
                ' time of day; if the server clock reads 14:35, the default is midnight at the
                ' start of that day, and it stays that value until the schema is built again.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With
            objSchema.Add(datePropInfo)
            ' Add the (non-key) property info for EffectiveEndDate
            datePropInfo = New DateValuePropertyInfo
            With datePropInfo
                .Name = "EffectiveEndDate"
                .ColumnName = "EFFECTIVE_END_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid thru"
                .Description = "This value property displays the effective end date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With
            objSchema.Add(datePropInfo)
            ' Add the (non-key) property info for ExpirationRuleDescription
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "ExpirationRuleDescription"
                .ColumnName = "EXPIRATION_RULE_Description"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the expiration rule description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for ExpirationNumber
            decPropInfo = New DecimalValuePropertyInfo
            With decPropInfo
                .Name = "ExpirationNumber"
                .ColumnName = "EXPIRATION_NUMBER"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Expiration Count"
                .Description = "This valu property displays the expiration number."
                .IsValueType = True
                ' The range is symmetric and allows up to 18 whole digits, from minus to plus
                ' 999999999999999999, and no fractional digits.
                .MinValue = -999999999999999999D
                .MaxValue = 999999999999999999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"

            End With
            objSchema.Add(decPropInfo)
            ' Add the (non-key) property info for CustomerExpirationDate
            datePropInfo = New DateValuePropertyInfo
            With datePropInfo
                .Name = "CustomerExpirationDate"
                .ColumnName = "CUS_EXPIRATION_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Expiration"
                .Description = "This value property displays the customer expiration date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With
            objSchema.Add(datePropInfo)
            ' Add the (non-key) property info for CouponScopeRuleDescription
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "CouponScopeRuleDescription"
                .ColumnName = "COUPON_SCOPE_RULE_Description"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the coupon scope rule description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for Subsystem
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                ' The subsystem is limited to 4 characters and uppercased, the same way the
                ' organization identifiers are.
                .MaxLength = 4
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUBSYSTEM_CODE"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for ParentProduct
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                ' Parent product and product code share the PRODUCT_CODE TypeRef and the
                ' 24-character limit, so values of one fit the other.
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for ProductCode
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for ValueRuleDescription
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "ValueRuleDescription"
                .ColumnName = "VALUE_RULE_Description"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the value rule description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for ValuePercent
            decPropInfo = New DecimalValuePropertyInfo
            With decPropInfo
                .Name = "ValuePercent"
                .ColumnName = "VALUE_PCT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Value Percent"
                .Description = "This value property displays the value percent."
                .IsValueType = True
                ' The percentage allows three whole digits and three decimal places, so 12.5 and
                ' -999.999 are in range and 1000 is not.
                .MinValue = -999.999D
                .MaxValue = 999.999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PERCENTAGE"

            End With
            objSchema.Add(decPropInfo)
            ' Add the (non-key) property info for ValueAmount
            decPropInfo = New DecimalValuePropertyInfo
            With decPropInfo
                .Name = "ValueAmount"
                .ColumnName = "VALUE_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Value Amount"
                .Description = "This value property displays the value amount."
                .IsValueType = True
                ' The amount allows eight whole digits and two decimal places, from minus to plus
                ' 99999999.99.
                .MinValue = -99999999.99D
                .MaxValue = 99999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"

            End With
            objSchema.Add(decPropInfo)
            ' Add the (non-key) property info for OrderScopeRuleDescription
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "OrderScopeRuleDescription"
                .ColumnName = "ORDER_SCOPE_RULE_Description"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the order scope rule description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for DiscountAccount
            strPropInfo = New StringValuePropertyInfo
            With strPropInfo
                .Name = "DiscountAccount"
                .ColumnName = "DISCOUNT_ACCOUNT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Discount Account"
                .Description = "This value property displays the discount account."
                .IsValueType = True
                ' Account numbers may be up to 32 characters and are not uppercased.
                .MaxLength = 32
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ACCOUNT_NO"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for CombineWithDiscountsFlag
            boolPropInfo = New BooleanValuePropertyInfo
            With boolPropInfo
                .Name = "CombineWithDiscountsFlag"
                .ColumnName = "COMBINE_WITH_DISCOUNTS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Combine with Discounts"
                .Description = "This value property alllows for the setting of the Combine With Discounts flag."
                .IsValueType = True
                ' This is the one flag that defaults to True: unless stated otherwise, a coupon
                ' may be combined with other discounts.
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"

            End With
            objSchema.Add(boolPropInfo)
            ' Add the (non-key) property info for Instructions
            strPropInfo = New StringValuePropertyInfo
            ' Instructions are optional free text with the 8000-character limit.
            With strPropInfo
                .Name = "Instructions"
                .ColumnName = "INSTRUCTIONS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Instructions"
                .Description = "This value property displays any instructions."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With
            objSchema.Add(strPropInfo)
            ' Add the (non-key) property info for StatusCode
            codePropInfo = New CodePropertyInfo
            With codePropInfo
                .Name = "StatusCode"
                .ColumnName = "STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Coupon Status"
                .Description = "This code property displays the Coupon Status code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The parameter names the code type, STATUS, from which this property's values
                ' come; the default status is "A".
                .Parameters.Add(New CodeParameter("Type", "STATUS", False))
                .DefaultValue = "A"

            End With
            objSchema.Add(codePropInfo)
            ' Add the (non-key) property info for CouponTypeCode
            codePropInfo = New CodePropertyInfo
            With codePropInfo
                .Name = "CouponTypeCode"
                .ColumnName = "COUPON_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Coupon Type"
                .Description = "This code property displays the Coupon Type code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "COUPON_TYPE", False))
                .DefaultValue = "GENERAL"

            End With
            objSchema.Add(codePropInfo)
            ' Add the (non-key) property info for ExpirationRuleCode
            codePropInfo = New CodePropertyInfo
            With codePropInfo
                .Name = "ExpirationRuleCode"
                .ColumnName = "EXPIRATION_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Expiration Rule"
                .Description = "This code property displays the Expiration Rule code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "EXPIRATION_RULE", False))
                .DefaultValue = "SPECIFIC_DATE"

            End With
            objSchema.Add(codePropInfo)
            ' Add the (non-key) property info for CouponScopeRuleCode
            codePropInfo = New CodePropertyInfo
            With codePropInfo
                .Name = "CouponScopeRuleCode"
                .ColumnName = "COUPON_SCOPE_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Coupon Scope Rule"
                .Description = "This code property displays the Coupon Scope Rule code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "COUPON_SCOPE_RULE", False))
                .DefaultValue = "OPEN"

            End With
            objSchema.Add(codePropInfo)
            ' Add the (non-key) property info for ProductType
            codePropInfo = New CodePropertyInfo
            With codePropInfo
                .Name = "ProductType"
                .ColumnName = "PRODUCT_TYPE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Product Type"
                .Description = "This code property displays the Product Type."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))

            End With
            objSchema.Add(codePropInfo)
            ' Add the (non-key) property info for ValueRuleCode
            codePropInfo = New CodePropertyInfo
            With codePropInfo
                .Name = "ValueRuleCode"
                .ColumnName = "VALUE_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Value Rule"
                .Description = "This code property displays the Value Rule code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "VALUE_RULE", False))
                .DefaultValue = "PERCENTAGE"

            End With
            objSchema.Add(codePropInfo)
            ' Add the (non-key) property info for OrderScopeRuleCode
            codePropInfo = New CodePropertyInfo
            With codePropInfo
                .Name = "OrderScopeRuleCode"
                .ColumnName = "ORDER_SCOPE_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Order Scope Rule"
                .Description = "This code property displays the Order Scope Rule code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "ORDER_SCOPE_RULE", False))
                .DefaultValue = "LINE"

            End With
            objSchema.Add(codePropInfo)
            ' Add the schema to the list of schemas
            Schemas.Add(objSchema)
        End Sub
	
		''' <summary>Retrieve a collection of property descriptors used when showing a this list. </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Shared so that binding code can get the item properties without an instance of the
            ' list.
            Dim objType As Type
            Dim tdMethod As Reflection.MethodInfo
            ' The item type is resolved from IOrderCouponView, so the descriptors describe one
            ' item, not the collection.
            objType = App.GetAPITypeForInterface(GetType(IOrderCouponView))
            ' See if the type implemented a PropertyDescriptors method
            tdMethod = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            ' When the item type has no such method, TypeDescriptor reflects over its public
            ' properties; otherwise the type's own method is called with no target and no
            ' arguments, so it must take no parameters and return a PropertyDescriptorCollection,
            ' or Invoke or the cast throws.
            If tdMethod Is Nothing Then
                ' If not, use the built-in code to return the property descriptors
                Return ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' Use the object-specific code to return the property descriptors
                Return DirectCast(tdMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
	
	End Class
	
End Namespace
