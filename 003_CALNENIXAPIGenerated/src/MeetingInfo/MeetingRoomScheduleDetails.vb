' Provides a typed, data-bindable collection of meeting room schedule detail items over a generic
' business object collection, casting each item to and from the item interface. InitializeClass
' fixes the collection's default name and namespace and resolves the concrete list and item types
' from their interfaces through App. InitializeSchema then builds one schema that maps each item
' property to a column of the MTG_ROOM_SCHEDULE_DETAIL table or marks it as unmapped, and declares
' code lookups and related-object lookups keyed on facility, room, configuration and product
' values. Fill by identifier narrows the shared Filter to one key before loading, and the shared
' PropertyDescriptors method exposes the item type's properties to designers and binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace MeetingInfo

    ''' <summary>
    ''' A collection of business components
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of MeetingRoomScheduleDetail objects.")> _
    Public Class MeetingRoomScheduleDetails
        Inherits BusinessObjectCollection
        Implements IMeetingRoomScheduleDetails

#Region "Constructors"
        ''' <summary>
        ''' Initializes a new instance of the <see cref="MeetingRoomScheduleDetails" /> class.
        ''' </summary>
        Public Sub New()
            ' Parameterless constructor for serialization and designers; all setup is left to the
            ' base class, which is expected to call the InitializeClass and InitializeSchema
            ' overrides below.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="MeetingRoomScheduleDetails" /> class.
        ''' </summary>
        ''' <param name="OrgId">The org identifier.</param>
        ''' <param name="OrgUnitId">The org unit identifier.</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Scopes the collection to an organization and organization unit by passing both
            ' identifiers unchanged to the base constructor; no checking of empty or null values
            ' happens here.
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="MeetingRoomScheduleDetails" /> class.
        ''' </summary>
        ''' <param name="Name">The name.</param>
        ''' <param name="ParentObject">The parent object.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Creates the collection as a named child of a parent business object; a non-empty
            ' Name here means InitializeClass keeps it rather than applying the default name.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="MeetingRoomScheduleDetails" /> class.
        ''' </summary>
        ''' <param name="info">The info.</param>
        ''' <param name="context">The context.</param>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
                       context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor required by the Serializable attribute; the base class
            ' restores state from info, so this type adds no fields of its own to save or restore.
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Initialize Class Methods"
        ''' <summary>
        ''' Initializes the schema and meta properties of the class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced, so a name given through the Name and ParentObject
            ' constructor survives; for example a name of "Rooms" stays "Rooms" while "" becomes
            ' the type's own name.
            If Name.Length = 0 Then
                Name = "MeetingRoomScheduleDetails"
            End If

            ' Places the collection in the MeetingInfo namespace value of the enumeration,
            ' matching the namespace the Imports and Namespace block use.
            CALNENIXNamespace = NamespaceEnum.MeetingInfo

            ' The list interface is also what InitializeSchema uses for the schema name, so this
            ' assignment must run before the schema is built or the schema name would have no type
            ' to read from.
            _ListInterface = GetType(IMeetingRoomScheduleDetails)
            ' Resolves the concrete class registered for the list interface at run time rather
            ' than hard-wiring it, so the same interface can be served by whatever type App maps
            ' to it.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is the type that the Item, Add, AddNew, CreateNew and Remove
            ' members cast to and from.
            _ItemInterface = GetType(IMeetingRoomScheduleDetail)
            ' Resolving the item class here is what PropertyDescriptors repeats on its own, since
            ' that method is shared and cannot read these instance fields.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub 'InitializeClass

#End Region

#Region "Item Property"
        ''' <summary>
        ''' Gets the item object at the specified index.
        ''' </summary>
        Public ReadOnly Property Item(nIndex As Integer) As IMeetingRoomScheduleDetail Implements IMeetingRoomScheduleDetails.Item
            Get
                ' An index outside zero to Items.Count minus one yields Nothing instead of an
                ' exception; with three items, indexes 0 to 2 return items while 3 or -1 return
                ' Nothing. The And operator evaluates both sides, which is harmless here because
                ' both are plain comparisons.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base indexer returns the item untyped; the cast to the item interface
                    ' fails at run time if a foreign object was put in the collection through a
                    ' base method.
                    Return CType(MyBase.Item(nIndex), IMeetingRoomScheduleDetail)
                End If
                ' Callers must test for Nothing because this path is taken for every out-of-range
                ' index, including any index on an empty collection.
                Return Nothing
            End Get
        End Property
#End Region

    
#Region "Fill Methods"

        ''' <summary>
        ''' Fills the collection based on the meeting room schedule detail identifier.
        ''' </summary>
        ''' <param name="MeetingRoomScheduleDetailId">The meeting room schedule detail identifier.</param>
        Public Overridable Overloads Sub Fill(ByVal MeetingRoomScheduleDetailId As Long)
            ' Clearing the shared Filter first means this overload always loads by the identifier
            ' alone, without conditions left over from earlier fills on the same collection.
            Filter.Reset()
            ' The key is passed by its property name, not its column name, and as text; CStr turns
            ' a value of 42 into "42". Because the identifier is the schema's only key, the result
            ' holds at most one matching row in normal data.
            Filter.Add("MeetingRoomScheduleDetailId", CStr(MeetingRoomScheduleDetailId))
            ' The parameterless Fill of the base class performs the load, so this overload only
            ' prepares Filter and must keep the reset-add-fill order to work.
            Fill()
            Return
        End Sub


#End Region

#Region "Add Methods"
        ''' <summary>
        ''' Adds an existing MeetingRoomScheduleDetail to the collection.
        ''' </summary>
        ''' <param name="Item">The MeetingRoomScheduleDetail to be added to the collection.</param>
        Public Overloads Function Add(ByVal Item As IMeetingRoomScheduleDetail) As Integer
            ' The cast widens the typed item to the base interface so the base Add can store it; a
            ' Nothing item is passed through unchanged to the base.
            MyBase.Add(CType(Item, IBusinessObject))
            ' The returned index is the last position after the base call; with two items already
            ' present it returns 2. It equals the new item's index only when the base Add appends
            ' to the end.
            Return (Me.Count - 1)
        End Function

        ''' <summary>
        ''' Adds a newly created MeetingRoomScheduleDetail to the collection and returns a reference to that MeetingRoomScheduleDetail.
        ''' </summary>
        ''' <returns>The newly created MeetingRoomScheduleDetail.</returns>
        Public Shadows Function AddNew() As IMeetingRoomScheduleDetail
            ' Shadows hides the base AddNew by name, so callers holding a reference typed as this
            ' class get the typed result, while calls through a base-typed reference reach the
            ' base method and get the untyped object.
            Return CType(MyBase.AddNew(), IMeetingRoomScheduleDetail)
        End Function

#End Region

#Region "CreateNew Method"
        ''' <summary>
        ''' Creates a new empty instance of a <see cref="IMeetingRoomScheduleDetail">IMeetingRoomScheduleDetail</see> object and returns a reference to it. Note that this new object is not added to the collection.
        ''' </summary>
        ''' <returns><see cref="IMeetingRoomScheduleDetail">IMeetingRoomScheduleDetail</see></returns>
        Public Function CreateNew() As IMeetingRoomScheduleDetail
            ' BaseCreateNew builds an item instance without adding it; unlike AddNew, the
            ' collection's count is unchanged after this call.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew
            ' Setting the flag marks the object as not yet stored, so later save logic can tell it
            ' apart from items loaded by Fill.
            obj.IsNewObjectFlag = True
            ' The object is returned to the caller, who must add it through Add if it is to belong
            ' to the collection.
            Return CType(obj, IMeetingRoomScheduleDetail)
        End Function
#End Region

#Region "Remove Method"
        ''' <summary>
        ''' Removes the MeetingRoomScheduleDetail object from the collection.
        ''' </summary>
        ''' <param name="Item">The MeetingRoomScheduleDetail to be removed from the collection.</param>
        Public Overloads Sub Remove(ByVal Item As IMeetingRoomScheduleDetail)
            ' Removal is delegated after widening to the base interface; whether a missing item is
            ' ignored or rejected is decided by the base Remove.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region

#Region "Schema Initialization"
        ''' <summary>
        ''' Initializes the schema property for the collection.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            'Initialize Schema:

            Dim mobjSchema As ISchema = New Schema
          
            ' The schema is named after the list interface's full name, which requires
            ' InitializeClass to have set _ListInterface beforehand.
            mobjSchema.Name = _ListInterface.FullName()
            mobjSchema.ItemCaption = "Meeting Room Schedule Detail"
            ' Properties below that set a ColumnName map to columns of this table; those with no
            ' ColumnName are kept on the item but are not read from or written to it.
            mobjSchema.TableName = "MTG_ROOM_SCHEDULE_DETAIL"
            mobjSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'FacilityMasterCustomer
            Dim facilityMasterCustomerProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            ' Facility customer identifier, required and fixed once stored because
            ' IsReadOnly.OnUpdate is set; it is one of the three values that key the room,
            ' configuration and capacity lookups.
            With facilityMasterCustomerProperty
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Facility ID"
                .Description = "This value property displays the facility's customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Maximum length comes from a runtime parameter, so it can differ between
                ' installations; with a length of 8 and left padding by "0", an entry of "123" is
                ' held as "00000123", after upper-casing.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.left
                .PaddingCharacter = "0"c
                ' An empty prefix means padding adds only the fill character, with no leading text
                ' before the digits.
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            mobjSchema.Add(facilityMasterCustomerProperty)

            'FacilitySubCustomer
            Dim facilitySubCustomerProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            ' Sub-customer number, also fixed after insert, allowed from -999 to 999 inclusive so
            ' it fits a signed three-digit value.
            With facilitySubCustomerProperty
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the facility's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Negative values are inside the allowed range, so a value of -5 passes while
                ' -1000 or 1000 fall outside it.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            mobjSchema.Add(facilitySubCustomerProperty)

            'StartDate
            Dim startDateProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
            ' Start and end dates are both required but the schema sets no rule relating them, so
            ' an end date before the start date is not rejected by this schema.
            With startDateProperty
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            mobjSchema.Add(startDateProperty)

            'EndDate
            Dim endDateProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
            With endDateProperty
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            mobjSchema.Add(endDateProperty)

            'ProductId
            Dim productIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
            ' Product identifier is required and must lie between 0 and 999999999999, the largest
            ' twelve-digit number; it also keys the ProductInfo lookup below.
            With productIdProperty
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            mobjSchema.Add(productIdProperty)

            'SetupTime
            Dim setupTimeProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            ' Setup and breakdown times share the same rule: required, defaulting to 0, and
            ' limited to 0 through 999 in whatever unit callers use.
            With setupTimeProperty
                .Name = "SetupTime"
                .ColumnName = "SETUP_TIME"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Setup Time"
                .Description = "This value property displays the time to set up the meeting room."
                .IsValueType = True
                .IsRequired = True
                ' A default of 0 lets a new item satisfy IsRequired without the caller setting
                ' this value.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            mobjSchema.Add(setupTimeProperty)

            'BreakdownTime
            Dim breakdownTimeProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With breakdownTimeProperty
                .Name = "BreakdownTime"
                .ColumnName = "BREAKDOWN_TIME"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Breakdown Time"
                .Description = "This value property displays the time to break down the meeting room."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            mobjSchema.Add(breakdownTimeProperty)

            'Cost
            Dim costProperty As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            ' Cost defaults to 0 and is bounded from 0 to 9999999999.99, which allows ten whole
            ' digits and two decimal places, so negative costs fall outside the range.
            With costProperty
                .Name = "Cost"
                .ColumnName = "COST"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Cost"
                .Description = "This value property displays the cost."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0D
                ' The D suffix makes the bound a Decimal literal, keeping the two decimal places
                ' exact instead of going through floating point.
                .MaxValue = 9999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRICE"
            End With
            mobjSchema.Add(costProperty)

            'AddedBy
            Dim addedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            ' Audit field for the creating user, required and stored upper-cased within 20
            ' characters, so "jsmith" is held as "JSMITH".
            With addedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            mobjSchema.Add(addedByProperty)

            'AddedOn
            Dim addedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
            ' The added-on date is not required, unlike AddedBy, so an item can pass the schema's
            ' required rules without it.
            With addedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            mobjSchema.Add(addedOnProperty)

            'ChangedBy
            Dim changedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            ' Modifier fields mirror the added ones but are optional, since a record that has
            ' never been changed has no modifier.
            With changedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            mobjSchema.Add(changedByProperty)

            'ChangedOn
            Dim changedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
            With changedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            mobjSchema.Add(changedOnProperty)

            'ConcurrencyId
            Dim concurrencyIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
            ' Optional number from 0 to 999999999999 mapped to CONCURRENCY_ID; the schema itself
            ' sets no rule that updates or compares it.
            With concurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            mobjSchema.Add(concurrencyIdProperty)

            '   |-- Comments
            Dim commentsProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            ' Free text up to 255 characters, optional, with no capitalization rule so the case
            ' entered is kept.
            With commentsProperty
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            mobjSchema.Add(commentsProperty)

            '   |-- Description
            Dim descriptionProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            ' Optional description limited to 100 characters, shorter than Comments.
            With descriptionProperty
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_SHORT"
            End With
            mobjSchema.Add(descriptionProperty)

            'ParentProductID
            Dim parentProductIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
            ' Parent product identifier is optional and, unlike ProductId, has no minimum or
            ' maximum set here.
            With parentProductIdProperty
                .Name = "ParentProductID"
                .ColumnName = "PARENT_PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parent Product ID"
                .Description = "This value property displays the parent product ID."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            mobjSchema.Add(parentProductIdProperty)

            'MeetingRoomScheduleDetailId, Key
            Dim meetingRoomScheduleDetailIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
            ' The only property given a KeyPosition, so the item's key is this single column; it
            ' is auto-numbered, required and read-only on update.
            With meetingRoomScheduleDetailIdProperty
                .Name = "MeetingRoomScheduleDetailId"
                .ColumnName = "MTG_ROOM_SCHEDULE_DETAIL_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Meeting Room Schedule Detail"
                .Description = "Meeting Room Schedule Detail ID"
                .IsValueType = True
                .IsAutoNumbered = True
                ' The number is generated before the row is written, so a new item can carry its
                ' identifier before saving, which the Fill overload above can later query by.
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            mobjSchema.Add(meetingRoomScheduleDetailIdProperty)

            'ConfigurationCode
            Dim configurationCodeProperty As CodePropertyInfo = New CodePropertyInfo()
            ' Configuration is a code value looked up through FacilityRoomConfigurationLookup; the
            ' valid codes depend on the facility and the chosen room, so those three values must
            ' be set first.
            With configurationCodeProperty
                .Name = "ConfigurationCode"
                .ColumnName = "CONFIGURATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(FacilityRoomConfigurationLookup)
                .Caption = "Configuration"
                .Description = "This code property displays the Configuration code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' Each parameter pairs a property name with its column; the three parameters pass
                ' the item's facility customer, sub-customer and room values into the lookup.
                .Parameters.Add(New CodeParameter("FacilityMasterCustomer", "FACILITY_MAST_CUST", True))
                .Parameters.Add(New CodeParameter("FacilitySubCustomer", "FACILITY_SUB_CUST", True))
                .Parameters.Add(New CodeParameter("FacilityRoomId", "FACILITY_ROOM_ID", True))
            End With
            mobjSchema.Add(configurationCodeProperty)

            'FacilityRoomId
            Dim facilityRoomIdProperty As CodePropertyInfo = New CodePropertyInfo()
            ' Room is itself a code value whose lookup takes only the facility customer and
            ' sub-customer, so the list of rooms narrows by facility before any configuration
            ' applies.
            With facilityRoomIdProperty
                .Name = "FacilityRoomId"
                .ColumnName = "FACILITY_ROOM_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(FacilityRoomLookup)
                .Caption = "Room Type"
                .Description = "This code property displays the Facility Room ID."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("FacilityMasterCustomer", "FACILITY_MAST_CUST", True))
                .Parameters.Add(New CodeParameter("FacilitySubCustomer", "FACILITY_SUB_CUST", True))
            End With
            mobjSchema.Add(facilityRoomIdProperty)

            'Room
            Dim roomProperty As ListPropertyInfo = New ListPropertyInfo()
            ' Related lookup of zero or one meeting facility room, matched on the facility
            ' customer, sub-customer and room values, which have the same property names on both
            ' sides.
            With roomProperty
                .Name = "Room"
                .Type = GetType(IMeetingFacilityRoom)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Room"
                .Description = "This list property displays the room."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingFacilityRooms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair maps a property of this item to a property of the target collection;
                ' the Fill flag lets the value travel to the target when it is filled, and True is
                ' passed to each pair alike.
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, ValuePropogationFlags.Fill))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, ValuePropogationFlags.Fill))
                .Relationship.Add(New RelationshipPair("FacilityRoomId", "FacilityRoomId", True, ValuePropogationFlags.Fill))
                .Relationship.RelationshipType = RelationshipTypeEnum.LookUp
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(roomProperty)

            'Product Info
            Dim productInfoProperty As ListPropertyInfo = New ListPropertyInfo()
            ' Related lookup of zero or one product, matched on ProductId alone, so a changed
            ' product identifier points this lookup at a different product.
            With productInfoProperty
                .Name = "ProductInfo"
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ProductInfo"
                .Description = "This list property displays information about the product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Fill))
                .Relationship.RelationshipType = RelationshipTypeEnum.LookUp
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(productInfoProperty)

            '-- build list property: FacilityInfo
            Dim facilityInfoProperty As ListPropertyInfo = New ListPropertyInfo()
            ' Facility details come from the customer collection; the names differ on each side,
            ' so FacilityMasterCustomer maps to MasterCustomerId and FacilitySubCustomer to
            ' SubCustomerId.
            With facilityInfoProperty
                .Name = "FacilityInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "FacilityInfo"
                .Description = "This list property displays infromation about the facility."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.Fill))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, ValuePropogationFlags.Fill))
                .Relationship.RelationshipType = RelationshipTypeEnum.LookUp
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(facilityInfoProperty)

            ' Capacity info
            Dim capacityInfoProperty As ListPropertyInfo = New ListPropertyInfo()
            ' Capacity lookup uses four values, adding ConfigurationCode to the room keys, so one
            ' room may have a different capacity for each configuration.
            With capacityInfoProperty
                .Name = "CapacityInfo"
                .Type = GetType(IMeetingRoomCapacity)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "CapacityInfo"
                .Description = "This list property displays information about the capacity of the room."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingRoomCapacities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, ValuePropogationFlags.Fill))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, ValuePropogationFlags.Fill))
                .Relationship.Add(New RelationshipPair("FacilityRoomId", "FacilityRoomId", True, ValuePropogationFlags.Fill))
                .Relationship.Add(New RelationshipPair("ConfigurationCode", "ConfigurationCode", True, ValuePropogationFlags.Fill))
                .Relationship.RelationshipType = RelationshipTypeEnum.LookUp
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(capacityInfoProperty)

            'Is Room Assignment valid
            Dim isRoomAssignmentValidProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            ' This and the following properties set no ColumnName, so they are carried on the item
            ' without a column in the table.
            With isRoomAssignmentValidProperty
                .Name = "IsRoomAssignmentValid"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Is Room Assignment Valid"
                .Description = "This transient property is TRUE if there are no conflicts with the room assignments."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(isRoomAssignmentValidProperty)

            'FacilityLabelName
            Dim facilityLabelNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With facilityLabelNameProperty
                .Name = "FacilityLabelName"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Facility Label Name"
                .Description = "This transient property displays the name of the facility."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(facilityLabelNameProperty)

            'RoomCapacity
            Dim roomCapacityProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
            ' Capacity is kept as a 64-bit value here, with no range set, separate from the
            ' CapacityInfo lookup above.
            With roomCapacityProperty
                .Name = "RoomCapacity"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Room Capacity"
                .Description = "This transient property displays the capacity for the selected meeting room."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(roomCapacityProperty)

            'CostInfo
            Dim costInfoProperty As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
            ' Holds a whole cost object rather than a single value, yet is flagged as a value type
            ' like the scalar properties.
            With costInfoProperty
                .Name = "CostInfo"
                .Type = GetType(IMeetingRoomCost)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CostInfo"
                .Description = "This transient property displays informatioin about the cost of the room."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(costInfoProperty)

            'ProductShortName
            Dim productShortNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With productShortNameProperty
                .Name = "ProductShortName"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Name"
                .Description = "This transient property displays the short name of the product."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(productShortNameProperty)

            'HashCode
            Dim hashCodeProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            ' Unmapped integer defaulting to 0, so new items start with 0 until it is set.
            With hashCodeProperty
                .Name = "HashCode"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Hash Code"
                .Description = "This transient property displays the hash code."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            mobjSchema.Add(hashCodeProperty)

            'StartTime
            Dim startTimeProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            ' Start and end times are stored as strings, apart from the DateTime start and end
            ' dates, and no format or length is set for them.
            With startTimeProperty
                .Name = "StartTime"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Start Time"
                .Description = "This transient property displays the start time of the meeting."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(startTimeProperty)

            'EndTime
            Dim endTimeProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With endTimeProperty
                .Name = "EndTime"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "End Time"
                .Description = "This transient property displays the end time of the meeting."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            mobjSchema.Add(endTimeProperty)

            ' The schema is registered only after every property has been added, so the collection
            ' never holds a partly built schema.
            Me.Schemas.Add(mobjSchema)

        End Sub
#End Region

#Region "PropertyDescriptors shared methods"
        ''' <summary>
        ''' Collects the property descriptors attributes for the related class.
        ''' </summary>
        ''' <returns>PropertyDescriptorCollection.</returns>
        ''' <remarks>This method is dynamically bound at runtime to provide information about the interface property types to the development environment.</remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared so designers and binding can read item properties without an instance; the
            ' item class is found again by reflection for that reason.
            Dim GetPropertyDescriptors As Reflection.MethodInfo

            ' Uses the same interface-to-class mapping as InitializeClass, so both paths agree on
            ' which class describes an item.
            Dim ClassType As Type = App.GetAPITypeForInterface(GetType(IMeetingRoomScheduleDetail))

            ' FlattenHierarchy lets the search find a public shared PropertyDescriptors method
            ' declared on a base class of the item class, not only on the class itself.
            GetPropertyDescriptors = ClassType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            ' When no such method exists, standard TypeDescriptor reflection over the class
            ' supplies the descriptors instead.
            If GetPropertyDescriptors Is Nothing Then

                Return System.ComponentModel.TypeDescriptor.GetProperties(ClassType)

            Else

                ' The method is shared and takes no arguments, so it is invoked with Nothing as
                ' the target and Nothing as the argument list, and its result is cast to the
                ' descriptor collection.
                Return CType(GetPropertyDescriptors.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If

        End Function

#End Region

    End Class ' MeetingRoomScheduleDetails


End Namespace ' CALNENIX.API.Generated.MeetingInfo
