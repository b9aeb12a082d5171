' Provides a typed collection of order detail sales rep items on top of BusinessObjectCollection,
' narrowing the base collection's untyped members to IOrderDetailSalesRep through casts.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema describes the item's properties, their database
' columns, limits and edit rules, and one related customer. Fill by id works through the shared
' Filter: it resets the filter, adds one criterion and hands over to the base Fill. AddNew,
' CreateNew, Add and Remove delegate to the base and differ in whether the item becomes a member.
' The shared PropertyDescriptors function reports the item type's descriptors, not the
' collection's.
Imports CALNENIX.API.Core

Namespace OrderInfo

	''' <summary>
	''' A collection of Order Detail Sales Rep objects
	''' </summary>
	''' <remarks></remarks>
	<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of Order Detail Sales Rep objects")>
    Public Class OrderDetailSalesReps
        Inherits BusinessObjectCollection
        Implements API.OrderInfo.IOrderDetailSalesReps

#Region "Constructor"

		''' <summary>
		''' Constructor for OrderDetailSalesReps
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			' Adds no state of its own; only the base constructor runs here.
			MyBase.New()
		End Sub
		''' <summary>
		''' Constructor for creating a new collection under a new security context
		''' </summary>
		''' <param name="OrgId">Organization ID for Security</param>
		''' <param name="OrgUnitId">Organization Unit ID for Security</param>
		''' <remarks></remarks>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Constructor for new collections
		''' </summary>
		''' <param name="Name">Name of this collection (must be unique in the parent)</param>
		''' <param name="ParentObject">Parent of this collection (can be nothing)</param>
		''' <remarks></remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This deserialization constructor goes with the Serializable attribute. It declares no
        ''' fields, so any restored state comes from the base constructor's handling of info and
        ''' context.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the collection's identity: a default name and namespace, then the interface and
        ''' concrete types for the list and its items. The concrete types are looked up from the
        ''' interfaces through App, so the classes actually used depend on that mapping and are not
        ''' fixed here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Length is an Integer, so comparing it with Nothing compares it with 0. The default
            ' name is applied only when Name is empty, and an existing name is kept.
            If Me.Name.Length = Nothing Then Me.Name = "OrderDetailSalesReps"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
            ' Each interface is stored before the lookup that takes it as input. InitializeSchema
            ' also reads _ListInterface for the schema name.
            _ListInterface = GetType(API.OrderInfo.IOrderDetailSalesReps)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.OrderInfo.IOrderDetailSalesRep)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub


#End Region

#Region "Overrides"
        ' Replace Generic Typed Members with Typed Members

        ''' <summary>
        ''' Item Indexer for the Collection which returns typed Items from the collection
        ''' </summary>
        ''' <param name="nIndex">Index of the Item to retrieve</param>
        ''' <value></value>
        ''' <remarks></remarks>
        Default Public ReadOnly Property Item(ByVal nIndex As Int32) As API.OrderInfo.IOrderDetailSalesRep Implements API.OrderInfo.IOrderDetailSalesReps.Item
			Get
				' An index outside 0 to Count-1 yields Nothing rather than an exception. With 2
				' items, index 2 and index -1 both return Nothing.
				If nIndex >= 0 And nIndex < Items.Count Then
                    ' Casts the base's untyped item to the interface. An item that doesn't
                    ' implement IOrderDetailSalesRep would raise InvalidCastException here.
                    Return DirectCast(MyBase.Item(nIndex), API.OrderInfo.IOrderDetailSalesRep)
				End If
				Return Nothing
			End Get
		End Property
#End Region


#Region "Getter Methods"
		''' <summary>
		''' Fill by OrderDetailSalesRepId
		''' </summary>
		''' <param name="OrderDetailSalesRepId">Value for OrderDetailSalesRepId</param>
		''' <remarks>Added by generator</remarks>
        Public Overridable Overloads Sub Fill(ByVal OrderDetailSalesRepId As Int64) Implements API.OrderInfo.IOrderDetailSalesReps.Fill
			' Fill works from the shared Filter. The filter is reset first and given this one
			' criterion before the base parameterless Fill runs.
			Filter.Reset()
			' The id is sent as text, so CStr turns 42 into "42". The key "OrderDetailSalesRepId"
			' matches the property Name declared in InitializeSchema, not its column name.
			Filter.Add("OrderDetailSalesRepId", CStr(OrderDetailSalesRepId))
			Fill()
		End Sub

#End Region

#Region "Add"


		''' <summary>
		''' Adds an Order Detail Sales Rep object to the Collection
		''' </summary>
		''' <returns>The index of the newly added OrderDetailSalesRep</returns>
		''' <remarks></remarks>
        Public Function Add(ByVal Item As [API].OrderInfo.IOrderDetailSalesRep) As Int32 Implements API.OrderInfo.IOrderDetailSalesReps.Add
            MyBase.Add(Item)
            ' The index is computed after the add as Count - 1, the last position. With 3 items
            ' before the call, Count becomes 4 and 3 is returned. This method does no duplicate
            ' check of its own.
            Return Me.Count - 1
        End Function

#End Region

#Region "AddNew"


		''' <summary>
		''' Creates a New OrderDetailSalesRep and adds it to the collection
		''' </summary>
		''' <returns>A New OrderDetailSalesRep</returns>
		''' <remarks></remarks>
        Public Function AddNew() As [API].OrderInfo.IOrderDetailSalesRep Implements API.OrderInfo.IOrderDetailSalesReps.AddNew
            ' The base both creates and inserts the item; this only narrows the result to the item
            ' interface.
            Return DirectCast(MyBase.AddNew(), API.OrderInfo.IOrderDetailSalesRep)
		End Function


		''' <summary>
		''' Creates a New (unsaved) OrderDetailSalesRep
		''' </summary>
		''' <remarks></remarks>
        Public Function CreateNew() As [API].OrderInfo.IOrderDetailSalesRep Implements API.OrderInfo.IOrderDetailSalesReps.CreateNew
            ' Unlike AddNew, the item comes from BaseCreateNew and is not added to this
            ' collection. The caller has to Add it to make it a member.
            Dim newItem As API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set through the base interface before the cast, so it applies whatever
            ' concrete item type App maps to.
            newItem.IsNewObjectFlag = True
            Return DirectCast(newItem, API.OrderInfo.IOrderDetailSalesRep)
        End Function

#End Region

#Region "Remove"


		''' <summary>
		''' Removes the object from the collection
		''' </summary>
		''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As API.OrderInfo.IOrderDetailSalesRep) Implements API.OrderInfo.IOrderDetailSalesReps.Remove
            ' Overloads the base Remove with a typed parameter. How the item is located is left to
            ' the base.
            MyBase.Remove(Item)
        End Sub
#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds the one schema behind the item's properties. Each PropertyInfo binds a property
        ''' Name to a column of the ORDER_DETAIL_SALES_REP table and carries its type, limits and
        ''' edit rules. Properties are added in the order shown, and the finished schema is
        ''' registered at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schemaInfo As API.Core.ISchema = New API.Core.Schema()
            ' The schema is named after the list interface's full name, so _ListInterface has to
            ' be set by InitializeClass before this runs.
            schemaInfo.Name = _ListInterface.FullName
            schemaInfo.ItemCaption = "Order Detail Sales Rep"

            schemaInfo.TableName = "ORDER_DETAIL_SALES_REP"
            schemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' This is the only key property (KeyPosition 1). It is auto-numbered and read-only on
            ' update, so its value is not typed in and can't be changed afterwards. Fill filters
            ' on this property.
            Dim pilOrderDetailSalesRepId As New LongValuePropertyInfo
			With pilOrderDetailSalesRepId
				.Name = "OrderDetailSalesRepId"
				.ColumnName = "ORDER_DETAIL_SALES_REP_ID"
				.Type = GetType(Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Detail Sales Rep"
				.Description = "This value property displays the order detail sales representative ID."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				' The range is symmetric, -999999999999 to 999999999999, twelve digits either way
				' and well inside Int64.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			schemaInfo.Add(pilOrderDetailSalesRepId)

            Dim pilOrderSalesRepCustomerId As New LongValuePropertyInfo
            With pilOrderSalesRepCustomerId
                .Name = "OrderSalesRepCustomerId"
                .ColumnName = "ORD_SALES_REP_CUSTOMER_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Order Sales Rep"
                .Description = "This value property displays the order sales representative customer ID."
                .IsValueType = True
                ' Unlike the key, this id may not go below 0, and it is not marked required.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schemaInfo.Add(pilOrderSalesRepCustomerId)

            Dim pilOrderNumber As New StringValuePropertyInfo
            With pilOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Passes the limit of 10 characters and the padding settings (left, '0', prefix
                ' "1") to the property info. How these combine is decided by that class.
                .MaxLength = 10
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            schemaInfo.Add(pilOrderNumber)

            Dim pilOrderLineNumber As New DecimalValuePropertyInfo
            With pilOrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                ' Order number and line are both required and fixed once stored, as each sets
                ' IsReadOnly.OnUpdate.
                .IsReadOnly.OnUpdate = True
                ' Line numbers range from 0 to 999 even though the type is Decimal.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            schemaInfo.Add(pilOrderLineNumber)

            Dim pilSalesRepMasterCustomerId As New StringValuePropertyInfo
            With pilSalesRepMasterCustomerId
                .Name = "SalesRepMasterCustomerId"
                .ColumnName = "SALES_REP_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sales Rep ID"
                .Description = "This value property displays the sales representative master customer ID."
                .IsValueType = True
                .IsRequired = True
                ' The maximum length is read from the application's runtime parameters when the
                ' schema is built, so it follows that setting instead of a fixed width.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                ' Uses an empty prefix, unlike OrderNumber's "1", with the same left '0' padding.
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            schemaInfo.Add(pilSalesRepMasterCustomerId)

            Dim pilSalesRepSubCustomerId As New IntegerValuePropertyInfo
            With pilSalesRepSubCustomerId
                .Name = "SalesRepSubCustomerId"
                .ColumnName = "SALES_REP_SUB_CUST_ID"
                .Type = GetType(Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the sales representative subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                ' Defaults to 0 within 0 to 999. Together with SalesRepMasterCustomerId, it is one
                ' of the two values the SalesRepCustomer relationship matches on.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            schemaInfo.Add(pilSalesRepSubCustomerId)

			Dim pilAssignedToShipCustomerFlag As New BooleanValuePropertyInfo
			With pilAssignedToShipCustomerFlag
				.Name = "AssignedToShipCustomerFlag"
				.ColumnName = "ASSIGNED_TO_SHIP_CUSTOMER_FLAG"
				.Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Assign Ship-To"
				.Description = "This value property allows for the setting of the Assign Ship-To flag."
				.IsValueType = True
				' Read-only on both insert and update, so through this schema the flag keeps its
				' default of False.
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DefaultValue = False
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			schemaInfo.Add(pilAssignedToShipCustomerFlag)

            Dim pilAssignedToBillCustomerFlag As New BooleanValuePropertyInfo
            With pilAssignedToBillCustomerFlag
                .Name = "AssignedToBillCustomerFlag"
                .ColumnName = "ASSIGNED_TO_BILL_CUSTOMER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Assign Bill-To"
                .Description = "This value property allows for the setting of the Assign Bill-To flag."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schemaInfo.Add(pilAssignedToBillCustomerFlag)

            Dim pilSalesRepCommissionPercent As New DecimalValuePropertyInfo
            With pilSalesRepCommissionPercent
                .Name = "SalesRepCommissionPercent"
                .ColumnName = "SALES_REP_COMMISSION_PCT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Commission Percent"
                .Description = "This value property displays the sales representative's commission percent."
                .IsValueType = True
                .IsRequired = True
                ' The range is -0.999 to 0.999, so 0.05 is accepted and 5 falls outside. Negative
                ' values down to -0.999 are allowed as well.
                .DefaultValue = 0.000
                .MinValue = -0.999D
                .MaxValue = 0.999D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            schemaInfo.Add(pilSalesRepCommissionPercent)

            Dim pilAddedBy As New StringValuePropertyInfo
            With pilAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn further down are
                ' not, so a row that was never modified may leave those two empty.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schemaInfo.Add(pilAddedBy)

            Dim pilAddedOn As New DateValuePropertyInfo
            With pilAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schemaInfo.Add(pilAddedOn)

            Dim pilChangedBy As New StringValuePropertyInfo
            With pilChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schemaInfo.Add(pilChangedBy)

            Dim pilChangedOn As New DateValuePropertyInfo
            With pilChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schemaInfo.Add(pilChangedOn)

            ' ConcurrencyId is required, defaults to 0 and shares the key's twelve-digit range on
            ' both sides of zero.
            Dim pilConcurrencyId As New LongValuePropertyInfo
            With pilConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schemaInfo.Add(pilConcurrencyId)

			' Unlike the two assignment flags above, this flag is not read-only, so it can be set
			' on insert and on update.
			Dim pilManualOverrideFlag As New BooleanValuePropertyInfo
			With pilManualOverrideFlag
				.Name = "ManualOverrideFlag"
				.ColumnName = "MANUAL_OVERRIDE_FLAG"
				.Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Override Manually"
				.Description = "This value property allows for the setting of the Manual Override flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			schemaInfo.Add(pilManualOverrideFlag)

            Dim pilComments As New StringValuePropertyInfo
            With pilComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            schemaInfo.Add(pilComments)

            Dim pilCommissionPaymentCheckNumber As New StringValuePropertyInfo
            With pilCommissionPaymentCheckNumber
                .Name = "CommissionPaymentCheckNumber"
                .ColumnName = "COMMISSION_PYMT_CK_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Commission Payment Check Number"
                .Description = "This value property displays Commission Payment Check Number."
                .IsValueType = True
                .MaxLength = 20
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schemaInfo.Add(pilCommissionPaymentCheckNumber)

            ' Shares the USER_ID type reference, 20-character limit and uppercase rule with
            ' AddedBy and ChangedBy.
            Dim pilORD640Operator As New StringValuePropertyInfo
            With pilORD640Operator
                .Name = "ORD640Operator"
                .ColumnName = "ORD640_OPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "ORD640 Operator"
                .Description = "This value property allows for the setting ORD640 Operator."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schemaInfo.Add(pilORD640Operator)

            ' A code property whose value is an AppCode. The two CodeParameters give Type
            ' COMMISSION_TYPE and Subsystem ADV for that code, and the property is required and
            ' fixed after insert.
            Dim pilCommissionTypeCode As New CodePropertyInfo
            With pilCommissionTypeCode
                .Name = "CommissionTypeCode"
                .ColumnName = "COMMISSION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Commission Type"
                .Description = "This code property displays the Commission Type code."
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "COMMISSION_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
            End With
            schemaInfo.Add(pilCommissionTypeCode)

			' The related customer is declared as a list property with MinOccurs 0 and MaxOccurs
			' 1. A rep row may therefore have no customer, or at most one.
			Dim plSalesRepCustomer As New ListPropertyInfo
			With plSalesRepCustomer
				.Name = "SalesRepCustomer"
				.Type = GetType(API.CustomerInfo.ICustomer)
				.PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "SalesRepCustomer"
                .Description = "This list property displays the sales representative customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair links a property of this item to one on ICustomer:
                ' SalesRepMasterCustomerId to MasterCustomerId and SalesRepSubCustomerId to
                ' SubCustomerId. Because both pairs are added, matching uses the master id
                ' together with the sub id, each with the NonNullSourceValues propagation flag.
                .Relationship.Add(New RelationshipPair("SalesRepMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.NonNullSourceValues))
                .Relationship.Add(New RelationshipPair("SalesRepSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.NonNullSourceValues))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            schemaInfo.Add(plSalesRepCustomer)
            ' The schema is registered with the collection's Schemas only after every property has
            ' been added to it.
            Schemas.Add(schemaInfo)
        End Sub


#End Region

		''' <summary>
		''' This particular 'Shared' function is called via reflection. It is 'Shared' so that it may be called without first creating an instance of the object.
		''' PropertyDescriptors is used in Windows Forms development.
		''' </summary>
		''' <returns>List of PropertyDescriptors for the Business Object</returns>
		''' <remarks></remarks>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim typeOrderDetailSalesRep As Type
            ' Resolves the concrete item type from its interface, the same lookup InitializeClass
            ' uses for _ItemType. The descriptors returned therefore describe items, not this
            ' collection.
            typeOrderDetailSalesRep = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailSalesRep))
            Dim m As Reflection.MethodInfo
            ' FlattenHierarchy with Public and Static finds a shared PropertyDescriptors declared
            ' on the item type or inherited from one of its base classes.
            m = typeOrderDetailSalesRep.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            ' If the item type offers no such method, the standard TypeDescriptor properties of
            ' that type are returned instead.
            If m Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(typeOrderDetailSalesRep)
            Else
                ' Invoked with no instance and no arguments, as a shared method requires. The
                ' result is cast, so a method returning another type would raise
                ' InvalidCastException.
                Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class
End Namespace
