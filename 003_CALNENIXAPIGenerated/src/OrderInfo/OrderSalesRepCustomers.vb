' Holds a typed, bindable list of order sales rep customer records and describes how they map to a
' database table, while storage, loading and saving come from BusinessObjectCollection.
' InitializeClass resolves the list and item interfaces to concrete API types through App, and
' InitializeSchema builds a single schema of columns, code lookups and related lists, then
' registers it in Schemas. Item, Add, AddNew, CreateNew and Remove wrap the base members and cast
' between IBusinessObject and IOrderSalesRepCustomer. Fill narrows the shared Filter to one key
' before running the base Fill. The schema name is read from _ListInterface, which InitializeClass
' sets.
#Region " Imports "

Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

#End Region

Namespace OrderInfo

    '''<summary>A collection of Order Sales Rep Customer objects</summary>
    <Serializable(), ComponentModel.Description("A collection of Order Sales Rep Customer objects"), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)>
    Public Class OrderSalesRepCustomers

        Inherits BusinessObjectCollection
        Implements API.OrderInfo.IOrderSalesRepCustomers

#Region " Constructors & Schema "

        ''' <summary>
        ''' Sets no state of its own; Visual Basic calls the parameterless base constructor
        ''' implicitly.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers unchanged to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a named collection under a parent object, as used when the list is a child
        ''' property of another business object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that matches the Serializable attribute and hands the
        ''' serialized data straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Class Schema "

        Protected Overrides Sub InitializeClass()

            ' Keeps a name already given through the named constructor and falls back to the class
            ' name only when the name is empty.
            If Me.Name.Length = 0 Then Me.Name = "OrderSalesRepCustomers"
            CALNENIXNamespace = NamespaceEnum.OrderInfo
            _ListInterface = GetType(API.OrderInfo.IOrderSalesRepCustomers)
            ' The list type is looked up from the interface at run time rather than fixed to this
            ' class, so it is whatever type App maps to IOrderSalesRepCustomers.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.OrderInfo.IOrderSalesRepCustomer)
            ' The item type is resolved the same way from IOrderSalesRepCustomer.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#End Region

#Region " Item Attribute "

        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderSalesRepCustomer Implements API.OrderInfo.IOrderSalesRepCustomers.Item
            Get
                ' An index outside the list returns Nothing instead of throwing; with three items,
                ' both 3 and -1 give Nothing. Both sides of the And are always evaluated, but
                ' neither can fail.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderSalesRepCustomer)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Fill "

        Public Overridable Overloads Sub Fill(ByVal OrderSalesRepCustomerId As Long)
            ' Clears any earlier filter conditions, so the fill matches this one key and nothing
            ' left over from a previous query.
            Filter.Reset()
            ' The filter takes its value as text, so an id of 42 is added as "42".
            Filter.Add("OrderSalesRepCustomerId", CStr(OrderSalesRepCustomerId))
            ' The parameterless Fill from the base class runs the query using the Filter just
            ' built.
            Fill()
        End Sub

#End Region

#Region " Add "

        Public Overloads Function Add(ByVal Item As API.OrderInfo.IOrderSalesRepCustomer) As Integer
            ' The index is computed after the base Add as Count - 1, which is the new item's
            ' position when it is appended at the end; on a list of two items this returns 2.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        '''<summary>Creates a new Order Sales Rep Customer and adds it to the collection.</summary>
        Public Overloads Function AddNew() As API.OrderInfo.IOrderSalesRepCustomer Implements API.OrderInfo.IOrderSalesRepCustomers.AddNew
            ' The base AddNew both creates and adds the object; this overload only narrows the
            ' result to the item interface.
            Return CType(MyBase.AddNew(), API.OrderInfo.IOrderSalesRepCustomer)
        End Function

        '''<summary>Creates a new Order Sales Rep Customer without adding it to the collection.</summary>
        Public Function CreateNew() As API.OrderInfo.IOrderSalesRepCustomer
            ' BaseCreateNew gives an object that is not placed in the collection, unlike AddNew.
            Dim o As IBusinessObject = MyBase.BaseCreateNew
            ' The new-object flag is set here explicitly on the detached instance before it is
            ' handed back.
            o.IsNewObjectFlag = True
            Return CType(o, API.OrderInfo.IOrderSalesRepCustomer)
        End Function

#End Region

#Region " Remove "

        '''<summary>Removes an Order Sales Rep Customer from the collection.</summary>
        Public Overloads Sub Remove(ByVal Item As API.OrderInfo.IOrderSalesRepCustomer) Implements API.OrderInfo.IOrderSalesRepCustomers.Remove
            ' Casts to IBusinessObject so the base Remove receives the type it expects.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " Schema "

        '''<summary>Schema initialization procedure for this class.</summary>
        Protected Overrides Sub InitializeSchema()

#Region " Local Variables "

            ' These holders are reused for every property below. vpi is declared as the general
            ' ValuePropertyInfo but gets Long and Integer variants, which is why each With block
            ' casts it back to the concrete type.
            Dim oP As PropertyInfo
            Dim vpi As ValuePropertyInfo
            Dim svpi As StringValuePropertyInfo
            Dim dvpi As DateValuePropertyInfo

#End Region

            ' One schema describes the whole collection, named after the full name of the list
            ' interface.
            Dim s As ISchema = New Schema
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Order Sales Rep Customer"
            s.TableName = "ORD_SALES_REP_CUSTOMER"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' The primary key property.
            vpi = New LongValuePropertyInfo

            With CType(vpi, LongValuePropertyInfo)

                .Name = "OrderSalesRepCustomerId"
                .ColumnName = "ORD_SALES_REP_CUSTOMER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Sales Rep ID"
                .Description = "This value property displays the sales representative's customer ID."
                .IsValueType = True
                ' Marked auto-numbered and read-only on update, so its value is assigned on insert
                ' and then kept. KeyPosition 1 makes it the first and only key column in this
                ' schema.
                .IsAutoNumbered = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                ' The range 0 to 999999999999 (twelve digits) fits easily in a Long.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "NUMERIC_ID"
            End With

            s.Add(vpi)

            svpi = New StringValuePropertyInfo

            With CType(svpi, StringValuePropertyInfo)

                ' The organization and org unit columns share the same rules: required, fixed
                ' after insert, at most 8 characters and upper-cased.
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "ORG"
            End With

            s.Add(svpi)

            svpi = New StringValuePropertyInfo

            With CType(svpi, StringValuePropertyInfo)

                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "ORG"
            End With

            s.Add(svpi)

            svpi = New StringValuePropertyInfo

            With CType(svpi, StringValuePropertyInfo)

                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' The maximum length comes from a runtime parameter, so it can differ per
                ' installation. Customer ids are upper-cased and padded on the left with "0";
                ' where padding applies with a length of 8, "123" becomes "00000123".
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Prefix
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "CUSTOMER_ID"
            End With

            s.Add(svpi)

            vpi = New IntegerValuePropertyInfo

            With CType(vpi, IntegerValuePropertyInfo)

                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Defaults to 0 and is limited to 0 through 999. Together with MasterCustomerId it
                ' forms the customer reference used by the SalesRepCustomer list below.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "SUB_SEQUENCE"
            End With

            s.Add(vpi)

            dvpi = New DateValuePropertyInfo

            With CType(dvpi, DateValuePropertyInfo)

                .Name = "SalesRepStatusDate"
                .ColumnName = "SALES_REP_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Status Date"
                .Description = "This value property displays the sale representative status date."
                .IsValueType = True
                .IsRequired = True
                ' The default is evaluated once, when InitializeSchema runs, so it holds the
                ' server date at schema-building time, not at the time each record is created.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "datetime"
            End With

            s.Add(dvpi)

#Region " System Properties "

            svpi = New StringValuePropertyInfo

            With CType(svpi, StringValuePropertyInfo)

                ' Audit columns. AddedBy and AddedOn are required, while ChangedBy and ChangedOn
                ' are not, so a record that was never modified can leave them empty.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "USER_ID"
            End With

            s.Add(svpi)

            dvpi = New DateValuePropertyInfo

            With CType(dvpi, DateValuePropertyInfo)

                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "datetime"
            End With

            s.Add(dvpi)

            svpi = New StringValuePropertyInfo

            With CType(svpi, StringValuePropertyInfo)

                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "USER_ID"
            End With

            s.Add(svpi)

            dvpi = New DateValuePropertyInfo

            With CType(dvpi, DateValuePropertyInfo)

                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "datetime"
            End With

            s.Add(dvpi)

            vpi = New LongValuePropertyInfo

            With CType(vpi, LongValuePropertyInfo)

                ' The concurrency id defaults to 0 and may run from -999999999999 to 999999999999.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DatabasePropertyType
                .Caption = "Concurrency ID"
                .Description = "This value property displays concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "CONCURRENCY_ID"
            End With

            s.Add(vpi)

#End Region

#Region " Code Properties "

            ' Code properties hold AppCode objects rather than raw values. The Type and Subsystem
            ' parameters pick the SALES_REP_CLASS code list in the ORD subsystem, and
            ' DatabaseFillPriority P06 sets where it falls in the load order.
            oP = New CodePropertyInfo
            With CType(oP, CodePropertyInfo)

                .Name = "SalesRepClassCode"
                .ColumnName = "SALES_REP_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeObjectProperty
                .Type = GetType(AppCode)
                .Caption = "Class"
                .Description = "This code property displays the Sale Representative Class code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.P06
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers._Public
                .Parameters.Add(New CodeParameter("Type", "SALES_REP_CLASS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            End With

            s.Add(oP)

            oP = New CodePropertyInfo
            With CType(oP, CodePropertyInfo)

                ' Built the same way as the class code, but reads from the SALES_REP_STATUS list.
                .Name = "SalesRepStatusCode"
                .ColumnName = "SALES_REP_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeObjectProperty
                .Type = GetType(AppCode)
                .Caption = "Status"
                .Description = "This code property displays the Sales Representative Status code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.P06
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers._Public
                .Parameters.Add(New CodeParameter("Type", "SALES_REP_STATUS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            End With

            s.Add(oP)

            oP = New CodePropertyInfo
            With CType(oP, CodePropertyInfo)

                ' The subsystem code uses AppSubsystem and has no parameters, no fill priority and
                ' is not required.
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeObjectProperty
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "This code property displays the Subsystem."
                .AccessModifier = AccessModifiers._Public
            End With

            s.Add(oP)

#End Region

#Region " List Properties "

            ' DetailSalesReps is a composition: the child rows are joined on
            ' OrderSalesRepCustomerId on both sides and carry the CascadeUpdateDelete flag, so
            ' they belong to this record.
            oP = New ListPropertyInfo

            With CType(oP, ListPropertyInfo)

                .Name = "DetailSalesReps"
                .Type = GetType(API.OrderInfo.IOrderDetailSalesReps)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the detail sales representative."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetailSalesReps)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrderSalesRepCustomerId", "OrderSalesRepCustomerId", True, ValuePropogationFlags.CascadeUpdateDelete))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers._Public
            End With

            s.Add(oP)

            oP = New ListPropertyInfo

            With CType(oP, ListPropertyInfo)

                ' Links to a customer through a two-column key, MasterCustomerId plus
                ' SubCustomerId, with at most one match. The relationship is Independent, unlike
                ' the composition above, so the customer is a separate record and is not owned by
                ' this one.
                .Name = "SalesRepCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Sales Rep Customer"
                .Description = "The list poperty to display the Sales Rep Customer Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CascadeUpdateDelete))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CascadeUpdateDelete))
                .Relationship.RelationshipType = RelationshipTypeEnum.Independent
                .AccessModifier = AccessModifiers._Public
            End With

            s.Add(oP)

#End Region

            ' The schema is registered only after every property has been added.
            Schemas.Add(s)

        End Sub

#End Region

#Region " Property Descriptors "

        ''' <summary>
        ''' Lets callers get binding descriptors for items without an instance. It resolves the
        ''' concrete item type and prefers that type's own public static PropertyDescriptors,
        ''' including an inherited one found through FlattenHierarchy.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim mi As System.Reflection.MethodInfo
            Dim t As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderSalesRepCustomer))
            mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' If no such method exists, it falls back to the descriptors that TypeDescriptor
                ' reflects from the type.
                Return TypeDescriptor.GetProperties(t)
            End If
            ' Invoked with no target and no arguments, because the method being called is static
            ' and takes no parameters.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
