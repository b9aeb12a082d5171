' Describes coupon records stored in the ORD_COUPON table as a bindable, serializable collection,
' and loads them by their composite key. InitializeClass runs first: it gives the collection a
' default name and resolves the concrete list and item types from the coupon interfaces through
' App.GetAPITypeForInterface. InitializeSchema then reads the list interface name and builds one
' schema. That schema holds the key columns, data columns, code lookups, child-list relationships
' and non-persisted values, and it is registered in Schemas. Fill puts the three key columns into
' the shared Filter before calling the inherited loader. The typed members cast between
' IOrderCoupon and IBusinessObject so callers never handle the base item type.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

	''' <summary>
	''' A collection of Order Coupon objects
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	<System.ComponentModel.Description("A collection of Order Coupon objects")> _
    Public Class OrderCoupons
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderCoupons

#Region " Constructors "

        ''' <summary>
        ''' Passes straight to the base constructor with no organization, name or parent, so every
        ''' default comes from BusinessObjectCollection and from InitializeClass below.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Hands the organization and org unit ids to the base constructor; this constructor does
        ''' not write to Filter itself, and the three-argument Fill below adds both organization
        ''' keys to the filter on its own each time it is called.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Create a new OrderCoupons instance.
        ''' </summary>
        ''' <param name="Name">The descriptive name of the new object.</param>
        ''' <param name="ParentObject">Optional parent object.</param>
        ''' <remarks>The name of an object should meet the standards for C# identifiers.</remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' A Name passed here survives InitializeClass, which replaces the name only when it is
            ' empty.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Used by .Net serialization to create a new object from serialized data. 
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' Pairs with the Serializable attribute on the class: .NET deserialization calls this
            ' constructor signature, and all restoring of state is left to the base class.
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Sets the list and item types that the rest of the class relies on. InitializeSchema
        ''' reads _ListInterface.FullName, so it depends on this method having assigned
        ''' _ListInterface before it runs.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only a blank name is replaced. A name of "ActiveCoupons" given to the (Name,
            ' ParentObject) constructor is kept, while "" becomes "OrderCoupons".
            If Name.Length = 0 Then
                Me.Name = "OrderCoupons"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
            _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderCoupons)
            ' The concrete list class is looked up from the interface rather than fixed here, so
            ' whatever type App maps to IOrderCoupons is what _ListType holds.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderCoupon)
            ' Uses the same lookup for the item type, so the objects created or cast in this
            ' collection are whatever App maps to IOrderCoupon.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns Nothing instead of throwing when the index is out of range, so callers must
        ''' check the result for Nothing rather than catch an exception.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderCoupon Implements CALNENIX.API.OrderInfo.IOrderCoupons.Item
            Get
                ' Both bounds are tested, and VB's And evaluates both sides. With three items,
                ' indexes 0, 1 and 2 return coupons, while -1 or 3 fall through to Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base indexer yields the stored IBusinessObject. The CType narrows it to
                    ' IOrderCoupon and relies on the items being of the type resolved into
                    ' _ItemType.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderCoupon)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the coupons matching one organization, org unit and coupon code. These are the
        ''' same three columns given KeyPositions 1 to 3 in InitializeSchema, so the filter targets
        ''' the full composite key.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, CouponCode As String) Implements CALNENIX.API.OrderInfo.IOrderCoupons.Fill
            ' Clears the shared Filter first, so criteria left by an earlier Fill call or by other
            ' code are not combined with the three set below.
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The filter names are schema property names ("CouponCode"), not column names
            ' ("COUPON_CODE"). They must match the Name values in InitializeSchema.
            Me.Filter.Add("CouponCode", CouponCode)

            ' The parameterless Fill runs only after all three entries are in place; it works from
            ' the Filter state prepared above rather than from arguments.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns the position of the new item, taken from Count after the base Add.
        ''' </summary>
        Public Function Add(Item As CALNENIX.API.OrderInfo.IOrderCoupon) As Integer Implements CALNENIX.API.OrderInfo.IOrderCoupons.Add
            MyBase.Add(CType(Item,IBusinessObject))
            ' Assumes the base Add appends at the end. With two coupons already held, Count
            ' becomes 3 after adding, and 2 is returned as the new index.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows the base AddNew so callers get an IOrderCoupon instead of an IBusinessObject.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderCoupon Implements CALNENIX.API.OrderInfo.IOrderCoupons.AddNew
            ' Casting Me to BindingList(Of IBusinessObject) sends the call to the BindingList
            ' implementation. Calling Me.AddNew() here would resolve to this shadowing function
            ' and call itself without end.
            Dim NewObject = CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.OrderInfo.IOrderCoupon)
            Return NewObject
        End Function

        ''' <summary>
        ''' Builds a new coupon through BaseCreateNew and marks it as new before returning it typed
        ''' as IOrderCoupon.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.OrderInfo.IOrderCoupon Implements CALNENIX.API.OrderInfo.IOrderCoupons.CreateNew
			Dim obj = MyBase.BaseCreateNew()
			' The flag is set on the base object before the narrowing cast, so the caller always
			' receives an object already marked as new.
			obj.IsNewObjectFlag = True
			Return CType(obj, CALNENIX.API.OrderInfo.IOrderCoupon)
		End Function

        ''' <summary>
        ''' Casts to IBusinessObject so the base Remove, which works on that type, can locate the
        ''' item.
        ''' </summary>
        Public Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderCoupon) Implements CALNENIX.API.OrderInfo.IOrderCoupons.Remove
            MyBase.Remove(CType(Item,IBusinessObject))
        End Sub

#Region " Schema "

        ''' <summary>
        ''' Builds the single schema for this collection. It records each property's name, column,
        ''' type, caption, validation limits, defaults, code lookups and relationships to other
        ''' collections, then adds the schema to Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim pi As Core.PropertyInfo
            ' Each property below reuses pi. Every block assigns a new instance before configuring
            ' it, so no settings carry over from the previous property.
            Dim __Schema As ISchema = New Schema()

            ' Takes its name from the list interface resolved in InitializeClass, for example the
            ' full name of CALNENIX.API.OrderInfo.IOrderCoupons.
            __Schema.Name = _ListInterface.FullName
            __Schema.ItemCaption = "Order Coupon"
			' DatabaseObjectType marks ORD_COUPON as a table. Properties with a ColumnName map to
			' its columns; the later properties without one have no column.
			__Schema.TableName = "ORD_COUPON"
			__Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


			'
			' Organization Id
			'
			pi = New Core.StringValuePropertyInfo
			' The With block casts pi back to its concrete type so the string-specific members,
			' such as MaxLength and Capitalization, can be set.
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
	            .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPositions 1, 2 and 3 on OrganizationId, OrganizationUnitId and CouponCode
                ' form the composite key. Fill filters on exactly these three, and the Orders and
                ' ProductCoupons relationships pair on them.
                .KeyPosition = 1
                .MaxLength = 8
                ' Key values are held in uppercase. MaxLength 8 applies to both organization
                ' fields, while CouponCode below allows up to 24 characters.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            __Schema.Add(pi)
            ' Organization UnitId
            ' --------------------------------------------------------------
            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            __Schema.Add(pi)
            ' Coupon Code
            ' --------------------------------------------------------------
            pi = New Core.StringValuePropertyInfo
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "CouponCode"
				.ColumnName = "COUPON_CODE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Coupon"
				.Description = "This value property displays the coupon code."
				.IsValueType = True
				.IsRequired = True
				' Third and last key part. Its 24-character limit matches the ParentProduct and
				' ProductCode fields further down.
				.KeyPosition = 3
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CODE_CODE"
			End With
			__Schema.Add(pi)

			'
			' Description
			'
			pi = New Core.StringValuePropertyInfo
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Description"
				.Description = "This value property displays the description."
				.IsValueType = True
                ' Description is required and allows up to 8000 characters, the same limit as
                ' Instructions, which is not required.
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "varchar"
			End With
			__Schema.Add(pi)

			'
			' StatusDate
			'
			pi = New Core.DateValuePropertyInfo
			' Dates use DateValuePropertyInfo; StatusDate has no default and is not required, so
			' it may stay unset.
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "StatusDate"
				.ColumnName = "STATUS_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Status Date"
                .Description = "This value property displays the status date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
			End With
			__Schema.Add(pi)

			'
			' MEMBERS_ONLY_FLAG
			'
			pi = New Core.BooleanValuePropertyInfo
			' Boolean flags use BooleanValuePropertyInfo with TypeRef "YES_NO". MembersOnlyFlag
			' sets no DefaultValue, unlike CombineWithDiscountsFlag and
			' QualifiesForFreeShippingFlag below.
			With CType(pi, Core.BooleanValuePropertyInfo)
				.Name = "MembersOnlyFlag"
				.ColumnName = "MEMBERS_ONLY_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Members Only"
                .Description = "This valu property allows for the setting of the Members Only flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "YES_NO"
			End With
			__Schema.Add(pi)

			'
			' EFFECTIVE_BEGIN_DATE
			'
			pi = New Core.DateValuePropertyInfo
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "EffectiveBeginDate"
				.ColumnName = "EFFECTIVE_BEGIN_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Valid from"
                .Description = "This value property displays the effective begin date."
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when this schema is built, and Date drops the time
                ' part. A server time of 14:30 on a given day gives midnight of that same day as
                ' the default for EffectiveBeginDate.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
			__Schema.Add(pi)

			'
			' EFFECTIVE_END_DATE
			'
			pi = New Core.DateValuePropertyInfo
			' EffectiveEndDate is neither required nor defaulted, so a coupon can have a begin
			' date without an end date.
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "EffectiveEndDate"
				.ColumnName = "EFFECTIVE_END_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Valid thru"
                .Description = "This value property displays the effective end date."
                .IsValueType = True
            	.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			__Schema.Add(pi)


			' Expiration Number
			'
			pi = New Core.DecimalValuePropertyInfo
			With CType(pi, Core.DecimalValuePropertyInfo)
				.Name = "ExpirationNumber"
				.ColumnName = "EXPIRATION_NUMBER"
				.Type = GetType(System.Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Expiration Count"
                .Description = "This value property displays the expiration number."
                .IsValueType = True
                ' Limits the expiration count to the whole range 0 through 99999; negative values
                ' fall outside MinValue.
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "numeric"
           End With
			__Schema.Add(pi)

			'
			' Customer Expiration Date
			'
			pi = New Core.DateValuePropertyInfo
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "CustomerExpirationDate"
				.ColumnName = "CUS_EXPIRATION_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Expiration Date"
                .Description = "This value property displays the customer expiration date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
			__Schema.Add(pi)
            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "PRODUCT_CODE"
            End With
            __Schema.Add(pi)

            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "PRODUCT_CODE"
            End With
            __Schema.Add(pi)

            ' Value Percent
            '
            pi = New Core.DecimalValuePropertyInfo
            With CType(pi, Core.DecimalValuePropertyInfo)
                .Name = "ValuePercent"
                .ColumnName = "VALUE_PCT"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Value Percent"
                .Description = "This value property displays the value percent."
                .IsValueType = True
                ' The ±999.999 bounds allow three decimal places, so a value such as 12.5 or
                ' -100.125 fits, while 1000 does not.
                .MinValue = -999.999D
                .MaxValue = 999.999D
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "PERCENTAGE"
            End With
            __Schema.Add(pi)
            ' Value Amount
            '
            pi = New Core.DecimalValuePropertyInfo
            With CType(pi, Core.DecimalValuePropertyInfo)
                .Name = "ValueAmount"
                .ColumnName = "VALUE_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Value Amount"
                .Description = "This value property displays the value amount."
                .IsValueType = True
                ' Allows amounts up to eight integer digits with two decimals, from -99999999.99
                ' through 99999999.99.
                .MinValue = -99999999.99D
                .MaxValue = 99999999.99D
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "numeric"
            End With
            __Schema.Add(pi)

            ' COMBINE_WITH_DISCOUNTS_FLAG
            '
            pi = New Core.BooleanValuePropertyInfo
            With CType(pi, Core.BooleanValuePropertyInfo)
                .Name = "CombineWithDiscountsFlag"
                .ColumnName = "COMBINE_WITH_DISCOUNTS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Combine with Discounts"
                .Description = "This value property allows for the setting of the Combine With Discounts flag."
                .IsValueType = True
                ' New coupons default to combinable with discounts; the free-shipping flag below
                ' defaults to False.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            __Schema.Add(pi)

			'
			' Instructions
			'
			pi = New Core.StringValuePropertyInfo
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "Instructions"
				.ColumnName = "INSTRUCTIONS"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Instructions"
                .Description = "This value property displays any instructions."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"
			End With
			__Schema.Add(pi)

			' **************************************************************************
			' Standard properties for all objects in OnTrak
			' **************************************************************************

			'
			' AddedBy
			'
			pi = New Core.StringValuePropertyInfo
			' Begins the standard audit and concurrency columns. Their column names (ADDOPER,
			' ADDDATE, MODOPER, MODDATE, CONCURRENCY_ID) differ from the property names, so code
			' must use the property names shown here.
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, while ChangedBy below is not, so a record that was never
                ' modified can leave the modifier fields empty.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
			__Schema.Add(pi)

			'
			' AddedOn
			'
			pi = New Core.DateValuePropertyInfo
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' Like EffectiveBeginDate, AddedOn defaults to the server date, without its time
                ' part, as read when the schema was built.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
			__Schema.Add(pi)

			'
			' ChangedBy
			'
			pi = New Core.StringValuePropertyInfo
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "ChangedBy"
                .ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
			__Schema.Add(pi)

			'
			' ChangedOn
			'
			pi = New Core.DateValuePropertyInfo
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "ChangedOn"
                .ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
			__Schema.Add(pi)

			'
			' Concurrency Id
			'
			pi = New Core.LongValuePropertyInfo
			' ConcurrencyId is an Int64 that defaults to 0 and is limited to twelve digits each
			' way, from -999999999999 through 999999999999. Both limits fit within Int64.
			With CType(pi, Core.LongValuePropertyInfo)
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
			__Schema.Add(pi)


            '
			' Discount Account
			'
			pi = New Core.StringValuePropertyInfo
			' DiscountAccount is required but sets no MaxLength, whereas DeferredDiscountAccount
			' further down is limited to 32 characters. Both use TypeRef "ACCOUNT_NO".
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "DiscountAccount"
				.ColumnName = "DISCOUNT_ACCOUNT"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Discount Account"
                .Description = "This value property displays the discount amount."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ACCOUNT_NO"
            End With
			__Schema.Add(pi)

			'
			' QUALIFIES_FOR_FREE_SHIPPING_FLAG
			'
			pi = New Core.BooleanValuePropertyInfo
			With CType(pi, Core.BooleanValuePropertyInfo)
				.Name = "QualifiesForFreeShippingFlag"
				.ColumnName = "QUALIFIES_FOR_FREE_SHIPPING_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Qualifies for Free Shipping"
                .Description = "Qualifies For Free Shipping indicates that when the Coupon Code defined is entered for the shopping cart/order will qualifiy for free shipping"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
			End With
			__Schema.Add(pi)
			'
			' FREE_SHIPPING_ID
			'
			pi = New Core.StringValuePropertyInfo
			' FreeShippingId holds up to 12 characters. Together with the organization keys, it is
			' the value the FreeShippingInfo relationship below pairs on.
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "FreeShippingId"
				.ColumnName = "FREE_SHIPPING_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Free Shipping ID"
                .Description = "The free shipping Id the coupon refereneces in the ORD_FREE_SHIPPING table"
                .IsValueType = True
                .MaxLength = 12
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"
            End With
			__Schema.Add(pi)

			'
			' Deferred Discount Account
			'
			pi = New Core.StringValuePropertyInfo
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "DeferredDiscountAccount"
				.ColumnName = "DEFERRED_DISCOUNT_ACCOUNT"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Deferred Discount Account"
                .Description = "Deferred Discount Account"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 32
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ACCOUNT_NO"
            End With
			__Schema.Add(pi)

			'
			' STATUS_CODE
			'
			pi = New Core.CodePropertyInfo
			' Code lookup properties hold an AppCode. The Subsystem and Type parameters choose
			' which code list supplies the values, here "CPN" and "COUPON_STATUS", and
			' DefaultValue "A" is a code from that list.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "StatusCode"
				.ColumnName = "STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppCode)
                .Caption = "Coupon Status"
                .Description = "This code property displays the Coupon Status code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CPN"))
                .Parameters.Add(New CodeParameter("Type", "COUPON_STATUS"))
                .DefaultValue = "A"
            End With
			__Schema.Add(pi)

			'
			' COUPON_TYPE_CODE
			'
			pi = New Core.CodePropertyInfo
			' Same pattern as StatusCode with the "COUPON_TYPE" list. New records default to
			' "GENERAL", and the property is required and offered to advanced search.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "CouponTypeCode"
				.ColumnName = "COUPON_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppCode)
                .Caption = "Coupon Type"
                .Description = "This code property displays the Coupon Type code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CPN"))
                .Parameters.Add(New CodeParameter("Type", "COUPON_TYPE"))
                .DefaultValue = "GENERAL"
            End With
			__Schema.Add(pi)

			'
			' EXPIRATION_RULE_CODE
			'
			pi = New Core.CodePropertyInfo
			' The expiration rule uses the "EXPIRATION_RULE" list with default "SPECIFIC_DATE".
			' The date and count fields above are plain columns, and no link to this code is set
			' up in this schema.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "ExpirationRuleCode"
				.ColumnName = "EXPIRATION_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppCode)
                .Caption = "Expiration Rule"
                .Description = "This code property displays the Expiration Rule code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CPN"))
                .Parameters.Add(New CodeParameter("Type", "EXPIRATION_RULE"))
                .DefaultValue = "SPECIFIC_DATE"
            End With
			__Schema.Add(pi)

			'
			' COUPON_SCOPE_RULE_CODE
			'
			pi = New Core.CodePropertyInfo
			With CType(pi, Core.CodePropertyInfo)
				.Name = "CouponScopeRuleCode"
				.ColumnName = "COUPON_SCOPE_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppCode)
                .Caption = "Coupon Scope Rule"
                .Description = "This code property displays the Coupon Scope Rule code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CPN"))
                .Parameters.Add(New CodeParameter("Type", "COUPON_SCOPE_RULE"))
                .DefaultValue = "OPEN"
            End With
			__Schema.Add(pi)

			'
			' PRODUCT_TYPE
			'
			pi = New Core.CodePropertyInfo
			' ProductType is optional and has no default. Its Subsystem parameter names
			' "SUBSYSTEM" and is the only one here given a third argument of True.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "ProductType"
				.ColumnName = "PRODUCT_TYPE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppCode)
                .Caption = "Product Type"
                .Description = "This code property displays the Product Type."
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE"))

            End With
			__Schema.Add(pi)

			'
			' VALUE_RULE_CODE
			'
			pi = New Core.CodePropertyInfo
			' ValueRuleCode is optional and has no default, unlike the other CPN rule codes. The
			' ValueRuleCodeList property near the end holds a separate, non-persisted code list.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "ValueRuleCode"
				.ColumnName = "VALUE_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppCode)
                .Caption = "Value Rule"
                .Description = "This code property displays the Value Rule code."
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CPN"))
                .Parameters.Add(New CodeParameter("Type", "VALUE_RULE"))

            End With
			__Schema.Add(pi)

			'
			' ORDER_SCOPE_RULE_CODE
			'
			pi = New Core.CodePropertyInfo
			' Required, with default "LINE" from the "ORDER_SCOPE_RULE" list. It is configured
			' like CouponScopeRuleCode above.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "OrderScopeRuleCode"
				.ColumnName = "ORDER_SCOPE_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppCode)
                .Caption = "Order Scope Rule"
                .Description = "This code property displays the Order Scope Rule code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CPN"))
                .Parameters.Add(New CodeParameter("Type", "ORDER_SCOPE_RULE"))
                .DefaultValue = "LINE"
            End With
			__Schema.Add(pi)

			'
			' SUBSYSTEM
			'
			pi = New Core.CodePropertyInfo
			' Subsystem is typed AppSubsystem rather than AppCode. Its only parameter is
			' "product_flag" = "Y" instead of a Subsystem/Type pair.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeDataLookupProperty
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "This code property displays the Subsystem."
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("product_flag", "Y"))
            End With
			__Schema.Add(pi)


			'
			' Orders
			'
			pi = New Core.ListPropertyInfo
			' Links each coupon to order detail records. Type and TargetCollectionInterface both
			' name IOrderDetails, and the pairs below match on all three key fields.
			With CType(pi, Core.ListPropertyInfo)
				.Name = "Orders"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
				.PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Orders"
                .Description = "This list property displays the orders."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each RelationshipPair names the coupon's property, then the target's property,
                ' with CopyAll propagation. OrganizationId, OrganizationUnitId and CouponCode
                ' carry the same names on both sides.
                .Relationship.Add(New RelationshipPair("CouponCode", "CouponCode", True, ValuePropogationFlags.CopyAll))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyAll))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyAll))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionKey
                .AccessModifier = AccessModifiers.ReadWrite
			End With
			__Schema.Add(pi)


			'
			' CustomerCoupons
			'
			pi = New Core.ListPropertyInfo
			' Unlike Orders, this link pairs on CouponCode alone, so it does not narrow by
			' organization or org unit.
			With CType(pi, Core.ListPropertyInfo)
				.Name = "CustomerCoupons"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCoupons)
				.PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Customers"
                .Description = "This list property displays the customer coupons."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCoupons)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CouponCode", "CouponCode", True, ValuePropogationFlags.CopyAll))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionKey
                .AccessModifier = AccessModifiers.ReadWrite
            End With
			__Schema.Add(pi)

			'
			' ProductCoupons
			'
			pi = New Core.ListPropertyInfo
			With CType(pi, Core.ListPropertyInfo)
				.Name = "ProductCoupons"
				.Type = GetType(CALNENIX.API.ProductInfo.IProductCoupons)
				.PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the product coupons."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductCoupons)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyAll))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyAll))
                .Relationship.Add(New RelationshipPair("CouponCode", "CouponCode", True, ValuePropogationFlags.CopyAll))
                ' ProductCoupons pairs on the same three key fields as Orders but uses
                ' RelationshipTypeEnum.UseKey where the others use CompositionKey. Its Caption is
                ' left empty.
                .Relationship.RelationshipType = RelationshipTypeEnum.UseKey
                .AccessModifier = AccessModifiers.ReadWrite

			End With
			__Schema.Add(pi)


            '
            ' DiscountAccountInfo
            '
            pi = New Core.ListPropertyInfo
            ' Relates the coupon to general ledger account masters by copying DiscountAccount into
            ' the target's Account property, with CopyOneOnce instead of the CopyAll used by the
            ' coupon-key links.
            With CType(pi, Core.ListPropertyInfo)
                .Name = "DiscountAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "DiscountAccountInfo"
                .Description = "This list property displays the discount account information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("DiscountAccount", "Account", True, ValuePropogationFlags.CopyOneOnce))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionKey
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            '
            ' FreeShippingInfo
            '
            pi = New Core.ListPropertyInfo
            ' At most one free-shipping record is related (MaxOccurs 1). All three pairs use
            ' CopyNever, so the link matches on organization, org unit and FreeShippingId, unlike
            ' the CopyAll pairs used above.
            With CType(pi, Core.ListPropertyInfo)
                .Name = "FreeShippingInfo"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderFreeShipping)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Free Shipping Info"
                .Description = "Free Shipping Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderFreeShippings)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyNever))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyNever))
                .Relationship.Add(New RelationshipPair("FreeShippingId", "FreeShippingId", True, ValuePropogationFlags.CopyNever))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionKey
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            '
            ' DeferredDiscountAccountInfo
            '
            pi = New Core.ListPropertyInfo
            ' Follows the DiscountAccountInfo pattern for DeferredDiscountAccount, mapped to
            ' Account with CopyOneOnce, but caps the related rows at one.
            With CType(pi, Core.ListPropertyInfo)
                .Name = "DeferredDiscountAccountInfo"
                .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Deferred Discount Account Info"
                .Description = "This list property displays the deferred discount account information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("DeferredDiscountAccount", "Account", True, ValuePropogationFlags.CopyOneOnce))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionKey
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            ' **************************************************************************
            ' Transient properties, whose value is populated dynamically and not persisted
            ' **************************************************************************

            '
            ' IsCouponAllotedToCustomer
            '
            pi = New Core.BooleanValuePropertyInfo
            ' The properties from here on set no ColumnName, which distinguishes them from the
            ' table-backed properties above. Their values have to be assigned by code at run time.
            With CType(pi, Core.BooleanValuePropertyInfo)
                .Name = "IsCouponAllotedToCustomer"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Is Coupon Alloted To Customer"
                .Description = "This transient property is TRUE if the coupon is alloted to the customer."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)
            '
            ' IsOrderExistsForCoupon
            '
            pi = New Core.BooleanValuePropertyInfo
            With CType(pi, Core.BooleanValuePropertyInfo)
                .Name = "IsOrderExistsForCoupon"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Is Order Exists For Coupon"
                .Description = "This transient property is TRUE if an order exists for the coupon."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            ' CouponUsed
            '
            pi = New Core.LongValuePropertyInfo
            ' CouponUsed is an Int64 with no range limits or default, unlike ConcurrencyId.
            With CType(pi, Core.LongValuePropertyInfo)
                .Name = "CouponUsed"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Coupon Used"
                .Description = "This transient property displays the coupon that was used."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            'CouponAmount
            '
            pi = New Core.ObjectValuePropertyInfo
            ' CouponAmount and LineItemTotal use ObjectValuePropertyInfo with System.Double, not
            ' DecimalValuePropertyInfo, so no MinValue or MaxValue limits are applied to them.
            With CType(pi, Core.ObjectValuePropertyInfo)
                .Name = "CouponAmount"
                .Type = GetType(System.Double)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Coupon Amount"
                .Description = "This transient property displays the coupon amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            ' LineItemTotal
            '
            pi = New Core.ObjectValuePropertyInfo
            With CType(pi, Core.ObjectValuePropertyInfo)
                .Name = "LineItemTotal"
                .Type = GetType(System.Double)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Line Item Total"
                .Description = "This transient property displays the line item total."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            'IsProductCodeReadonly
            '
            pi = New Core.BooleanValuePropertyInfo
            ' IsProductCodeReadonly and IsParentProductReadonly are plain booleans that sit beside
            ' the ProductCode and ParentProduct columns. Nothing in this schema sets them.
            With CType(pi, Core.BooleanValuePropertyInfo)
                .Name = "IsProductCodeReadonly"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "IsProductCodeReadonly"
                .Description = "This transient property is TRUE if the product code is read-only."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)

            'IsParentProductReadonly
            '
            pi = New Core.BooleanValuePropertyInfo
            With CType(pi, Core.BooleanValuePropertyInfo)
                .Name = "IsParentProductReadonly"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "IsParentProductReadonly"
                .Description = "This transient property is TRUE if the parent product is read-only."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            __Schema.Add(pi)


            '
            ' ValueRuleCodeList
            '
            pi = New Core.ObjectValuePropertyInfo
            ' Holds an ICodeList object rather than a single code. It is separate from the
            ' ValueRuleCode property, which stores one code from the "VALUE_RULE" list.
            With CType(pi, Core.ObjectValuePropertyInfo)
                .Name = "ValueRuleCodeList"
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Value Rule Code List"
                .Description = "This transient property displays the Value Rule Code List."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite

            End With
            __Schema.Add(pi)

            ' The schema is registered only after every property has been added. This method adds
            ' exactly one schema to Schemas.
            Me.Schemas.Add(__Schema)

        End Sub

#End Region

        ''' <summary>
        ''' Shadows the base shared member and returns the property descriptors of the coupon item
        ''' type rather than the collection, taken from the type App maps to IOrderCoupon.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim thisType As Type = _
              App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderCoupon))
            ' FlattenHierarchy together with Static and Public finds a public shared
            ' PropertyDescriptors declared on the item type or inherited from one of its base
            ' classes.
            Dim mInfo As MethodInfo = thisType. _
              GetMethod("PropertyDescriptors", BindingFlags.Static _
                        Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' If no such method exists, this falls back to the standard TypeDescriptor view of the
            ' item type's properties.
            If mInfo Is Nothing Then
                Return TypeDescriptor.GetProperties(thisType)
            End If
            ' Invoke gets Nothing as the target because the method is shared, and Nothing as the
            ' argument array because it takes no parameters. The result is then cast to
            ' PropertyDescriptorCollection.
            Return CType(mInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
