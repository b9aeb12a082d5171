' Loads customer subgroup member rows from the CUS_SUBGROUP_MEMBER_VW view and exposes them as
' ICustomerSubgroupMember items. InitializeClass first records the list and item interfaces and
' resolves their concrete types through App. InitializeSchema then builds a single container
' schema that maps each item property to a view column, and the item class reads those values back
' by property name through its Getter. Fill narrows a load to one order line and subgroup by
' setting four filter values, one for each of the schema's four key positions. The typed Item,
' Add, AddNew, CreateNew and Remove members wrap the base collection using the item interface.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets the collection be
    ''' serialized; ListBindable and Bindable mark it for data binding.
    ''' </summary>
    <Serializable()>
    <ListBindable(True),
     Bindable(True),
     Description("A collection of Customer Subgroup Member objects")>
    Public Class CustomerSubgroupMembers
        Inherits BusinessObjectCollection
        Implements ICustomerSubgroupMembers

#Region " Constructors "

        ''' <summary>
        ''' Creates an empty collection; InitializeClass then gives it the default name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' collection, which decides how they scope the data.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Takes an explicit collection name and the owning business object; a non-empty Name here
        ''' is kept by InitializeClass instead of the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class restores the state from the serialization
        ''' info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Methods "

        ' Now, after the class has been initialized, set the list (and item) interfaces and types.
        Protected Overrides Sub InitializeClass()

            ' An empty Name is replaced by the class name, so every collection ends up with a
            ' name, whichever constructor was used.
            If Name.Length = 0 Then Name = "CustomerSubgroupMembers" ' No need to specify Name if it is the same as the class name
            ' Tags the collection with the CustomerInfo namespace value from the enumeration.
            CALNENIXNamespace = NamespaceEnum.CustomerInfo              ' Namespace to which this object belongs.
            _ListInterface = GetType(ICustomerSubgroupMembers)
            ' The concrete list type comes from App's interface-to-type lookup, not from
            ' GetType(CustomerSubgroupMembers), so whatever type App maps to the interface is the
            ' one used.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerSubgroupMember)
            ' The item type is resolved the same way; the static PropertyDescriptors method below
            ' looks up this same type again through App.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ' The overloaded Item property allows this collection to be exposed using the specialized item interface 
        ' AND the base collection interface.  Notice that the returning variable is declared As ICustomerSubgroupMember.
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerSubgroupMember Implements ICustomerSubgroupMembers.Item
            Get
                ' Out-of-range indexes, such as -1, or 3 in a three-item list, fall through and
                ' return Nothing rather than raising an error.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast needs the stored item to really implement
                    ' ICustomerSubgroupMember; otherwise it throws an InvalidCastException.
                    Return DirectCast(MyBase.Item(nIndex), ICustomerSubgroupMember)
                End If
                Return Nothing
            End Get
        End Property

        ' The Fill method is used to load this collection with data.  Overload this method to create the
        ' filter criteria for reading in data.
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal SubgroupMasterCustomer As String, ByVal SubgroupSubCustomer As Integer)
            ' Reset clears any earlier criteria, so filters from a previous Fill never combine
            ' with these four.
            Filter.Reset()
            ' The four filter names match the properties with KeyPosition 3, 4, 1 and 2 in
            ' InitializeSchema, so one call targets one order line within one subgroup.
            Filter.Add("SubgroupMasterCustomer", SubgroupMasterCustomer)
            Filter.Add("SubgroupSubCustomer", SubgroupSubCustomer)
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", OrderLineNumber)
            ' Calls the parameterless base Fill, which reads the view using the filter that was
            ' just built.
            Fill()
        End Sub

        ' These standard interface methods should be exposed by all business object collections.  They
        ' abstract the base list interfaces that the BindingList class uses and makes them more natural to
        ' this business object API.

        Public Overloads Function Add(ByVal Item As ICustomerSubgroupMember) As Integer Implements ICustomerSubgroupMembers.Add
            ' Adds the item through the base collection, with no duplicate check made here.
            MyBase.Add(Item)
            ' Returns Count - 1 after the add; with two items already present this returns 2,
            ' which is the new item's index as long as the base Add appends at the end.
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As ICustomerSubgroupMember Implements ICustomerSubgroupMembers.AddNew
            ' The base AddNew creates and adds the item; the cast only narrows it to the item
            ' interface.
            Return DirectCast(MyBase.AddNew, ICustomerSubgroupMember)
        End Function

        Public Overloads Function CreateNew() As ICustomerSubgroupMember Implements ICustomerSubgroupMembers.CreateNew
            ' BaseCreateNew builds an item of this collection's item type, and nothing in this
            ' method adds it to the list.
            Dim Item As IBusinessObject = Me.BaseCreateNew()
            ' Flagging the item as new marks it as not yet read from the view; the caller must
            ' still add it with Add if it should belong to the collection.
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, ICustomerSubgroupMember)
        End Function

        Public Overloads Sub Remove(ByVal Item As ICustomerSubgroupMember) Implements ICustomerSubgroupMembers.Remove
            ' Removes the given item through the base collection.
            MyBase.Remove(Item)
        End Sub

        ' The initialize schema method is used to create the property schema for the underlying business
        ' object.  The container schema defines the properties of the view that this collection reads.
        Protected Overrides Sub InitializeSchema()

            ' Define the collection (container) schema.
            Dim ContainerSchema As ISchema = New Schema
            ' The schema name is the list interface's full name, so InitializeClass must already
            ' have set _ListInterface; if it were still Nothing, reading FullName would throw a
            ' NullReferenceException.
            ContainerSchema.Name = _ListInterface.FullName
            ContainerSchema.ItemCaption = "Customer Subgroup Member"
            ContainerSchema.TableName = "CUS_SUBGROUP_MEMBER_VW"
            ' The source is declared as a view, and every property below uses ReadOnlyAccess, so
            ' the collection is meant only for reading.
            ContainerSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' Add Items to the CustomerSubgroupMembers

            ' Add item Group properties.


            ' Define value property SubgroupMasterCustomer
            Dim pinfoSubgroupMasterCustomer As New StringValuePropertyInfo
            With pinfoSubgroupMasterCustomer
                .Name = "SubgroupMasterCustomer"
                .ColumnName = "subgroup_mast_cust"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Subgroup Master Customer"
                .Description = "This value property displays the subgroup master customer."
                .IsValueType = True
                ' Key positions are 1 OrderNumber, 2 OrderLineNumber, 3 SubgroupMasterCustomer and
                ' 4 SubgroupSubCustomer; the other columns are not part of the key.
                .KeyPosition = 3
                ' The length limit comes from a runtime parameter instead of a constant, so it
                ' follows the application's configured customer ID length.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.FirstCharUpperRestLower
                .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                ' Customer IDs are declared as left-padded with '0' and no prefix; applying the
                ' padding is left to the base framework.
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            ContainerSchema.Add(pinfoSubgroupMasterCustomer)


            ' Define value property SubgroupSubCustomer
            Dim pinfoSubgroupSubCustomer As New IntegerValuePropertyInfo
            With pinfoSubgroupSubCustomer
                .Name = "SubgroupSubCustomer"
                .ColumnName = "subgroup_sub_cust"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Subgroup Sub Customer"
                .Description = "This value property displays the subgroup sub customer."
                .IsValueType = True
                .KeyPosition = 4
                ' Sub customer values are limited to the range -999 through 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            ContainerSchema.Add(pinfoSubgroupSubCustomer)


            ' Define value property ShipMasterCustomerId
            Dim pinfoShipMasterCustomerId As New StringValuePropertyInfo
            With pinfoShipMasterCustomerId
                .Name = "ShipMasterCustomerId"
                .ColumnName = "ship_master_customer_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Master Customer Id"
                .Description = "This value property displays the ship master customer ID."
                .IsValueType = True
                ' Required but without a key position; together with ShipSubCustomerId this pair
                ' forms the lookup key for the ShipInfo relationship below.
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.FirstCharUpperRestLower
                .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            ContainerSchema.Add(pinfoShipMasterCustomerId)


            ' Define value property ShipSubCustomerId
            Dim pinfoShipSubCustomerId As New IntegerValuePropertyInfo
            With pinfoShipSubCustomerId
                .Name = "ShipSubCustomerId"
                .ColumnName = "ship_sub_customer_id"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Sub Customer Id"
                .Description = "This value property displays the ship sub customer ID."
                .IsValueType = True
                ' Also required, because the ShipInfo relationship matches on this value as well.
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            ContainerSchema.Add(pinfoShipSubCustomerId)


            ' Define value property OrderNumber
            Dim pinfoOrderNumber As New StringValuePropertyInfo
            With pinfoOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "order_no"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' Order numbers are at most 10 characters long.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.PadLeft  'change to pad left to 0's
                .PaddingCharacter = "0"c
                ' Unlike the customer ID columns, order numbers are declared with a "1" padding
                ' prefix in addition to left zero padding.
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "ORDER_NO"
            End With
            ContainerSchema.Add(pinfoOrderNumber)


            ' Define value property OrderLineNumber
            Dim pinfoOrderLineNumber As New DecimalValuePropertyInfo
            With pinfoOrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "order_line_no"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Line Number"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MinValue = -999
                ' The line number is a Decimal key part that is limited to -999 through 999.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "numeric"
            End With
            ContainerSchema.Add(pinfoOrderLineNumber)


            ' Define value property CycleBeginDate
            Dim pinfoCycleBeginDate As New DateValuePropertyInfo
            With pinfoCycleBeginDate
                .Name = "CycleBeginDate"
                .ColumnName = "cycle_begin_date"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Cycle Begin Date"
                .Description = "This value property displays the cycle begin date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                ' Both cycle dates are optional, since neither sets IsRequired.
                .TypeRef = "datetime"
            End With
            ContainerSchema.Add(pinfoCycleBeginDate)


            ' Define value property CycleEndDate
            Dim pinfoCycleEndDate As New DateValuePropertyInfo
            With pinfoCycleEndDate
                .Name = "CycleEndDate"
                .ColumnName = "cycle_end_date"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Cycle End Date"
                .Description = "This value property displays the cycle end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            ContainerSchema.Add(pinfoCycleEndDate)


            ' Define value property LabelName
            Dim pinfoLabelName As New StringValuePropertyInfo
            With pinfoLabelName
                .Name = "LabelName"
                .ColumnName = "label_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Label Name"
                .Description = "This value property displays the label name."
                .IsValueType = True
                .IsRequired = True
                ' 8000 is used as the length limit for both varchar text columns.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            ContainerSchema.Add(pinfoLabelName)


            ' Define value property LastFirstName
            Dim pinfoLastFirstName As New StringValuePropertyInfo
            With pinfoLastFirstName
                .Name = "LastFirstName"
                .ColumnName = "last_first_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last First Name"
                .Description = "This value property will display LastFirstName of the customer"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            ContainerSchema.Add(pinfoLastFirstName)


            ' Define code property LineStatusCode
            Dim pinfo_line_status_code As New CodePropertyInfo
            With pinfo_line_status_code
                .Name = "LineStatusCode"
                .ColumnName = "line_status_code"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' The stored column value is turned into an AppCode object, which the item's
                ' LineStatusCode property returns as ICode; LineStatusCodeString asks Getter for
                ' the raw string instead.
                .Type = GetType(AppCode)
                .Caption = "Line Status Code"
                .Description = "This code property displays the Line Status code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                ' The "Type" parameter restricts the codes looked up to the line_status code type.
                .Parameters.Add(New CodeParameter("Type", "line_status", False))
            End With
            ContainerSchema.Add(pinfo_line_status_code)


            ' Define list property ShipInfo
            Dim pinfo_ship_info As New ListPropertyInfo
            With pinfo_ship_info
                .Name = "ShipInfo"
                ' ShipInfo has no column of its own; its value is a related ICustomer loaded
                ' through the relationship defined below.
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "ShipInfo"
                .Description = "This list property displays the shipping information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                ' MinOccurs 0 and MaxOccurs 1 allow at most one shipping customer per member, and
                ' none is also allowed.
                .Relationship.MaxOccurs = 1
                ' Each pair maps a property of this item to a property of the target customer
                ' collection: ShipMasterCustomerId to MasterCustomerId here, and ShipSubCustomerId
                ' to SubCustomerId on the next line.
                .Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
                ' ManyToOne lets many subgroup members point to the same shipping customer.
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.ReadOnlyAccess
            End With
            ContainerSchema.Add(pinfo_ship_info)

            ' Only this one container schema is registered, and every property defined above must
            ' have been added to it before this line.
            Schemas.Add(ContainerSchema)  ' Add the container schema to the schema collection

        End Sub

#Region " Property Descriptor Methods "

        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' The static method has no instance, so it resolves the item type through App in the
            ' same way InitializeClass does.
            Dim ItemType As Type = App.GetAPITypeForInterface(GetType(ICustomerSubgroupMember))
            ' FlattenHierarchy lets a public static PropertyDescriptors defined on a base class of
            ' the item type be found too; the item class here defines its own, which puts the
            ' bindable properties in schema order.
            Dim fromMethod As System.Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors",
                                                                                System.Reflection.BindingFlags.Public Or
                                                                                System.Reflection.BindingFlags.Static Or
                                                                                System.Reflection.BindingFlags.FlattenHierarchy)

            ' If the item type has no such method, the default TypeDescriptor properties are
            ' returned instead, in their default order.
            If fromMethod Is Nothing Then
                ' The property descriptor method does not exist, so use the default property descriptors.
                Return TypeDescriptor.GetProperties(ItemType)
            Else
                ' Call the static property descriptors method to obtain the properties collection descriptor.
                Return DirectCast(fromMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

#End Region

    End Class ' CustomerSubgroupMembers
End Namespace
