' Implements the collection of facility order detail food records, which are mapped to the
' FAC_ORDER_DETAIL_FOOD table. InitializeClass first sets the collection's name, namespace, and
' list and item types. The types are resolved from interfaces through App, so the concrete classes
' can be swapped. InitializeSchema then describes each column: its key position, length or range,
' padding, capitalization and whether it is required. Fill with an order number and line number
' loads records by setting a key filter and then running the inherited Fill. Add, AddNew,
' CreateNew and Remove wrap the base methods, casting between the item interface and
' IBusinessObject.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.FacilityInfo

Namespace FacilityInfo
    ''' <summary>A collection of FacilityOrderDetailFood objects.</summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of FacilityOrderDetailFood objects.")> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.ListBindable(True)> _
    Public Class FacilityOrderDetailFoods
        Inherits BusinessObjectCollection
        Implements IFacilityOrderDetailFoods

#Region " Constructors (Generated) "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection hangs off a parent business object under the given name.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialization (Generated) "

        Protected Overrides Sub InitializeClass()
            ' The default name is applied only when no name is set, so a name that is already set
            ' is kept.
            If Me.Name.Length = 0 Then Me.Name = "FacilityOrderDetailFoods"

            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FacilityInfo
            Me._ListInterface = GetType(IFacilityOrderDetailFoods)
            ' The concrete list and item classes come from App.GetAPITypeForInterface, not from
            ' fixed class names. The item type is what the base uses when it builds new entries.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IFacilityOrderDetailFood)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Array Accessor (Member) "

        Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFacilityOrderDetailFood
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With 3 items, index 3
                ' or -1 gives Nothing, and 0 to 2 return the item cast to
                ' IFacilityOrderDetailFood.
                If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), IFacilityOrderDetailFood) Else Return Nothing
            End Get
        End Property

#End Region

#Region " Business Methods (Generated) "

        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Int32)
            ' The filter is cleared first so conditions from an earlier Fill do not narrow this
            ' query.
            Me.Filter.Reset()
            Me.Filter.Add("OrderNumber", OrderNumber)
            ' Filter values are strings, so the line number is converted; 5 becomes "5". The two
            ' filter names match the properties at key positions 1 and 2 in the schema.
            Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            ' Calls the inherited parameterless Fill, which runs with the filter just built.
            Fill()
        End Sub

        ''' <summary>Adds the specified object to this collection.</summary>
        ''' <param name="Item">The object to add.</param>
        ''' <returns>The index position in the collection.</returns>
        Public Function Add(ByVal Item As IFacilityOrderDetailFood) As Integer Implements IFacilityOrderDetailFoods.Add
            MyBase.Add(CType(Item, IBusinessObject))
            ' The index returned is Count - 1, which holds only if the base Add appends at the
            ' end.
            Return Me.Count - 1
        End Function

        ''' <summary>Adds a new record to the collection.</summary>
        ''' <returns>The IFacilityOrderDetailFood object that was added to the collection.</returns>
        Public Shadows Function AddNew() As IFacilityOrderDetailFood Implements IFacilityOrderDetailFoods.AddNew
            ' Shadows the base AddNew and casts its result to the item interface.
            Return CType(MyBase.AddNew, IFacilityOrderDetailFood)
        End Function

        ''' <summary>Creates a new (unsaved, in-memory) object without adding it to the collection.</summary>
        ''' <returns>A new instance of IFacilityOrderDetailFood.</returns>
        Public Function CreateNew() As IFacilityOrderDetailFood Implements IFacilityOrderDetailFoods.CreateNew
            Dim Result As IBusinessObject = MyBase.BaseCreateNew()

            ' The object is flagged as new, so later saving code can treat it as an insert rather
            ' than an update. It is not placed in the collection.
            Result.IsNewObjectFlag = True
            Return CType(Result, IFacilityOrderDetailFood)
        End Function

        ''' <summary>Removes the specified object from this collection.</summary>
        ''' <param name="Item">The object to remove.</param>
        Public Shadows Sub Remove(ByVal Item As IFacilityOrderDetailFood)
            ' Casts to IBusinessObject so the base Remove matches the object it holds.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " InitializeSchema Implementation "

        ''' <summary>
        ''' Initializes the default schema (list of fields) for this class.
        ''' </summary>
        ''' <remarks>This code is generated.</remarks>
        Protected Overrides Sub InitializeSchema()
            ' Builds one Schema that describes every column of the table and registers it in
            ' Schemas. Each property's Name must match the key that the item class passes to
            ' Getter and Setter, and ColumnName must match the database column.
            Dim Schema As ISchema
            Dim OrderNumber As StringValuePropertyInfo
            Dim OrderLineNumber As IntegerValuePropertyInfo
            Dim SetupDate As DateValuePropertyInfo
            Dim TearDownDate As DateValuePropertyInfo
            Dim VendorMasterCustomer As StringValuePropertyInfo
            Dim VendorSubCustomer As IntegerValuePropertyInfo
            Dim ServiceForNumber As IntegerValuePropertyInfo
            Dim Comments As StringValuePropertyInfo
            Dim AddedBy As StringValuePropertyInfo
            Dim AddedOn As DateValuePropertyInfo
            Dim ChangedBy As StringValuePropertyInfo
            Dim ChangedOn As DateValuePropertyInfo
            Dim ConcurrencyId As LongValuePropertyInfo

            Schema = New Schema
            ' The schema is named after the list interface's full name.
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Facility Order Detail Food"
            Schema.TableName = "FAC_ORDER_DETAIL_FOOD"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            OrderNumber = New StringValuePropertyInfo
            With OrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                ' OrderNumber and OrderLineNumber, at key positions 1 and 2, form the record key
                ' that Fill filters on.
                .KeyPosition = 1
                .MaxLength = 10
                ' Strings are padded on the left with "0" up to MaxLength 10, with PaddingPrefix
                ' set to "1".
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(OrderNumber)

            OrderLineNumber = New IntegerValuePropertyInfo
            With OrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Line numbers are limited to the range -999 to 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "numeric"
            End With
            Schema.Add(OrderLineNumber)

            SetupDate = New DateValuePropertyInfo
            With SetupDate
                .Name = "SetupDate"
                .ColumnName = "SETUP_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Setup Date"
                .Description = "This value property displays the scheduled date to setup the food."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(SetupDate)

            TearDownDate = New DateValuePropertyInfo
            With TearDownDate
                .Name = "TearDownDate"
                .ColumnName = "TEAR_DOWN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Teardown Date"
                .Description = "This value property displays the scheduled date to tear down the food setup."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(TearDownDate)

            VendorMasterCustomer = New StringValuePropertyInfo
            With VendorMasterCustomer
                .Name = "VendorMasterCustomer"
                .ColumnName = "VENDOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Vendor ID"
                .Description = "This value property displays the vendor's customer ID."
                .IsValueType = True
                .IsRequired = True
                ' The vendor id length is read from the application runtime parameters when the
                ' schema is built, not fixed here. Values are uppercased and left-padded with "0",
                ' with an empty prefix.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(VendorMasterCustomer)

            VendorSubCustomer = New IntegerValuePropertyInfo
            With VendorSubCustomer
                .Name = "VendorSubCustomer"
                .ColumnName = "VENDOR_SUB_CUST"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the vendor's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(VendorSubCustomer)

            ServiceForNumber = New IntegerValuePropertyInfo
            With ServiceForNumber
                .Name = "ServiceForNumber"
                .ColumnName = "SERVICE_FOR_NO"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Service for"
                .Description = "This value property displays who the service is for."
                .IsValueType = True
                .IsRequired = True
                ' ServiceForNumber allows a wider range, -99999 to 99999, than the other integer
                ' columns.
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "numeric"
            End With
            Schema.Add(ServiceForNumber)

            Comments = New StringValuePropertyInfo
            With Comments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                ' Comments is the only business column not marked required; it holds up to 100
                ' characters.
                .MaxLength = 100
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "COMMENTS_SHORT"
            End With
            Schema.Add(Comments)

            AddedBy = New StringValuePropertyInfo
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedBy)

            AddedOn = New DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                ' AddedOn, ChangedBy and ChangedOn do not set IsRequired, while AddedBy is
                ' required.
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOn)

            ChangedBy = New StringValuePropertyInfo
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedBy)

            ChangedOn = New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOn)

            ConcurrencyId = New LongValuePropertyInfo
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' The concurrency id is limited to 0 through 999999999999, which is twelve digits.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyId)

            ' The schema takes effect only once it is added to Schemas. A column built above but
            ' not added with Schema.Add would be left out.
            Schemas.Add(Schema)
        End Sub

#End Region

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim itemType As Type = App.GetAPITypeForInterface(GetType(IFacilityOrderDetailFood))
            ' The item type is searched for a public static PropertyDescriptors method.
            ' FlattenHierarchy also finds one that is inherited.
            Dim method As MethodInfo = itemType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
            If method Is Nothing Then
                ' If the item type has no such method, the plain TypeDescriptor property list is
                ' used instead, in its default order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            ' The method is static, so it is invoked with a Nothing target and no arguments, and
            ' its result is cast back to the descriptor collection.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function
    End Class

End Namespace
