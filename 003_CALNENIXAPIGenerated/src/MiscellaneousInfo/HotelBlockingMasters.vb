' Holds a bindable, serializable collection of hotel blocking master records and describes how
' they map to the HOTEL_BLOCKING_MASTER table. InitializeClass sets the collection's default name
' and namespace, and uses App to resolve the list and item interfaces into concrete API types.
' InitializeSchema then builds a single schema: a three-part key of ProductId,
' FacilityMasterCustomer and FacilitySubCustomer, the contact, cancellation, audit and concurrency
' columns, two related lists, and two properties without a column. The typed Fill writes the three
' key values into the inherited Filter and then loads through the base Fill. The remaining members
' wrap base collection calls and cast results to IHotelBlockingMaster.
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo

    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below, and ListBindable and
    ''' Bindable expose the collection to data-binding designers and controls.
    ''' </summary>
    <Serializable()> _
    <Description("A collection of Hotel Blocking Master objects")> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class HotelBlockingMasters
        Inherits BusinessObjectCollection
        Implements API.MiscellaneousInfo.IHotelBlockingMasters

#Region "Constructors"
        Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' If a Name is already set when InitializeClass runs, it is kept, because InitializeClass
        ''' only assigns the default name when Name is empty.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Forwards the SerializationInfo and StreamingContext to the base, so the collection can
        ''' be rebuilt during deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Initialization"
        ''' <summary>
        ''' The default Name is applied only when none was given, so a name passed through the
        ''' Name/ParentObject constructor survives. The list and item types are not fixed here; they
        ''' are looked up through App from the interfaces, so the base sees whatever concrete types
        ''' App maps to IHotelBlockingMasters and IHotelBlockingMaster.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then
                Me.Name = "HotelBlockingMasters"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo
            ' InitializeSchema reads _ListInterface.FullName for the schema name, so it depends on
            ' this field already being assigned.
            _ListInterface = GetType(IHotelBlockingMasters)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IHotelBlockingMaster)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region "Collection Methods"

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing. With three items, indexes 0
        ''' to 2 return items, while 3 or -1 return Nothing. Both comparisons are evaluated because
        ''' And does not short-circuit, which is harmless for two integer tests.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IHotelBlockingMaster _
          Implements API.MiscellaneousInfo.IHotelBlockingMasters.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IHotelBlockingMaster)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The three filter names match the key properties at KeyPosition 1, 2 and 3 in
        ''' InitializeSchema. Numeric arguments are converted with CStr, so ProductId 42 and
        ''' FacilitySubCustomer 7 are stored as "42" and "7". Reset runs first so criteria left over
        ''' from an earlier call cannot narrow this load. The parameterless Fill comes last because
        ''' the filter must be complete before it runs.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer) _
          Implements IHotelBlockingMasters.Fill

            Me.Filter.Reset()
            Me.Filter.Add("ProductId", CStr(ProductId))
            Me.Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
            Me.Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))

            Me.Fill()
        End Sub

        ''' <summary>
        ''' The returned index is Count - 1, read after the base Add. If the base appends, a
        ''' collection holding four items grows to five and returns 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IHotelBlockingMaster) As Integer _
          Implements IHotelBlockingMasters.Add
            MyBase.Add(Item)
            Return (Me.Count - 1)
        End Function

        Public Overloads Function AddNew() As IHotelBlockingMaster Implements IHotelBlockingMasters.AddNew
            Return CType(MyBase.AddNew(), IHotelBlockingMaster)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag itself before
        ''' casting the object to the item interface.
        ''' </summary>
        Public Function CreateNew() As IHotelBlockingMaster Implements IHotelBlockingMasters.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew
            obj.IsNewObjectFlag = True
            Return CType(obj, IHotelBlockingMaster)
        End Function

        Public Overloads Sub Remove(ByVal Item As IHotelBlockingMaster) Implements IHotelBlockingMasters.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Schema Initialization"

        ''' <summary>
        ''' Builds one schema whose Name is the list interface's full name. It is registered only by
        ''' the Schemas.Add call at the end, so nothing defined here takes effect until that call
        ''' runs.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim s As ISchema
            s = New Schema
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Hotel Blocking Master"
            s.TableName = "HOTEL_BLOCKING_MASTER"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' The same variables are reused for several properties, but each is assigned a New
            ' instance first, so entries already added to s are not overwritten.
            Dim vpi As LongValuePropertyInfo

            vpi = New LongValuePropertyInfo
            With vpi
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True

                ' Each of the three key columns is read-only on update, so once a record exists
                ' its key cannot be edited. KeyPosition orders the key as ProductId, then
                ' FacilityMasterCustomer, then FacilitySubCustomer.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                ' The upper bound is twelve nines, which needs a Long rather than an Integer
                ' literal, and matches the ProductId range accepted by Fill.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(vpi)

            Dim svpi As StringValuePropertyInfo
            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Facility ID"
                .Description = "This value property displays the facility's customer ID."
                .IsValueType = True
                .IsRequired = True

                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                ' The maximum length comes from a runtime application parameter rather than a
                ' constant, so the customer ID width follows configuration.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                ' Chr(48) is the character '0', so the value is set up for left zero-padding to
                ' its length. With a length of 6, the value 123 would become 000123, and it is
                ' also uppercased.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = Chr(48)
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(svpi)

            Dim ivpi As IntegerValuePropertyInfo
            ivpi = New IntegerValuePropertyInfo
            With ivpi
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the facility's subcustomer ID."
                .IsValueType = True
                .IsRequired = True

                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                ' The range of -999 to 999 allows negative sub-customer IDs. Fill passes this
                ' value as an Integer, converted to text.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(ivpi)

            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "ContactName"
                .ColumnName = "CONTACT_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Contact"
                .Description = "This value property displays the contact's name."
                .IsValueType = True

                ' None of the contact columns sets IsRequired, so a master can exist without any
                ' contact details.
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "FULL_NAME"
            End With
            s.Add(svpi)

            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "ContactEmail"
                .ColumnName = "CONTACT_EMAIL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Email"
                .Description = "This value property displays the contact's email."
                .IsValueType = True

                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "EMAIL_ADDRESS"
            End With
            s.Add(svpi)

            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "ContactFax"
                .ColumnName = "CONTACT_FAX"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fax"
                .Description = "This value property displays the contact's fax number."
                .IsValueType = True

                .MaxLength = 100
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "PHONE_NUMBER"
            End With
            s.Add(svpi)

            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "ContactPhone"
                .ColumnName = "CONTACT_PHONE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Phone"
                .Description = "This value property displays the contact's phone number."
                .IsValueType = True

                .MaxLength = 100
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "PHONE_NUMBER"
            End With
            s.Add(svpi)

            vpi = New LongValuePropertyInfo
            With vpi
                .Name = "CompRoomsPer"
                .ColumnName = "COMP_ROOMS_PER"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comp Per"
                .Description = "This value property displays the number of complimentary rooms for the block."
                .IsValueType = True
                .IsRequired = True

                ' The value is required but defaults to 0, which is the bottom of its allowed
                ' range of 0 to 9999999999.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "QUANTITY"
            End With
            s.Add(vpi)

            Dim dvpi As DateValuePropertyInfo
            dvpi = New DateValuePropertyInfo
            With dvpi
                .Name = "CancellationDate"
                .ColumnName = "CANCELLATION_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Cancellation Date"
                .Description = "This value property displays the last date to cancel."
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            s.Add(dvpi)

            Dim dcvpi As DecimalValuePropertyInfo
            dcvpi = New DecimalValuePropertyInfo
            With dcvpi
                .Name = "CancellationFee"
                .ColumnName = "CANCELLATION_FEE"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Cancellation Fee"
                .Description = "This value property displays the cancellationi fee."
                .IsValueType = True

                ' CancellationFee is not required and has a symmetric range, so negative fees
                ' within ten integer digits and two decimals are accepted.
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "PRICE"
            End With
            s.Add(dcvpi)

            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True

                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "COMMENTS_LONG"
            End With
            s.Add(svpi)

            ' Of the audit columns, AddedBy and AddedOn are required while ChangedBy and ChangedOn
            ' are not. Both user columns are limited to 20 characters and uppercased.
            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True

                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            s.Add(svpi)

            dvpi = New DateValuePropertyInfo
            With dvpi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True

                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            s.Add(dvpi)

            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True

                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            s.Add(svpi)

            dvpi = New DateValuePropertyInfo
            With dvpi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            s.Add(dvpi)

            vpi = New LongValuePropertyInfo
            With vpi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True

                ' ConcurrencyId is required, defaults to 0, and may range between plus and minus
                ' 999999999999.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(vpi)

            'Properties 

            Dim lpi As ListPropertyInfo
            ' List properties carry no ColumnName. Instead, the Relationship describes how the
            ' related records are found. MinOccurs 0 allows a master with no blocks at all.
            lpi = New ListPropertyInfo
            With lpi
                .Name = "Blocks"
                .Type = GetType(IHotelBlockingBlocks)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the blocks."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IHotelBlockingBlocks)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each pair links a master property to the same-named property on the block
                ' collection with Cascade propagation. All three key parts are used together to
                ' match the child blocks.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            s.Add(lpi)

            ' FacilityInfo is declared with the item interface ICustomerFacility, but its
            ' relationship targets the collection interface ICustomerFacilities. MaxOccurs 1 and
            ' OneToOne mean at most one facility record.
            lpi = New ListPropertyInfo
            With lpi
                .Name = "FacilityInfo"
                .Type = GetType(API.CustomerInfo.ICustomerFacility)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "FacilityInfo"
                .Description = "This list property displays information about the facility."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerFacilities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Only two of the three key parts link the facility, and ProductId is not one of
                ' them. Masters for different products with the same facility customer and
                ' sub-customer therefore point to the same facility record.
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            s.Add(lpi)

            ' CompensatoryEarned and FacilityLabelName have no ColumnName, so unlike the
            ' properties above they are not mapped to any column of HOTEL_BLOCKING_MASTER.
            dcvpi = New DecimalValuePropertyInfo
            With dcvpi
                .Name = "CompensatoryEarned"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comp Earned"
                .Description = "This transient property displays the compensation earned."
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            s.Add(dcvpi)

            svpi = New StringValuePropertyInfo
            With svpi
                .Name = "FacilityLabelName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Facility"
                .Description = "This transient property displays the facility's name."
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            s.Add(svpi)

            Schemas.Add(s)
        End Sub
#End Region

#Region " Property Descriptors "
        ''' <summary>
        ''' Shared Shadows hides the base's static member of the same name. The item type is
        ''' resolved through App, and a public static PropertyDescriptors method is looked up on it,
        ''' including inherited ones because of FlattenHierarchy. If such a method exists, it is
        ''' invoked with no instance and no arguments. Otherwise the descriptors come from
        ''' TypeDescriptor.GetProperties for that type, so callers receive item properties, not
        ''' collection properties.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim itemType As Type = App.GetAPITypeForInterface(GetType(IHotelBlockingMaster))
            Dim mi As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End Function
#End Region

    End Class

End Namespace
