' Defines a bindable, serializable collection of customer emergency-contact records mapped to the
' CUS_COMM_EMERGENCY_CONTACT table. InitializeClass names the class and resolves the concrete list
' and item types from their interfaces through App. InitializeSchema then builds one Schema
' describing every column, key, limit, code lookup and customer link, and registers it in Schemas.
' The schema's Name is read from _ListInterface, so it only comes out right once InitializeClass
' has assigned that field. The typed members (Item, Add, AddNew, CreateNew, Remove, Fill) forward
' to the base collection and cast results to the item interface, and Fill(Long) rebuilds the base
' Filter before fetching.
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.Reflection.MethodBase
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace CustomerInfo

    ''' <summary>
    ''' Serializable goes with the SerializationInfo constructor below, and ListBindable and
    ''' Bindable from System.ComponentModel let data-binding designers treat this type as a bindable
    ''' list.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    <Description("A collection of Customer Communication Emergency Contact objects")> _
    Public Class CustomerCommunicationEmergencyContacts

        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts
       
#Region "Declarations"
        ''' <summary>
        ''' Friend backing field for IsRecordsExist, so code in the same assembly can set it without
        ''' going through the overridable property; it starts as False.
        ''' </summary>
        Friend _IsRecordsExist As Boolean

#End Region

#Region "Base Class Methods"
#Region "Constructors, clone and initialize class"
        ''' <summary>
        ''' Adds no state of its own; all initialization is left to the base collection.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organization and organization-unit identifiers are passed straight to the base
        ''' collection unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes the given name and parent to the base; InitializeClass only writes the default
        ''' class name when Name is still empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The runtime calls this signature when deserializing an ISerializable type, so it must
        ''' remain even though it only forwards to the base.
        ''' </summary>
        Public Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, _
                        ByVal Context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(Info, Context)
        End Sub


        ''' <summary>
        ''' This function sets the class info for the current class
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeClass()
            'Set the name of this class.
            If Name.Length = 0 Then
                ' The default is applied only when Name has length zero, so any name already
                ' present is left untouched.
                Name = "CustomerCommunicationEmergencyContacts"
            End If

            'Set the default class properties
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            ' The list interface is stored first because InitializeSchema uses its FullName as the
            ' schema name.
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
            ' The concrete list type is looked up from the interface through App rather than fixed
            ' to this class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface set here is the type that Item, AddNew and CreateNew cast their
            ' results to.
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContact)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#End Region

#Region "List object methods"

        ''' <summary>
        ''' Returns Nothing instead of throwing when the index is out of range; with three items,
        ''' indexes 0 to 2 return elements, while -1 or 3 return Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerCommunicationEmergencyContact Implements ICustomerCommunicationEmergencyContacts.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast throws InvalidCastException if a stored element does not
                    ' implement the item interface.
                    Return DirectCast(MyBase.Item(nIndex), ICustomerCommunicationEmergencyContact)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows whose key column matches the given identifier, replacing any criteria set
        ''' earlier on Filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerCommunicationEmergencyContactId As Long)

            ' Without this reset, earlier filter entries would combine with the key and could
            ' narrow or break the fetch.
            Filter.Reset()

            ' The filter name matches the key property defined in InitializeSchema, and the Long
            ' is passed as text, so 42 becomes "42".
            Filter.Add("CustomerCommunicationEmergencyContactId", CStr(CustomerCommunicationEmergencyContactId))

            ' The parameterless base Fill runs with the filter that was just built.
            Fill()

        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base add, which is the new item's index when the base
        ''' appends; growing from two items to three returns 2.
        ''' </summary>
        Overloads Function Add(ByVal Item As ICustomerCommunicationEmergencyContact) As Integer
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Typed wrapper over the base AddNew; the cast throws if the base produces an object that
        ''' does not implement the item interface.
        ''' </summary>
        Overloads Function AddNew() As ICustomerCommunicationEmergencyContact
            Return DirectCast(MyBase.AddNew, ICustomerCommunicationEmergencyContact)
        End Function

        ''' <summary>
        ''' Differs from AddNew in that it builds the object through BaseCreateNew and sets
        ''' IsNewObjectFlag before returning it.
        ''' </summary>
        Overloads Function CreateNew() As ICustomerCommunicationEmergencyContact
            Dim bo As IBusinessObject = BaseCreateNew()
            ' The flag is set on the object before the cast, so callers always receive an object
            ' already marked as new.
            bo.IsNewObjectFlag = True
            Return DirectCast(bo, ICustomerCommunicationEmergencyContact)
        End Function

        ''' <summary>
        ''' Typed overload that hands the item to the base Remove unchanged.
        ''' </summary>
        Overloads Sub Remove(ByVal Item As ICustomerCommunicationEmergencyContact)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' This flag will be set when a call is made to the data access layer's fill method when this object 
        ''' is passed in. The da layer will set this flag to true if records exist in the database that match its
        ''' filter values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsRecordsExist() As Boolean Implements ICustomerCommunicationEmergencyContacts.IsRecordsExist
            Get
                Return _IsRecordsExist
            End Get
            Set(ByVal Value As Boolean)
                _IsRecordsExist = Value
            End Set
        End Property

#End Region

#Region "Schema Definitions"

        ''' <summary>
        ''' This is a procedure within which we define the interface schema for this class and
        ''' add the schema object to SchemaList.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeSchema()
            ' pi holds the code, list and boolean property descriptions, and piValue holds the
            ' value-property descriptions that need value-specific members.
            Dim pi As PropertyInfo
            Dim piValue As ValuePropertyInfo 'used for value type properties
            ' Each property below is appended to this schema in order, and the schema is
            ' registered in Schemas only at the end.
            Dim s As ISchema = New Schema
            'MAke sure this schema corresponds to the _ListInterface
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Customer Communication Emergency Contact"
            ' Binds the item type to this table; each ColumnName below names a column in it.
            s.TableName = "CUS_COMM_EMERGENCY_CONTACT"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'Initialize class properties
            '----------------------------------------------------
            piValue = New LongValuePropertyInfo
            ' The record key is auto-numbered, required, read-only on update and in key position
            ' 1, with a range of 0 to 999999999999.
            With DirectCast(piValue, LongValuePropertyInfo)
                .Name = "CustomerCommunicationEmergencyContactId"
                .ColumnName = "CUS_COMMUNICATION_EMERGENCY_CONTACT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Communication Emergency Contact Id"
                .Description = "This value property displays the Customer Communication Emergency Contact ID."
                .IsValueType = True
                DirectCast(piValue, ValuePropertyInfo).IsAutoNumbered = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                DirectCast(piValue, ValuePropertyInfo).KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            ' Each s.Add appends to the schema; the marked block below asks that new properties go
            ' after the generated audit fields.
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New StringValuePropertyInfo
            ' piValue is typed as ValuePropertyInfo, so string-only members such as MaxLength need
            ' a DirectCast inside this With block.
            With piValue
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "This value property displays the master customer ID of the customer for which emergency contact information is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' The maximum length comes from the runtime parameter CustomerIDLength rather than
                ' a fixed number, so it follows that configuration.
                DirectCast(piValue, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                DirectCast(piValue, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Capitalize
                ' Master customer IDs are set to pad on the left with the character "0" and an
                ' empty prefix, alongside upper-casing.
                DirectCast(piValue, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
                DirectCast(piValue, StringValuePropertyInfo).PaddingCharacter = "0"c
                DirectCast(piValue, StringValuePropertyInfo).PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New IntegerValuePropertyInfo
            ' SubCustomerId defaults to 0, accepts 0 to 999 and is read-only on update; with
            ' MasterCustomerId it forms the pair used to link to the customer below.
            With DirectCast(piValue, IntegerValuePropertyInfo)
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the sub customer ID of the customer for which emergency contact information is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New IntegerValuePropertyInfo
            ' Priority is required and limited to 0 to 999 but, unlike the identifiers, has no
            ' default and can be changed on update.
            With DirectCast(piValue, IntegerValuePropertyInfo)
                'REF **** If a property is being displayed on a view, caption and description SHOULD be provided.
                .Name = "Priority"
                .ColumnName = "PRIORITY"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Priority"
                .Description = "This value property displays the priority in which the emergency contacts are to be displayed."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New StringValuePropertyInfo
            ' The phone number is required and allows up to 100 characters, under the TypeRef
            ' "varchar".
            With piValue
                'REF **** If a property is being displayed on a view, caption and description SHOULD be provided.
                .Name = "PhoneNumber"
                .ColumnName = "PHONE_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Contact Number"
                .Description = "This value property displays the phone number of the emergency contact."
                .IsValueType = True
                .IsRequired = True
                DirectCast(piValue, StringValuePropertyInfo).MaxLength = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New StringValuePropertyInfo
            ' The contact name is required and limited to 80 characters.
            With piValue
                .Name = "EmergencyContactName"
                .ColumnName = "EMERGENCY_CONTACT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Contact Name"
                .Description = "This value property displays the name of the emergency contact."
                .IsValueType = True
                .IsRequired = True
                DirectCast(piValue, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New StringValuePropertyInfo
            ' The relationship text is required and limited to 50 characters.
            With piValue
                .Name = "EmergencyContactRelationship"
                .ColumnName = "EMERGENCY_CONTACT_RELATIONSHIP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Relationship"
                .Description = "This value property displays the relationship between the customer and the emergency contact."
                .IsValueType = True
                .IsRequired = True
                DirectCast(piValue, StringValuePropertyInfo).MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New StringValuePropertyInfo
            ' Comments is the only contact-detail string not marked required, so it may be left
            ' empty; it is limited to 100 characters.
            With piValue
                'REF **** If a property is being displayed on a view, caption and description SHOULD be provided.
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "This value property displays any additional comments."
                .IsValueType = True
                DirectCast(piValue, StringValuePropertyInfo).MaxLength = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_SHORT"
            End With
            s.Add(piValue)

            '**************************************************************
            'IMPORTANT - DO NOT MODIFY THE FOLLOWING PROPERTIES AND LOGIC.
            'ANY ADDITIONAL PROPERTIES MUST BE ADDED AFTER THESE PROPERTIES
            'THAT ARE AUTO GENERATED

            piValue = New StringValuePropertyInfo
            ' AddedBy is required, upper-cased and limited to 20 characters.
            With piValue
                'REF **** If a property is being displayed on a view, caption and description SHOULD be provided.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                DirectCast(piValue, StringValuePropertyInfo).MaxLength = 20
                DirectCast(piValue, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Capitalize
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New DateValuePropertyInfo
            ' AddedOn is required and defaults to today's date.
            With piValue
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is read when InitializeSchema runs, so if this schema is kept in
                ' Schemas past midnight the default stays at the earlier day.
                DirectCast(piValue, DateValuePropertyInfo).DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(piValue)

            '-----------------------------------------------
            piValue = New StringValuePropertyInfo
            ' Unlike AddedBy, ChangedBy is not marked required; it keeps the same 20-character
            ' limit and upper-casing.
            With piValue
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                DirectCast(piValue, StringValuePropertyInfo).MaxLength = 20
                DirectCast(piValue, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Capitalize
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            s.Add(piValue)
            '-----------------------------------------------
            piValue = New DateValuePropertyInfo
            ' ChangedOn has neither a default nor a required flag, so it may stay unset.
            With piValue
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(piValue)

            ' ConcurrencyId is required, defaults to 0 and allows negative values, covering
            ' -999999999999 to 999999999999.
            piValue = New LongValuePropertyInfo
            With DirectCast(piValue, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(piValue)
            '**************************************************************

            pi = New CodePropertyInfo
            ' The phone type is a code property of type AppCode, looked up with the parameters
            ' Type = "PHONE_TYPE" and Subsystem = "CUS".
            With CType(pi, CodePropertyInfo)
                'REF **** If a property is being displayed on a view, caption and description SHOULD be provided.
                .Name = "PhoneTypeCode"
                .ColumnName = "PHONE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Phone Type"
                .Description = "This code property displays the phone type code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "PHONE_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            s.Add(pi)
            '************************************
            pi = New ListPropertyInfo
            ' Links each contact to at most one customer (MinOccurs 0, MaxOccurs 1) in the
            ' ICustomers collection as a reference relationship.
            With DirectCast(pi, ListPropertyInfo)
                .Name = "CustomerInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "CustomerInfo"
                .Description = "This list property displays information about the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The two pairs join on MasterCustomerId and SubCustomerId, each flagged
                ' CopyFromParentAtFetch; both must match for the customer to be found.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyFromParentAtFetch))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyFromParentAtFetch))
                .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(pi)
            '************************************
            'This property has no value.  Its used to prevent the infinite
            'recursion of numbers that occurs when the object graph is 
            'traversed and the numbers are assigned.
            '*************************************
            pi = New BooleanValuePropertyInfo
            ' Unlike every other value property here, PreventRecursion is given no ColumnName, so
            ' it names no column in the table.
            With pi
                .Name = "PreventRecursion"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "PreventRecursion"
                .Description = "This transient property prevents the recursion of numbers."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(pi)
            '************************************

            'Add this schema object to Schemas so that this class can use it later.
            Schemas.Add(s)

        End Sub

        ''' <summary>
        ''' Shared so that binding code can get the item's property descriptors without creating an
        ''' instance of this collection.
        ''' </summary>
        Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Resolves the concrete item type through App, so descriptors describe the registered
            ' implementation rather than the interface.
            Dim ItemType As Type = App.GetAPITypeForInterface(GetType(ICustomerCommunicationEmergencyContact))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
            ' be found; more than one overload with that name would make GetMethod throw
            ' AmbiguousMatchException.
            Dim MI As Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                                                                 System.Reflection.BindingFlags.Public Or _
                                                                  System.Reflection.BindingFlags.FlattenHierarchy)
            If MI Is Nothing Then
                ' Without such a method, standard TypeDescriptor reflection over the item type
                ' supplies the descriptors.
                Return TypeDescriptor.GetProperties(ItemType)
            End If

            ' Invoked with no instance and no arguments, as a static method; the DirectCast throws
            ' if the method returns some other type.
            Return DirectCast(MI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

        End Function
#End Region

    End Class

End Namespace
