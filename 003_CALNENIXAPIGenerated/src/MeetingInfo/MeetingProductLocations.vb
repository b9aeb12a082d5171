' Defines a bindable, serializable collection of meeting product location items stored in the
' MTG_PRODUCT_LOCATION table, building on BusinessObjectCollection. InitializeClass resolves the
' concrete list and item types from their interfaces. InitializeSchema then reads the list
' interface that InitializeClass stored and describes the columns, keys, transient values and
' related collections. Fill loads rows by putting the three key values into the shared Filter
' before calling the base Fill. Items are added, created or removed through typed wrappers over
' the base collection. PropertyDescriptors gives binding code the item's property descriptors
' without needing an instance.
Imports System.ComponentModel
Imports System.Security.Permissions
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Enumerations


Namespace MeetingInfo

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A collection of MeetingProductLocation objects.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    <System.Serializable(), _
    Bindable(True), _
    Description("A collection of MeetingProductLocation objects."), _
    ListBindable(True)> _
    Public Class MeetingProductLocations
        Inherits BusinessObjectCollection
        Implements IMeetingProductLocations

#Region "Constructors - generated"

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a new instance of the MeetingProductLocations class.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' constructor; this class adds no state of its own.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' A non-empty Name reaching the base survives InitializeClass, which only fills in a
        ''' default when Name is empty; ParentObject is handed on unchanged.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Deserialization constructor used with the Serializable attribute; it lets the base
        ''' restore its state from the serialized info.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "InitializeClass, InitializeSchema, Factory - generated"

        ''' <summary>
        ''' Sets up the metadata that the rest of the class reads, so it has to run before
        ''' InitializeSchema, which builds the schema name from _ListInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only supplies the default name when none was given, so a name passed through the
            ' (Name, ParentObject) constructor is not overwritten.
            If Me.Name.Length = 0 Then
                Me.Name = "MeetingProductLocations"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MeetingInfo
            Me._ListInterface = GetType(IMeetingProductLocations)
            ' The concrete list and item types are looked up from their interfaces through App
            ' rather than fixed here, so whichever type App maps to each interface is the one
            ' used.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IMeetingProductLocation)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region "IMeetingProductLocations - Collection Interface - generated"

        ''' <summary>
        ''' Typed default indexer over the base items. An index outside the range returns Nothing
        ''' instead of raising an error: with 3 items, indexes 0 to 2 return items, while -1 or 3
        ''' return Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingProductLocation Implements IMeetingProductLocations.Item
            Get
                ' Both bounds are tested, and the base indexer is only reached when 0 <= nIndex <
                ' Items.Count.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return MyBase.Item(nIndex)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one product at one facility customer by filtering on the three
        ''' columns that the schema marks as key positions 1 to 3.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) Implements IMeetingProductLocations.Fill
            ' Resets the shared Filter first so that only these three criteria are in place when
            ' the base Fill runs.
            Me.Filter.Reset()
            ' Filter values are passed as strings, so the numeric IDs are converted: ProductId
            ' 12345 becomes "12345", and SubCustomerId 0 becomes "0".
            Me.Filter.Add("ProductId", CStr(ProductId))
            Me.Filter.Add("MasterCustomerId", MasterCustomerId)
            Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
            ' Calls the parameterless Fill, which runs with the Filter prepared above.
            Me.Fill()
        End Sub


        ''' <summary>
        ''' Adds through the base collection and returns the new item's index, taken as the position
        ''' of the last item.
        ''' </summary>
        Public Function Add(ByVal Item As IMeetingProductLocation) As Integer Implements IMeetingProductLocations.Add
            MyBase.Add(Item)
            ' The index is derived from Count after the add: in an empty collection, Count becomes
            ' 1 and the result is 0. The result is only correct if the base Add appends at the
            ' end.
            Add = Me.Count - 1
        End Function


        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Adds a new object to the collection.
        ''' </summary>
        ''' <returns>The new object.</returns>
        ''' <remarks>
        ''' </remarks>
        Public Function AddNew() As IMeetingProductLocation Implements IMeetingProductLocations.AddNew
            ' Delegates to the base AddNew and returns its object typed as the item interface.
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Creates a new business object collection or business object and adds to the BindingList, but doesn't
        ''' set default values on the new object.  This method is called by the .Add() and directly by test scripts
        ''' to create objects without waiting for a seperate Init() call
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateNew() As IMeetingProductLocation Implements IMeetingProductLocations.CreateNew
            ' Creates the item through BaseCreateNew without the default-value initialization that
            ' AddNew may apply; see the summary above.
            Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
            ' Marks the object as new so that later processing treats it as a record not yet
            ' stored.
            NewObject.IsNewObjectFlag = True
            Return NewObject
        End Function


        ''' <summary>
        ''' Shadows hides the base Remove from callers of this type, so only items typed as
        ''' IMeetingProductLocation can be passed; the work is still done by the base.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IMeetingProductLocation) Implements IMeetingProductLocations.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Throws on every call at this level, as do ClearAllSchedules and HaveSchedulesExist
        ''' below. Because all three are Overridable, a working version comes only from an override
        ''' in a derived type.
        ''' </summary>
        Public Overridable Function DeleteLocation(ByVal ProductId As Long, ByVal FacilityCustomerId As String, ByVal FacilitySubCustomerId As Integer) As Boolean Implements IMeetingProductLocations.DeleteLocation
            Throw New NotImplementedException(" DeleteLocation is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ClearAllSchedules(ByVal ProductId As Long) As Boolean Implements IMeetingProductLocations.ClearAllSchedules
            Throw New NotImplementedException(" ClearAllSchedules is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function HaveSchedulesExist(ByVal ProductId As Long) As Boolean Implements IMeetingProductLocations.HaveSchedulesExist
            Throw New NotImplementedException(" HaveSchedulesExist is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#Region "Schema -generated"
        ''' <summary>
        ''' Builds the single schema for this collection: value properties mapped to columns,
        ''' transient values with no column, and list properties that link to other collections
        ''' through property pairs.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema
            ' The schema is named after the list interface's full name, so it depends on
            ' _ListInterface having been set by InitializeClass.
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Meeting Product Location"
            ' Describes a table, not a view or procedure, through DatabaseObjectType on the next
            ' line.
            Schema.TableName = "MTG_PRODUCT_LOCATION"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            Dim pi As IValuePropertyInfo
            ' Each property reuses the pi variable but gets a new info object before it is added,
            ' so the objects added to the schema stay distinct.
            pi = New LongValuePropertyInfo()
            With pi
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' Key columns are declared read-only on update: once a row exists, its product,
                ' customer and sub-customer cannot be changed through an update.
                .IsReadOnly.OnUpdate = True
                ' KeyPosition 1 to 3 on ProductId, MasterCustomerId and SubCustomerId forms the
                ' composite key. These are the same three values that Fill filters on.
                .KeyPosition = 1
                CType(pi, LongValuePropertyInfo).MinValue = 0
                ' The range 0 to 999999999999 allows IDs of up to twelve digits.
                CType(pi, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pi)
            pi = New StringValuePropertyInfo()
            With pi
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Facility ID"
                .Description = "This value property displays the facility's customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                ' The maximum length comes from the runtime parameter CustomerIDLength, not from a
                ' fixed value, so it follows the installation's configured customer ID length.
                CType(pi, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                CType(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                ' Declares uppercase, left padding with "0" and an empty prefix. If the configured
                ' length were 8, input "ab12" would be described as "0000AB12".
                CType(pi, StringValuePropertyInfo).PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                CType(pi, StringValuePropertyInfo).PaddingCharacter = "0"c
                CType(pi, StringValuePropertyInfo).PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)
            pi = New IntegerValuePropertyInfo()
            With pi
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the facility's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                CType(pi, IntegerValuePropertyInfo).MinValue = 0
                ' A sub-customer ID is limited to 0 through 999, which is three digits at most.
                CType(pi, IntegerValuePropertyInfo).MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(pi)
            pi = New StringValuePropertyInfo()
            With pi
                ' AddedBy is required and capped at 20 uppercase characters. ChangedBy below has
                ' the same limits but is not required, because a new record has no modifier.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                CType(pi, StringValuePropertyInfo).MaxLength = 20
                CType(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)
            ' Neither audit date is marked required, unlike AddedBy.
            pi = New DateValuePropertyInfo()
            With pi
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
            Schema.Add(pi)
            pi = New StringValuePropertyInfo()
            With pi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                CType(pi, StringValuePropertyInfo).MaxLength = 20
                CType(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)
            pi = New DateValuePropertyInfo()
            With pi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)
            ' The concurrency value uses the same twelve-digit range as ProductId and is not part
            ' of the key.
            pi = New LongValuePropertyInfo
            With pi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                CType(pi, LongValuePropertyInfo).MinValue = 0
                CType(pi, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(pi)
            pi = New BooleanValuePropertyInfo
            With pi
                .Name = "PrimaryLocationFlag"
                .ColumnName = "PRIMARY_LOCATION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Location"
                .Description = "This value property allows for the setting of the Primary Location flag."
                .IsValueType = True
                ' Defaults to False, so a location is not primary unless it is set.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)
            pi = New StringValuePropertyInfo
            With pi
                .Name = "Location"
                .ColumnName = "LOCATION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Location"
                .Description = "This value property displays the location."
                .IsValueType = True
                ' Location text is limited to 24 characters and has no capitalization or padding
                ' rule, unlike the ID columns.
                CType(pi, StringValuePropertyInfo).MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' The list properties that follow have no ColumnName. Each one links to another
            ' collection through RelationshipPair entries that map a property on this item to a
            ' property on the target.
            Dim lpi As IListPropertyInfo
            lpi = New ListPropertyInfo()
            With lpi
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Customer"
                .Description = "This list property displays the customer."
                .IsValueType = False
                ' The single related customer is found by matching MasterCustomerId and
                ' SubCustomerId; MinOccurs 0 and MaxOccurs 1 allow no match.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(lpi)
            lpi = New ListPropertyInfo()
            With lpi
                .Name = "ProductInfo"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "ProductInfo"
                .Description = "This list property displays information about the product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(lpi)

            lpi = New ListPropertyInfo()
            With lpi
                ' Links to other rows of this same collection that share the ProductId, for
                ' example the other locations of the same product.
                .Name = "MeetingProductLocations"
                .Type = GetType(IMeetingProductLocations)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "MeetingProductLocations"
                .Description = "This list property displays the locations for the meeting product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingProductLocations)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(lpi)
            lpi = New ListPropertyInfo()
            With lpi
                ' Schedule masters are matched on all three key values. The facility's customer
                ' IDs map to FacilityMasterCustomer and FacilitySubCustomer on the target.
                .Name = "RoomScheduleMasters"
                .Type = GetType(IMeetingRoomScheduleMasters)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Room Schedule Masters"
                .Description = "This list property displays the room schedule masters."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingRoomScheduleMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "FacilityMasterCustomer", True))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "FacilitySubCustomer", True))
                ' AutoDelete is set here and on RoomScheduleDetails, but not on Rooms or
                ' FacilityScheduleMasters, so only the product-specific schedules are marked for
                ' deletion with the location.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMultiple
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(lpi)

            lpi = New ListPropertyInfo()
            With lpi
                .Name = "Rooms"
                ' Rooms are matched on the facility customer alone, with no ProductId, so every
                ' room of the facility is included whatever the product.
                .Type = GetType(IMeetingFacilityRooms)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Rooms"
                .Description = "This list property displays the different rooms available."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingFacilityRooms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' These pairs use the four-argument form with ValuePropogationFlags.None, unlike
                ' the three-argument pairs used elsewhere in this schema.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMultiple
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(lpi)

            lpi = New ListPropertyInfo()
            With lpi
                ' Uses the same target type as RoomScheduleMasters but leaves out the ProductId
                ' pair, so it covers schedules for every product at the facility, and it has no
                ' AutoDelete.
                .Name = "FacilityScheduleMasters"
                .Type = GetType(IMeetingRoomScheduleMasters)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "All Room Schedule Masters for the Facility"
                .Description = "This list property displays the facility schedule masters."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingRoomScheduleMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "FacilityMasterCustomer", True))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "FacilitySubCustomer", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMultiple
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(lpi)

            lpi = New ListPropertyInfo
            With lpi
                ' Details are matched on the same three pairs as RoomScheduleMasters and are also
                ' marked AutoDelete.
                .Name = "RoomScheduleDetails"
                .Type = GetType(IMeetingRoomScheduleDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Room Schedule Details"
                .Description = "This list property displayes the room schedule details."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingRoomScheduleDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "FacilityMasterCustomer", True))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "FacilitySubCustomer", True))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMultiple
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(lpi)

            ' From here on, the value properties have no ColumnName, so they are not mapped to
            ' table columns and only carry values on the object.
            pi = New StringValuePropertyInfo()
            With pi
                .Name = "FacilityLabelName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Facility Label Name"
                .Description = "This transient property displays the label name of the selected facility customer."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(pi)
            pi = New StringValuePropertyInfo()
            With pi
                .Name = "FacilityLastName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Facility Last Name"
                .Description = "This transient property displays the facility's last name."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(pi)
            pi = New LongValuePropertyInfo
            With pi
                .Name = "SessionProductId"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Product Id"
                .Description = "This transient property displays the session's product ID."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(pi)
            ' Holds a schedule master collection as a plain object value, with no Relationship, so
            ' it is not tied to this item's keys the way the list properties are.
            pi = New ObjectValuePropertyInfo
            With pi
                .Name = "AllScheduleMasters"
                .Type = GetType(IMeetingRoomScheduleMasters)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "All Schedule Masters"
                .Description = "This transient property displays the schedule masters for meeting and all sub products."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(pi)
            pi = New ObjectValuePropertyInfo
            With pi
                .Name = "SessionProductScheduleMasters"
                .Type = GetType(IMeetingRoomScheduleMasters)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Session Product Schedule Masters"
                .Description = "This transient property displays the schedule masters for the meeting or session."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(pi)
            pi = New IntegerValuePropertyInfo
            With pi
                .Name = "HashCode"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Hash Code"
                .Description = "This transient property displays the hash code."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The hash code defaults to 0 until something assigns it.
                .DefaultValue = 0
            End With
            Schema.Add(pi)

            ' The schema is registered only after every property has been added to it.
            Me.Schemas.Add(Schema)
        End Sub


#End Region

#Region "PropertyDescriptors generated"

        ''' <summary>
        ''' Shared, so binding code can get item property descriptors without creating a collection
        ''' or an item.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Resolves the concrete item type through App, the same way InitializeClass resolves
            ' _ItemType.
            Dim APIType As Type = App.GetAPITypeForInterface(GetType(IMeetingProductLocation))
            ' Looks for a public static PropertyDescriptors method, including one inherited from a
            ' base class because of FlattenHierarchy.
            Dim Info As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, falls back to the standard TypeDescriptor
            ' reflection over the item type's properties.
            If (Info Is Nothing) Then
                PropertyDescriptors = TypeDescriptor.GetProperties(APIType)
            Else
                ' Invoked with no target and no arguments, which fits a static method without
                ' parameters; its result is returned as the descriptor collection.
                PropertyDescriptors = Info.Invoke(Nothing, Nothing)
            End If
        End Function
#End Region

    End Class
End Namespace
