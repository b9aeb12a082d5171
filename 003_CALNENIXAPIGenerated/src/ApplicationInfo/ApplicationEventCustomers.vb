' Holds application event customer records and maps them to the APP_EVENT_CUSTOMER table.
' InitializeClass resolves the list and item types from their interfaces through
' App.GetAPITypeForInterface, and InitializeSchema describes every column, the six-part key and
' the link to customer information. The keyed Fill overload rebuilds the shared Filter and then
' runs the parameterless Fill. Add, AddNew, CreateNew and Remove pass calls to the untyped base
' members and cast the results to the item interface. PropertyDescriptors finds the resolved item
' type's own static descriptor method by reflection, so binding sees the item's columns rather
' than the collection's.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

#Region " ApplicationEventCustomers "

Namespace ApplicationInfo
''' <summary>
''' ListBindable and Bindable mark the collection as a data-binding source, and Serializable works
''' with the serialization constructor below.
''' </summary>
<Serializable(),
 ListBindable(True),
 Bindable(True),
 Description("A collection of ApplicationEventCustomer objects.")>
Public Class ApplicationEventCustomers
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationEventCustomers

#Region " Constructors "

    ''' <summary>
    ''' Creates an empty collection with no organization context or parent; the name is filled in
    ''' later by InitializeClass.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit to the base collection for later loading.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a collection that belongs to a parent object under the given name, which
    ''' InitializeClass keeps because it is not empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Rebuilds the collection during deserialization, as the Serializable attribute requires.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Code "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Initialize the object's class-level information.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()

        ' The default name is set only when none has been assigned, so a name given through the
        ' constructor is kept.
        If Me.Name.Length = 0 Then Me.Name = "ApplicationEventCustomers"
        Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
        _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventCustomers)
        ' The concrete list and item types are looked up from their interfaces rather than named
        ' directly, so the types the framework creates follow the App mapping.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventCustomer)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)


    End Sub

#End Region

#Region " ApplicationEventCustomer Collection Support "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the collection of ApplicationEventCustomer objects contained by this collection specified by
    ''' index.
    ''' </summary>
    ''' <param name="nIndex">
    ''' Index of item.
    ''' </param>
    ''' <value>
    ''' ApplicationEventCustomer object with index.
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEventCustomer
        Get
            ' An out-of-range index returns Nothing instead of throwing; with three items, both 3
            ' and -1 give Nothing. The non-short-circuit And is harmless here because both
            ' comparisons are cheap and neither one can fail.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationEventCustomer)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the collection with all objects for the primary key values
    ''' passed in.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Subsystem As String, ByVal EventCode As String)

        ' Reset comes first so that criteria from an earlier Fill do not combine with the new key
        ' values.
        Filter.Reset()

        ' The six criteria match schema key positions 1 to 6 in order.
        Filter.Add("MasterCustomerId", MasterCustomerId)
        ' SubCustomerId is stored as text in the filter, so 5 becomes "5".
        Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("Subsystem", Subsystem)
        Filter.Add("EventCode", EventCode)

        ' Runs the parameterless Fill overload after the filter holds the full key.
        Me.Fill()

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Add an item to this collection.
    ''' </summary>
    ''' <param name="Item">
    ''' A reference to the item being updated.
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventCustomer) As Integer

        ' The item is cast to IBusinessObject so that the untyped base Add handles it.
        MyBase.Add(CType(Item, IBusinessObject))
        ' Returns the last position as the new item's index; with two items before the call, Count
        ' becomes 3 and 2 is returned.
        Return Me.Count - 1

    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a new object and add it to the collection.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventCustomer

        ' Casts the base result to the item interface, which the resolved item type must
        ' implement.
        Return CType(MyBase.AddNew, CALNENIX.API.ApplicationInfo.IApplicationEventCustomer)

    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a new object and return it as the appropriate type.
    ''' This is used by the factory method system.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventCustomer

        ' BaseCreateNew builds the object, and this method marks it as new with IsNewObjectFlag
        ' before returning it typed.
        Dim NewObject As IBusinessObject = MyBase.BaseCreateNew
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, CALNENIX.API.ApplicationInfo.IApplicationEventCustomer)

    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Remove an item from the collection.
    ''' </summary>
    ''' <param name="Item">
    ''' A reference to the item being updated.
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventCustomer)

        ' Passes the item to the untyped base Remove.
        MyBase.Remove(CType(Item, IBusinessObject))

    End Sub

#End Region

#Region " Schema "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Initialize the object's property schema.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As CALNENIX.API.Core.ISchema
        Dim oProperty As CALNENIX.API.Core.ValuePropertyInfo
        Dim oDateProperty As CALNENIX.API.Core.DateValuePropertyInfo
        Dim oListProperty As CALNENIX.API.Core.ListPropertyInfo
        Dim oCodeProperty As CALNENIX.API.Core.CodePropertyInfo

        ' The schema is named after the list interface's full name and describes the
        ' APP_EVENT_CUSTOMER table.
        oSchema = New CALNENIX.API.Core.Schema()
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Application Event Customer"
        oSchema.TableName = "APP_EVENT_CUSTOMER"
        oSchema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Customer ID"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            .IsRequired = True
            ' Key positions 1 to 6 (customer, sub customer, organization, org unit, subsystem,
            ' event code) form the record key, in the same order as the keyed Fill parameters.
            ' AddedBy and AddedOn have no key position.
            .KeyPosition = 1
            ' Use the local value from App.ApplicationRuntimeParameters.CustomerIDLength
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
            ' The ID is padded on the left with "0" and put into capitals, so with a limit of 5
            ' the value "123" would pad to "00123".
            .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With CType(oProperty, CALNENIX.API.Core.IntegerValuePropertyInfo)
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' Sub customer numbers are limited to the range 0 to 999.
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' Organization and org unit IDs share the ORG type reference, with an 8-character
            ' limit and capitals.
            .MaxLength = 8
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MaxLength = 8
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Subsystem"
            .Description = "This value property displays the subsystem."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            ' Subsystem values can be at most 4 characters long.
            .MaxLength = 4
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CType(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is marked required here even though the item class exposes it as read-only.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty)

        oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo()
        With CType(oDateProperty, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            ' AddedOn has no IsRequired setting and no key position, unlike the key columns above.
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        ' EventCode is declared as a code property of type AppCode, not as a plain string, and is
        ' the sixth key part.
        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo()
        With oCodeProperty
            .Name = "EventCode"
            .ColumnName = "EVENT_CODE"
            .IsValueType = True
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Event"
            .Description = "This code property displays the Event code."
            .KeyPosition = 6
            .IsRequired = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
            ' These two parameters choose the code list for EventCode: subsystem APP, type EVENT.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "EVENT", False))
        End With
        oSchema.Add(oCodeProperty)

        oListProperty = New CALNENIX.API.Core.ListPropertyInfo()
        ' The same object is cast to PropertyInfo for the general settings and to
        ' IListPropertyInfo for the relationship.
        With CType(oListProperty, CALNENIX.API.Core.PropertyInfo)
            .Name = "CustomerInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.RelatedList
            .Caption = "CustomerInfo"
            .Description = "This list property displays the customer information."
            .IsValueType = False
        End With
        With CType(oListProperty, CALNENIX.API.Core.IListPropertyInfo)
            ' The related list targets the ICustomers collection. MinOccurs 0 and MaxOccurs 1
            ' allow either no matching customer or one.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The customer is matched on both MasterCustomerId and SubCustomerId, with no value
            ' propagation.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Interface
        End With
        With CType(oListProperty, CALNENIX.API.Core.PropertyInfo)
            ' AccessModifier is set after the relationship, in a separate With block that casts
            ' back to PropertyInfo.
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
        End With
        oSchema.Add(oListProperty)

        ' The completed schema is added to Schemas only after all nine properties are in place.
        Me.Schemas.Add(oSchema)

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get a collection of PropertyDescriptor objects describing this object's properties.
    ''' </summary>
    ''' <returns>
    ''' PropertyDescriptorCollection object for this collection of objects.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim staticProperties As System.Reflection.MethodInfo
        ' Reflection is run on the resolved item type, not on this collection.
        Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEventCustomer))

        ' FlattenHierarchy also finds a public static PropertyDescriptors declared on a base class
        ' of the item type.
        staticProperties = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If Not staticProperties Is Nothing Then
            ' The method is called with no instance and no arguments, because the item type's
            ' PropertyDescriptors is Shared and takes no parameters.
            Return CType(staticProperties.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        Else
            ' If the item type has no such method, the standard TypeDescriptor properties of that
            ' type are returned, unsorted and unfiltered.
            Return TypeDescriptor.GetProperties(t)
        End If

    End Function

#End Region


End Class

End Namespace

#End Region
