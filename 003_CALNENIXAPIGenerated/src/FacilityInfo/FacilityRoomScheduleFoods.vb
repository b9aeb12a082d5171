' Holds a typed, bindable list of food-service entries and describes how each entry maps to the
' FAC_ROOM_SCHEDULE_FOOD table. It builds on BusinessObjectCollection. InitializeClass names the
' list and resolves concrete list and item types at runtime from their interfaces.
' InitializeSchema then declares every column, its limits, and two relationships, one to order
' details and one to the vendor customer. InitializeSchema reads _ListInterface, so
' InitializeClass must already have run when the schema is built. The typed Item, Add, AddNew,
' CreateNew and Remove members cast between the item interface and IBusinessObject, while
' Fill(Long) loads one key through the shared Filter.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace FacilityInfo

	''' <summary>
	''' The Serializable, ListBindable and Bindable attributes let the collection be serialized and
	''' let data binding treat it as a list source.
	''' </summary>
	<Serializable(), _
	Description("A collection of Facility Room Schedule Food objects"), _
	ListBindable(True), _
	Bindable(True)> _
	Public Class FacilityRoomScheduleFoods
		Inherits BusinessObjectCollection
		Implements API.FacilityInfo.IFacilityRoomScheduleFoods

		''' <summary>
		''' Defers entirely to the base constructor and sets nothing here.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and organization unit identifiers straight to the base
		''' constructor.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Passes the collection name and owning object to the base. InitializeClass keeps any
		''' non-empty Name rather than replacing it.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor in the standard SerializationInfo and StreamingContext form;
		''' the base restores the state.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the identity of the collection. The concrete list and item types come from
		''' App.GetAPITypeForInterface rather than being named directly, so _ListType and _ItemType
		''' depend on that lookup.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Applies the default name only when none has been set, so a name given through a
			' constructor is preserved.
			If Me.Name.Length = 0 Then
				Me.Name = "FacilityRoomScheduleFoods"
			End If
			Me.CALNENIXNamespace = NamespaceEnum.FacilityInfo
			' InitializeSchema uses this interface's FullName as the schema name, so it must be
			' set before the schema is built.
			Me._ListInterface = GetType(API.FacilityInfo.IFacilityRoomScheduleFoods)
			Me._ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			Me._ItemInterface = GetType(API.FacilityInfo.IFacilityRoomScheduleFood)
			Me._ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Shadows the base indexer to return the item interface. An index out of range returns
		''' Nothing instead of throwing: with three items, both -1 and 3 give Nothing.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.FacilityInfo.IFacilityRoomScheduleFood Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleFoods.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), API.FacilityInfo.IFacilityRoomScheduleFood)
				Else
					Return Nothing
				End If
			End Get
		End Property

    ''' <summary>
    ''' Loads by primary key. Reset first drops any earlier criteria so that only this key applies.
    ''' The key is passed as text, so 42 becomes "42", and then the parameterless Fill does the
    ''' load.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FacilityRoomScheduleFoodId As Long)
      Me.Filter.Reset()
      Me.Filter.Add("FacilityRoomScheduleFoodId", CStr(FacilityRoomScheduleFoodId))
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1, which is the new item's index when the base appends at the end; adding to
    ''' a two-item list returns 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As API.FacilityInfo.IFacilityRoomScheduleFood) As Integer
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Calling AddNew through a BindingList(Of IBusinessObject) reference reaches the base
    ''' implementation. Because Shadows is not virtual, calling it on Me would recurse into this
    ''' method.
    ''' </summary>
    Public Shadows Function AddNew() As API.FacilityInfo.IFacilityRoomScheduleFood
      Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), API.FacilityInfo.IFacilityRoomScheduleFood)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this builds the object through BaseCreateNew and explicitly marks it as new
    ''' before returning it typed.
    ''' </summary>
    Public Shadows Function CreateNew() As API.FacilityInfo.IFacilityRoomScheduleFood
      Dim objReturnObject As IBusinessObject = MyBase.BaseCreateNew()
      objReturnObject.IsNewObjectFlag = True
      Return DirectCast(objReturnObject, API.FacilityInfo.IFacilityRoomScheduleFood)
    End Function

    ''' <summary>
    ''' Casts to IBusinessObject so that the base removal logic, which works on that type, is used.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As API.FacilityInfo.IFacilityRoomScheduleFood)
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the single schema for this list. Each property info maps a property name to a column
    ''' and declares its type, required flag, limits and TypeRef. The finished schema is registered
    ''' only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim objSchema As ISchema = New Schema()
      Dim objProperty As IPropertyInfo

      With objSchema
        ' Uses the interface name set in InitializeClass, so this method fails to name the schema
        ' correctly if called before it.
        .Name = Me._ListInterface.FullName
        .ItemCaption = "Facility Room Schedule Food"
        .TableName = "FAC_ROOM_SCHEDULE_FOOD"
        ' CBool("False") evaluates to False.
        .UsePrimarySearchGroup = CBool("False")

        .DatabaseObjectType = DatabaseObjectTypeEnum.Table
      End With

      ' Primary key: KeyPosition 1 with auto-numbering and IsNumberGeneratedUpfront set. Its range
      ' of ±999,999,999,999 allows twelve digits.
      objProperty = New LongValuePropertyInfo()
      With DirectCast(objProperty, LongValuePropertyInfo)
        .Name = "FacilityRoomScheduleFoodId"
        .ColumnName = "FAC_ROOM_SCHEDULE_FOOD_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Facility Room Schedule Food Id"
        .Description = "Facility Room Schedule Food Id"
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "NUMERIC_ID"
      End With
      objSchema.Add(objProperty)

      ' Required and shares the twelve-digit range, but it is not auto-numbered, so a value must
      ' be supplied before the entry is valid.
      objProperty = New LongValuePropertyInfo()
      With DirectCast(objProperty, LongValuePropertyInfo)
        .Name = "MeetingRoomScheduleMasterId"
        .ColumnName = "MTG_ROOM_SCHEDULE_MASTER_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Meeting Room Schedule Master Id"
        .Description = "Meeting Room Schedule Master Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "NUMERIC_ID"
      End With
      objSchema.Add(objProperty)

      ' StartDate and EndDate are both required; this schema declares no ordering rule between
      ' them.
      objProperty = New DateValuePropertyInfo()
      With DirectCast(objProperty, DateValuePropertyInfo)
        .Name = "StartDate"
        .ColumnName = "START_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Start Date"
        .Description = "Start Date"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(objProperty)

      objProperty = New DateValuePropertyInfo()
      With DirectCast(objProperty, DateValuePropertyInfo)
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "End Date"
        .Description = "End Date"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(objProperty)

      ' MaxLength comes from the runtime parameter CustomerIDLength rather than a constant, so it
      ' can differ between installations. Values are left-padded with '0' and have no prefix.
      objProperty = New StringValuePropertyInfo()
      With DirectCast(objProperty, StringValuePropertyInfo)
        .Name = "VendorMasterCustomer"
        .ColumnName = "VENDOR_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Vendor Master Customer"
        .Description = "Vendor Master Customer"
        .IsValueType = True
        .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.LeaveAsEntered
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "CUSTOMER_ID"
      End With
      objSchema.Add(objProperty)

      ' Optional value limited to -999..999. Together with VendorMasterCustomer, it forms the key
      ' pair used by the VendorCustomerInfo relationship.
      objProperty = New IntegerValuePropertyInfo()
      With DirectCast(objProperty, IntegerValuePropertyInfo)
        .Name = "VendorSubCustomer"
        .ColumnName = "VENDOR_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Vendor Sub Customer"
        .Description = "Vendor Sub Customer"
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "SUB_SEQUENCE"
      End With
      objSchema.Add(objProperty)

      ' Required decimal limited to ±99,999.
      objProperty = New DecimalValuePropertyInfo()
      With DirectCast(objProperty, DecimalValuePropertyInfo)
        .Name = "ServiceForNumber"
        .ColumnName = "SERVICE_FOR_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Service For Number"
        .Description = "Service For Number"
        .IsValueType = True
        .IsRequired = True
        .MinValue = -99999
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "numeric"
      End With
      objSchema.Add(objProperty)

      ' Free text limited to 100 characters.
      objProperty = New StringValuePropertyInfo()
      With DirectCast(objProperty, StringValuePropertyInfo)
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "Comments"
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "COMMENTS_SHORT"
      End With
      objSchema.Add(objProperty)

      ' Audit field. AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are
      ' not.
      objProperty = New StringValuePropertyInfo()
      With DirectCast(objProperty, StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.LeaveAsEntered
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(objProperty)

      objProperty = New DateValuePropertyInfo()
      With DirectCast(objProperty, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(objProperty)

      ' Optional audit field limited to 20 characters, like AddedBy.
      objProperty = New StringValuePropertyInfo()
      With DirectCast(objProperty, StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.LeaveAsEntered
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(objProperty)

      ' Optional, unlike AddedOn.
      objProperty = New DateValuePropertyInfo()
      With DirectCast(objProperty, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "moddate"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(objProperty)

      ' Required and uses the same twelve-digit range as the identifiers, with its own
      ' CONCURRENCY_ID TypeRef.
      objProperty = New LongValuePropertyInfo()
      With DirectCast(objProperty, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      objSchema.Add(objProperty)

      ' Optional, so an entry can exist without an order. Limited to 10 characters, left-padded
      ' with '0' and carrying the PaddingPrefix "1".
      objProperty = New StringValuePropertyInfo()
      With DirectCast(objProperty, StringValuePropertyInfo)
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Number"
        .Description = "Order Number"
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "ORDER_NO"
      End With
      objSchema.Add(objProperty)

      ' No range is declared here, unlike the other integer property.
      objProperty = New IntegerValuePropertyInfo()
      With DirectCast(objProperty, IntegerValuePropertyInfo)
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Line Number"
        .Description = "Order Line Number"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "numeric"
      End With
      objSchema.Add(objProperty)

      ' Stored through the YES_NO TypeRef rather than as a plain bit.
      objProperty = New BooleanValuePropertyInfo()
      With DirectCast(objProperty, BooleanValuePropertyInfo)
        .Name = "LinkedToOrder"
        .ColumnName = "LINKED_TO_ORDER_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Linked To Order"
        .Description = "Linked To Order"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
        .TypeRef = "YES_NO"
      End With
      objSchema.Add(objProperty)

      ' Child order details are matched on OrderNumber and OrderLineNumber.
      ' SetOnlyIfDestinationIsNull copies a value only into an empty target field. This is the
      ' only relationship here that sets AutoInsert and AutoDelete. It is typed OneToMany but
      ' declares MaxOccurs 1.
      objProperty = New ListPropertyInfo()
      With DirectCast(objProperty, ListPropertyInfo)
        .Name = "FoodServiceDetail"
        .Type = GetType(API.OrderInfo.IOrderDetail)
        .PropertyType = PropertyTypeEnum.Collection
        .Caption = "Food Service Detail"
        .Description = "FoodServiceDetail"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.SetOnlyIfDestinationIsNull))
        .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.SetOnlyIfDestinationIsNull))
        .Relationship.AutoInsert = True
        .Relationship.AutoDelete = True
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
        .AccessModifier = AccessModifiers.PublicReadAndWrite
      End With
      objSchema.Add(objProperty)

      ' Many-to-one link to the vendor customer, pairing VendorMasterCustomer with
      ' Master_Customer_Id and VendorSubCustomer with Sub_Customer_Id. No AutoInsert or AutoDelete
      ' is set.
      objProperty = New ListPropertyInfo()
      With DirectCast(objProperty, ListPropertyInfo)
        .Name = "VendorCustomerInfo"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.Collection
        .Caption = "VendorCustomer Info"
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("VendorMasterCustomer", "Master_Customer_Id", True, ValuePropogationFlags.SetOnlyIfDestinationIsNull))
        .Relationship.Add(New RelationshipPair("VendorSubCustomer", "Sub_Customer_Id", True, ValuePropogationFlags.SetOnlyIfDestinationIsNull))
        .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
        .AccessModifier = AccessModifiers.PublicReadAndWrite
      End With
      objSchema.Add(objProperty)

      ' FoodServiceProduct, IsDeleteAllowed and IsDeletedFromOrder declare no ColumnName, unlike
      ' every data property above them.
      objProperty = New StringValuePropertyInfo()
      With DirectCast(objProperty, StringValuePropertyInfo)
        .Name = "FoodServiceProduct"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "FoodServiceProduct"
        .Description = "FoodServiceProduct is the transient property which the user sets to indicate the paid food service product he/she wants to add to the order"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
      End With
      objSchema.Add(objProperty)

      objProperty = New BooleanValuePropertyInfo()
      With DirectCast(objProperty, BooleanValuePropertyInfo)
        .Name = "IsDeleteAllowed"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Is Delete Allowed"
        .Description = "IsDeleteAllowed Return true if a Food Service can be deleted."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
      End With
      objSchema.Add(objProperty)

      objProperty = New BooleanValuePropertyInfo()
      With DirectCast(objProperty, BooleanValuePropertyInfo)
        .Name = "IsDeletedFromOrder"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "IsDeletedFromOrder"
        .Description = "This transient property is set to true when user deletes an Orderline linked to Food Service from the Order APi"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadAndWrite
      End With
      objSchema.Add(objProperty)

      ' Registers the finished schema; none of the properties above take effect until this Add.
      Me.Schemas.Add(objSchema)

    End Sub

    ''' <summary>
    ''' Returns the descriptors of the concrete item type. If that type declares a public static
    ''' PropertyDescriptors, including one inherited through FlattenHierarchy, that method is
    ''' invoked with no target and no arguments. Otherwise TypeDescriptor.GetProperties describes
    ''' the type.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim objType As Type = [Global].App.GetAPITypeForInterface(GetType(API.FacilityInfo.IFacilityRoomScheduleFood))
      Dim method As Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

      If method Is Nothing Then
        Return TypeDescriptor.GetProperties(objType)
      Else
        Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
  End Class
End Namespace
