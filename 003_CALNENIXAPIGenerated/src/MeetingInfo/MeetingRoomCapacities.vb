' Defines a typed collection of meeting room capacity records on top of the generic
' BusinessObjectCollection, and describes the table those records come from. InitializeClass names
' the collection and looks up the concrete list and item types for the two interfaces through App.
' InitializeSchema then builds the schema from _ListInterface, so it relies on InitializeClass
' having run first. The schema gives each column with its limits, a four-part key, three child
' lists and a reference to the owning customer. The typed members (Item, Fill, Add, AddNew,
' CreateNew, Remove) cast to and from IBusinessObject and pass the work to the base collection.
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below. The ListBindable and
    ''' Bindable attributes let designers and data-binding code treat the class as a bindable list.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Description("A collection of MeetingRoomCapacity objects.")>
    <System.ComponentModel.Bindable(True)>
    Public Class MeetingRoomCapacities
        Inherits BusinessObjectCollection
        Implements IMeetingRoomCapacities

        ''' <summary>
        ''' Every constructor does its work only in the base class, which owns all state.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' collection, which stores them.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection belongs to another business object: the base records the given
        ''' name and the parent object.
        ''' </summary>
        Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that the runtime serializer calls for a Serializable type.
        ''' All stored state is restored by the base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Only sets the default name when none was supplied, so a name given through the (Name,
        ''' ParentObject) constructor is kept.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "MeetingRoomCapacities"
            CALNENIXNamespace = Enumerations.NamespaceEnum.MeetingInfo

            ' The concrete list and item types are resolved at run time from the interfaces rather
            ' than named directly, so App decides which implementation backs
            ' IMeetingRoomCapacities and IMeetingRoomCapacity.
            _ListInterface = GetType(IMeetingRoomCapacities)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IMeetingRoomCapacity)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer to return the typed interface. An out-of-range index returns
        ''' Nothing instead of throwing, so with three items both index 3 and index -1 give Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingRoomCapacity Implements IMeetingRoomCapacities.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IMeetingRoomCapacity)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows matching one full composite key. The four filter names are the four
        ''' properties with KeyPosition 1 to 4 in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(FacilityMasterCustomer As String, FacilitySubCustomer As Integer, FacilityRoomId As String, ConfigurationCode As String) Implements IMeetingRoomCapacities.Fill
            ' Clears criteria left by earlier fills so that filters from separate calls do not
            ' pile up.
            Filter.Reset()
            Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
            ' The filter takes strings, so the sub-customer number is converted, for example 7
            ' becomes "7".
            Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
            Filter.Add("ConfigurationCode", ConfigurationCode)
            Filter.Add("FacilityRoomId", FacilityRoomId)
            ' The parameterless base Fill does the actual load, using the filter built above.
            Fill()
        End Sub

        ''' <summary>
        ''' The result is Count - 1 read after the base add, which is the new item's index when the
        ''' base appends at the end. With 4 items before the call, the result is 4.
        ''' </summary>
        Public Function Add(Item As IMeetingRoomCapacity) As Integer Implements IMeetingRoomCapacities.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Add = Count - 1
        End Function

        Public Function AddNew() As IMeetingRoomCapacity Implements IMeetingRoomCapacities.AddNew
            ' Only casts the object the base AddNew returns; creating it and adding it to the list
            ' are left to the base.
            AddNew = CType(MyBase.AddNew, IMeetingRoomCapacity)
        End Function

        ''' <summary>
        ''' Gets an object from BaseCreateNew and sets IsNewObjectFlag before returning it as the
        ''' item interface. This method does not add the object to the collection itself.
        ''' </summary>
        Public Function CreateNew() As IMeetingRoomCapacity Implements IMeetingRoomCapacities.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew
            obj.IsNewObjectFlag = True
            Return CType(obj, IMeetingRoomCapacity)
        End Function

        Public Overloads Sub Remove(Item As IMeetingRoomCapacity) Implements IMeetingRoomCapacities.Remove
            ' Casts to IBusinessObject so the base Remove overload is chosen rather than this
            ' typed one.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds a single schema for the MTG_ROOM_CAPACITY table, adds one property info per
        ''' property in a fixed order, and registers the schema at the end. Value properties that
        ''' have a ColumnName map to table columns, and list properties describe related
        ''' collections.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim addedByInfo As StringValuePropertyInfo
            Dim addedOnInfo As DateValuePropertyInfo
            Dim capacityInfo As IntegerValuePropertyInfo
            Dim changedByInfo As StringValuePropertyInfo
            Dim changedOnInfo As DateValuePropertyInfo
            Dim commentsInfo As StringValuePropertyInfo
            Dim concurrencyIdInfo As LongValuePropertyInfo
            Dim configurationCodeInfo As CodePropertyInfo
            Dim costsInfo As ListPropertyInfo
            Dim facilityInfoInfo As ListPropertyInfo
            Dim facilityLabelNameInfo As StringValuePropertyInfo
            Dim facilityMasterCustomerInfo As StringValuePropertyInfo
            Dim facilityRoomIdInfo As StringValuePropertyInfo
            Dim facilitySubCustomerInfo As IntegerValuePropertyInfo
            Dim schemaInfo As ISchema

            schemaInfo = New Schema
            ' The schema is keyed by the full name of the list interface, which InitializeClass
            ' must already have set.
            schemaInfo.Name = _ListInterface.FullName
            schemaInfo.ItemCaption = "Meeting Room Capacity"
            schemaInfo.TableName = "MTG_ROOM_CAPACITY"
            schemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' FacilityMasterCustomer is the first part of the composite key. It is required and
            ' read-only on update, so after an insert the key cannot be changed in place.
            facilityMasterCustomerInfo = New StringValuePropertyInfo
            Dim roomDetailsInfo As ListPropertyInfo
            Dim roomMastersInfo As ListPropertyInfo
            Dim sessionProductIdInfo As LongValuePropertyInfo
            With facilityMasterCustomerInfo
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Facility ID"
                .Description = "This value property displays the facility's customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' The maximum length comes from the runtime parameters rather than a constant.
                ' Values are upper-cased and padded on the left with the character '0', so shorter
                ' ids get leading zeros.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(facilityMasterCustomerInfo)

            ' Second key part: a required integer, read-only on update and limited to 0 through
            ' 999.
            facilitySubCustomerInfo = New IntegerValuePropertyInfo
            With facilitySubCustomerInfo
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the facility's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(facilitySubCustomerInfo)

            ' Capacity is required but defaults to 0, so a new record meets the 0 to 99999 range
            ' without being set.
            capacityInfo = New IntegerValuePropertyInfo
            With capacityInfo
                .Name = "Capacity"
                .ColumnName = "CAPACITY"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Capacity"
                .Description = "This value property displays the faciliy's capacity."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "numeric"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(capacityInfo)

            ' Comments is optional (IsRequired is not set) and holds up to 2000 characters.
            commentsInfo = New StringValuePropertyInfo
            With commentsInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "COMMENTS_LONG"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(commentsInfo)

            ' Audit fields follow. Of these, only AddedBy is marked required; it is upper-cased
            ' and at most 20 characters, and ChangedBy has the same limits.
            addedByInfo = New StringValuePropertyInfo
            With addedByInfo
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
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(addedByInfo)

            ' AddedOn and ChangedOn are dates mapped to ADDDATE and MODDATE with no required flag
            ' or range.
            addedOnInfo = New DateValuePropertyInfo
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(addedOnInfo)

            changedByInfo = New StringValuePropertyInfo
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(changedByInfo)

            changedOnInfo = New DateValuePropertyInfo
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(changedOnInfo)

            ' ConcurrencyId is a Long because its upper bound of 999999999999 is larger than the
            ' Integer range allows.
            concurrencyIdInfo = New LongValuePropertyInfo
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(concurrencyIdInfo)

            ' Third key part: the room id, required, read-only on update and limited to 24
            ' characters.
            facilityRoomIdInfo = New StringValuePropertyInfo
            With facilityRoomIdInfo
                .Name = "FacilityRoomId"
                .ColumnName = "FACILITY_ROOM_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Room Type"
                .Description = "This value property displays the facility room ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "varchar"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(facilityRoomIdInfo)

            ' Fourth key part. Its type is AppCode, and the two CodeParameters limit valid values
            ' to the ROOM_CONFIGURATION type of the MTG subsystem.
            configurationCodeInfo = New CodePropertyInfo
            With configurationCodeInfo
                .Name = "ConfigurationCode"
                .ColumnName = "CONFIGURATION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Configuration"
                .Description = "This code property displays the Configuratioin code."
                .KeyPosition = 4
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
                .Parameters.Add(New CodeParameter("Type", "ROOM_CONFIGURATION", False))
            End With
            CType(schemaInfo, IPropertyInfoList).Add(configurationCodeInfo)

            ' Costs is a one-to-many child list. Each RelationshipPair maps a parent property to
            ' the child property of the same name, with the ToChildOnInsert flag on all four key
            ' fields.
            costsInfo = New ListPropertyInfo
            With costsInfo
                .Name = "Costs"
                .Type = GetType(IMeetingRoomCosts)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = String.Empty
                .Description = "This list property displays the different costs."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IMeetingRoomCosts)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    ' The four pairs copy the whole composite key, so a child cost row is linked
                    ' through all of FacilityMasterCustomer, FacilitySubCustomer, FacilityRoomId
                    ' and ConfigurationCode.
                    .Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("FacilityRoomId", "FacilityRoomId", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("ConfigurationCode", "ConfigurationCode", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                End With
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            CType(schemaInfo, IPropertyInfoList).Add(costsInfo)

            ' RoomMasters uses the same four key pairs and flags as Costs; only the order of the
            ' pairs differs.
            roomMastersInfo = New ListPropertyInfo
            With roomMastersInfo
                .Name = "RoomMasters"
                .Type = GetType(IMeetingRoomScheduleMasters)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Room Masters"
                .Description = "This list property displays the room masters."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IMeetingRoomScheduleMasters)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("ConfigurationCode", "ConfigurationCode", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("FacilityRoomId", "FacilityRoomId", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                End With
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            CType(schemaInfo, IPropertyInfoList).Add(roomMastersInfo)

            ' RoomDetails repeats the RoomMasters relationship against the schedule detail
            ' collection.
            roomDetailsInfo = New ListPropertyInfo
            With roomDetailsInfo
                .Name = "RoomDetails"
                .Type = GetType(IMeetingRoomScheduleDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Room Details"
                .Description = "This list property displays the room details."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IMeetingRoomScheduleDetails)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("ConfigurationCode", "ConfigurationCode", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .Add(New RelationshipPair("FacilityRoomId", "FacilityRoomId", True, Enumerations.ValuePropogationFlags.ToChildOnInsert))
                    .RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                End With
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            CType(schemaInfo, IPropertyInfoList).Add(roomDetailsInfo)

            ' FacilityInfo points to one customer rather than to children: ManyReferencingOne with
            ' MaxOccurs 1. The property type is the single ICustomer while the target collection
            ' is ICustomers.
            facilityInfoInfo = New ListPropertyInfo
            With facilityInfoInfo
                .Name = "FacilityInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Facility Info"
                .Description = "This list property displays information about the facility."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    ' Only the two customer key parts join here, and they are renamed:
                    ' FacilityMasterCustomer matches MasterCustomerId and FacilitySubCustomer
                    ' matches SubCustomerId. ValuePropogationFlags.None means no values are pushed
                    ' to the customer.
                    .Add(New RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
                    .Add(New RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
                    .RelationshipType = Enumerations.RelationshipTypeEnum.ManyReferencingOne
                End With
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            CType(schemaInfo, IPropertyInfoList).Add(facilityInfoInfo)

            ' SessionProductId and FacilityLabelName are set up without a ColumnName, unlike every
            ' column property above, and their descriptions call them transient.
            sessionProductIdInfo = New LongValuePropertyInfo
            With sessionProductIdInfo
                .Name = "SessionProductId"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "SessionProductId"
                .Description = "This transient property displays the session producrt ID."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            CType(schemaInfo, IPropertyInfoList).Add(sessionProductIdInfo)

            facilityLabelNameInfo = New StringValuePropertyInfo
            With facilityLabelNameInfo
                .Name = "FacilityLabelName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "FacilityLabelName"
                .Description = "This transient property displays the facility's name."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                ' The default value is the literal text "FacilityLabelName", which a new item
                ' shows until a real name is assigned.
                .DefaultValue = "FacilityLabelName"
            End With
            CType(schemaInfo, IPropertyInfoList).Add(facilityLabelNameInfo)

            ' Adding the finished schema to Schemas is the last step, after all properties are in
            ' place.
            Schemas.Add(schemaInfo)

        End Sub

#If Not Silverlight Then
        ''' <summary>
        ''' Gives data-binding code the property descriptors of the concrete item type. It prefers a
        ''' public static PropertyDescriptors method on that type, including one inherited from a
        ''' base class because of FlattenHierarchy, and falls back to TypeDescriptor.GetProperties
        ''' when no such method exists.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As Type
            Dim method As System.Reflection.MethodInfo

            objType = App.GetAPITypeForInterface(GetType(IMeetingRoomCapacity))
            method = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' The method is static, so it is invoked with no target and no arguments, and its
                ' result is cast to a PropertyDescriptorCollection.
                Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End If

    End Class

End Namespace
