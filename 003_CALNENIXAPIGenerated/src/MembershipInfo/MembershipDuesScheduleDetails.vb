' Holds a typed, bindable collection of membership dues schedule detail records that live in the
' MBR_DUES_SCHEDULE_DETAIL table, built on BusinessObjectCollection. InitializeClass sets the
' collection name, namespace and the list and item interfaces, and resolves their concrete types
' through App. InitializeSchema then describes every column, the two-part key (ScheduleId,
' BasisFrom) and two relationships, and it reads _ListInterface, so it depends on InitializeClass
' having run first. The public members are thin typed wrappers that cast base-class results to
' IMembershipDuesScheduleDetail, and Fill(ScheduleId, BasisFrom) loads rows by setting the shared
' Filter before calling the base Fill.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.Core

Namespace MembershipInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below to support runtime
''' serialization, and ListBindable and Bindable mark the collection as a data-binding source for
''' designers and grids.
''' </summary>
<Serializable()> _
<ListBindable(True), Bindable(True)> _
<Description("A collection of MembershipDuesScheduleDetail objects.")> _
Public Class MembershipDuesScheduleDetails
    Inherits BusinessObjectCollection
    Implements IMembershipDuesScheduleDetails

#Region "Constructors"

    ''' <summary>
    ''' Does no work of its own; all setup is left to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a new object. Don't call directly. Instead, call Database.GetCollection
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a collection that belongs to a parent object under the given name; InitializeClass
    ''' only replaces Name when it is empty, so a non-empty name set here is kept.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that hands the stored state straight to the base class, which is
    ''' what lets the Serializable attribute round-trip this type.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "InitializeClass"

    ''' <summary>
    ''' This class names only interfaces; the concrete list and item classes come from
    ''' App.GetAPITypeForInterface, so whatever type App maps to each interface is what the
    ''' collection works with.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Falls back to the default collection name only when no name has been given yet.
        If Name.Length = 0 Then
            Name = "MembershipDuesScheduleDetails"
        End If

        CALNENIXNamespace = Enumerations.NamespaceEnum.MembershipInfo
        _ListInterface = GetType(IMembershipDuesScheduleDetails)
        ' _ListInterface must be assigned before this lookup, and InitializeSchema later uses it
        ' for the schema name.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IMembershipDuesScheduleDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region "Contact Specfic Properties"
    ''' <summary>
    ''' Default Item Property. Returns Nothing if the index is &lt; 0 or &gt;= number of items in this collection
    ''' </summary>
    ''' <param name="nIndex">The index of the object in this collection</param>
    ''' <value>An MembershipDuesScheduleDetail object</value>
    ''' <returns>Returns an IMembershipDuesScheduleDetail object at index</returns>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IMembershipDuesScheduleDetail Implements API.MembershipInfo.IMembershipDuesScheduleDetails.Item
        Get
            ' Valid indexes run from 0 to Items.Count - 1; with 3 items, index 2 returns the third
            ' item, while 3 or -1 return Nothing instead of throwing.
            If ((nIndex >= 0) And (nIndex < Items.Count)) Then
                Return CType(MyBase.Item(nIndex), IMembershipDuesScheduleDetail)
            End If
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Fill the collection (from the data store)
    ''' </summary>
    ''' <param name="ScheduleId"></param>
    ''' <param name="BasisFrom"></param>
    Public Overridable Overloads Sub Fill(ByVal ScheduleId As String, ByVal BasisFrom As Decimal)
        ' Reset clears any criteria left from an earlier load, so each call filters on exactly
        ' these two values and criteria do not build up across calls.
        Filter.Reset()
        Filter.Add("ScheduleId", ScheduleId)
        ' The filter takes strings, so the decimal is converted with CStr, which formats it in the
        ' current culture; for example, 1500.5D becomes "1500.5" under an invariant-style culture.
        Filter.Add("BasisFrom", CStr(BasisFrom))
        ' The parameterless base Fill runs the load using the Filter prepared above; both filter
        ' fields are the schema's key positions 1 and 2.
        Fill()
    End Sub

    ''' <summary>
    ''' Add an existing MembershipDuesScheduleDetail object to the collection
    ''' </summary>
    ''' <param name="Item">An existing MembershipDuesScheduleDetail object</param>
    ''' <returns>Integer; the new count of items in the collection</returns>
    ''' <remarks>Overloaded. The item cannot be null, and must be a unique object 
    ''' not currently a part of the collection.</remarks>
    Public Function Add(ByVal Item As IMembershipDuesScheduleDetail) As Integer
        ' After the base add, Count - 1 is the zero-based position of the last item; when a
        ' collection of 2 grows to 3, the function returns 2.
        MyBase.Add(Item)
        Return Count - 1
    End Function

    ''' <summary>
    ''' Add a new object to the collection
    ''' </summary>
    ''' <returns>An IMembershipDuesScheduleDetail object</returns>
    Public Shadows Function AddNew() As IMembershipDuesScheduleDetail
        ' Shadows hides the base AddNew only for callers that use this class's type; code holding
        ' a base-class reference still calls the untyped base method.
        Return CType(MyBase.AddNew(), IMembershipDuesScheduleDetail)
    End Function


    ''' <summary>
    ''' Create a new IMembershipDuesScheduleDetail object
    ''' </summary>
    ''' <returns>An IMembershipDuesScheduleDetail object</returns>
    ''' <remarks>Overridden. Creates a new object but does not insert the object into the collection.
    ''' </remarks>
    Public Shadows Function CreateNew() As IMembershipDuesScheduleDetail
        ' Because this method is Shadows rather than an override, only callers that go through
        ' this type reach the step that sets IsNewObjectFlag.
        Dim o As IBusinessObject = MyBase.BaseCreateNew
        ' Marks the object as new before it is returned, so the caller gets an object that is
        ' already flagged even though it was never loaded from the store.
        o.IsNewObjectFlag = True
        Return CType(o, IMembershipDuesScheduleDetail)
    End Function


    ''' <summary>
    ''' Remove an existing IMembershipDuesScheduleDetail object from the collection
    ''' </summary>
    ''' <param name="Item">An existing IMembershipDuesScheduleDetail object</param>
    ''' <remarks>Overloaded. The item should not be null. If the item does not exist
    ''' this method silently ignores the call</remarks>
    Public Overloads Sub Remove(ByVal Item As IMembershipDuesScheduleDetail)
        ' Typed overload that passes the item straight to the base Remove; behaviour for missing
        ' items is entirely the base's.
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema Definition"

    ''' <summary>
    ''' Builds one Schema object whose entries map each property name to its column, type, caption,
    ''' limits and key role, then registers it in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        'Initialize the schema object supporting this collection object
        Dim oSchema As ISchema
        oSchema = New Schema

        ' The schema is named after the full name of the list interface, so it relies on
        ' InitializeClass having set _ListInterface.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Membership Dues Schedule Detail"
        oSchema.TableName = "MBR_DUES_SCHEDULE_DETAIL"
        ' The schema maps straight onto a table rather than another kind of database object.
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' First key column; it is required, limited to 12 characters and read-only on update, so
        ' an existing row cannot move to another schedule.
        Dim oScheduleId As New StringValuePropertyInfo()
        With oScheduleId
            .Name = "ScheduleId"
            .ColumnName = "SCHEDULE_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Schedule"
            .Description = "This value property displays the schedule ID."
            ' Being part of the key is the reason this property is flagged as a value type.
            .IsValueType = True ' It is part of the key for this object so it becomes a value type for Object
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MaxLength = 12
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(oScheduleId)

        ' Second key column (KeyPosition 2); the range 0 to 9999999999999.99 allows 13 integer
        ' digits and 2 decimals, and unlike ScheduleId it sets no IsReadOnly.OnUpdate.
        oSchema.Add(New DecimalValuePropertyInfo() With
            {
                .Name = "BasisFrom",
                .ColumnName = "BASIS_FROM",
                .Type = GetType(System.Decimal),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Min Basis",
                .Description = "This value property displays the basis from.",
                .IsValueType = True,
                .IsRequired = True,
                .KeyPosition = 2,
                .MinValue = 0,
                .MaxValue = 9999999999999.99D,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "AMOUNT",
                .IsAvailableforAdvancedSearch = True
        })

        ' Organization ID is required, uppercased, at most 8 characters and read-only on update,
        ' but it has no key position, so it does not take part in the key used by Fill.
        Dim oOrganizationId As New StringValuePropertyInfo()
        With oOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oOrganizationId)

        ' Same rules as OrganizationId, applied to the org unit column.
        Dim oOrganizationUnitId As New StringValuePropertyInfo()
        With oOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oOrganizationUnitId)

        ' Required and limited to the same range as BasisFrom, but it is not part of the key, and
        ' nothing in this schema ties its value to BasisFrom.
        oSchema.Add(New DecimalValuePropertyInfo() With
            {
                .Name = "BasisTo",
                .ColumnName = "BASIS_TO",
                .Type = GetType(System.Decimal),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Max Basis",
                .Description = "This value property displays the basis to.",
                .IsValueType = True,
                .IsRequired = True,
                .MinValue = 0,
                .MaxValue = 9999999999999.99D,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "AMOUNT",
                .IsAvailableforAdvancedSearch = True
        })

        ' Unlike the basis columns, this amount may be negative, from -9999999999999.99 up to the
        ' same positive bound, and it defaults to 0.
        oSchema.Add(New DecimalValuePropertyInfo() With
            {
                .Name = "DuesAmount",
                .ColumnName = "DUES_AMOUNT",
                .Type = GetType(System.Decimal),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Full Dues",
                .Description = "This value property displays the dues amount.",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                .MinValue = -9999999999999.99D,
                .MaxValue = 9999999999999.99D,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "AMOUNT"
        })


        ' Required, defaults to 0 and allows negatives, the same as DuesAmount.
        oSchema.Add(New DecimalValuePropertyInfo() With
            {
                .Name = "MinAmount",
                .ColumnName = "MIN_AMOUNT",
                .Type = GetType(System.Decimal),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Min Adjust",
                .Description = "This value property displays the minimum amount.",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                .MinValue = -9999999999999.99D,
                .MaxValue = 9999999999999.99D,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "AMOUNT"
        })

        ' Uses the same required flag, default of 0 and signed range as MinAmount.
        oSchema.Add(New DecimalValuePropertyInfo() With
            {
                .Name = "MaxAmount",
                .ColumnName = "MAX_AMOUNT",
                .Type = GetType(System.Decimal),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Max Adjust",
                .Description = "This value property displays the maximum amount.",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                .MinValue = -9999999999999.99D,
                .MaxValue = 9999999999999.99D,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "AMOUNT"
        })

        ' Uses a narrower range than the other amounts, with 10 integer digits (±9999999999.99),
        ' and the PRICE type reference instead of AMOUNT.
        oSchema.Add(New DecimalValuePropertyInfo() With
            {
                .Name = "WriteoffTolerance",
                .ColumnName = "WRITEOFF_TOLERANCE",
                .Type = GetType(System.Decimal),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "WO Limit",
                .Description = "This value property displays the writeoff tolerance.",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                .MinValue = -9999999999.99D,
                .MaxValue = 9999999999.99D,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "PRICE"
        })

        ' An optional whole-number count limited to 0 through 999; it is the only Integer property
        ' in the schema.
        oSchema.Add(New IntegerValuePropertyInfo() With
            {
                .Name = "AssociatesAllowed",
                .ColumnName = "ASSOCIATES_ALLOWED",
                .Type = GetType(System.Int32),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Associates",
                .Description = "This value property displays the associates allowed.",
                .IsValueType = True,
                .MinValue = 0,
                .MaxValue = 999,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "numeric"
        })

        ' Optional and never negative; the bound 999999.99999999 allows 6 integer digits and 8
        ' decimals, which matches the longer PERCENTAGE_LONG type reference.
        oSchema.Add(New DecimalValuePropertyInfo() With
            {
                .Name = "Percentage",
                .ColumnName = "PERCENTAGE",
                .Type = GetType(System.Decimal),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Percentage",
                .Description = "This value property displays the percentage.",
                .IsValueType = True,
                .MinValue = 0,
                .MaxValue = 999999.99999999D,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "PERCENTAGE_LONG"
                })

        ' An optional Boolean property stored in a column whose type reference is YES_NO.
        oSchema.Add(New BooleanValuePropertyInfo() With
            {
                .Name = "CumulativeFlag",
                .ColumnName = "CUMULATIVE_FLAG",
                .Type = GetType(System.Boolean),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Cumulative",
                .Description = "This value property allows for the setting of the Cumulative flag.",
                .IsValueType = True,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "YES_NO"
                })

        ' Audit fields: AddedBy is required, while ChangedBy below is optional; both are
        ' uppercased user IDs of at most 20 characters.
        oSchema.Add(New StringValuePropertyInfo() With
            {
                .Name = "AddedBy",
                .ColumnName = "ADDOPER",
                .Type = GetType(System.String),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Added by",
                .Description = "This value property displays the name of the person who added the record.",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 20,
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "USER_ID"
                })

        ' An optional timestamp column; the schema puts no range on it.
        oSchema.Add(New DateValuePropertyInfo() With
            {
                .Name = "AddedOn",
                .ColumnName = "ADDDATE",
                .Type = GetType(System.DateTime),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Added on",
                .Description = "This value property displays the date the record was added.",
                .IsValueType = True,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "datetime"
                })

        oSchema.Add(New StringValuePropertyInfo() With
            {
                .Name = "ChangedBy",
                .ColumnName = "MODOPER",
                .Type = GetType(System.String),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Modified by",
                .Description = "This value property displays the name of the person who last modified the record.",
                .IsValueType = True,
                .MaxLength = 20,
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "USER_ID"
                })

        oSchema.Add(New DateValuePropertyInfo() With
            {
                .Name = "ChangedOn",
                .ColumnName = "MODDATE",
                .Type = GetType(System.DateTime),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Modified on",
                .Description = "This value property displays the date the record was last modified.",
                .IsValueType = True,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "datetime"
                })

        ' A 64-bit value limited to 0 through 999999999999; it is declared here like any other
        ' value property.
        oSchema.Add(New LongValuePropertyInfo() With
            {
                .Name = "ConcurrencyId",
                .ColumnName = "CONCURRENCY_ID",
                .Type = GetType(System.Int64),
                .PropertyType = Enumerations.PropertyTypeEnum.Value,
                .Caption = "Concurrency ID",
                .Description = "This value property displays the concurrency ID.",
                .IsValueType = True,
                .MinValue = 0L,
                .MaxValue = 999999999999L,
                .AccessModifier = Enumerations.AccessModifiers.Public,
                .TypeRef = "CONCURRENCY_ID"
                })

        ' Master relationship to the owning dues schedule: it matches on ScheduleId alone and
        ' allows zero or one target (MinOccurs 0, MaxOccurs 1).
        Dim oSchedule As New ListPropertyInfo()
        With oSchedule
            .Name = "Schedule"
            .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Schedule"
            .Description = "This list property displays the membership dues schedule."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedules)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Master
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oSchedule)

        ' Detail relationship to the associate records; its Type and TargetCollectionInterface are
        ' both the collection interface.
        Dim oAssociateClassProducts As New ListPropertyInfo()
        With oAssociateClassProducts
            .Name = "AssociateClassProducts"
            .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Associates"
            .Description = "This list property displays associate class products."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' The two key columns are passed with True as the third argument, while the
            ' organization pairs below pass False, and all four use Always propagation.
            .Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.Add(New RelationshipPair("BasisFrom", "BasisFrom", True, Enumerations.ValuePropogationFlags.Always))
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", False, Enumerations.ValuePropogationFlags.Always))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", False, Enumerations.ValuePropogationFlags.Always))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Detail
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oAssociateClassProducts)

        ' The schema exists only once it is added here; any property defined above but not added
        ' would be missing from the collection's schema.
        Schemas.Add(oSchema)


    End Sub

#End Region

    ''' <summary>
    ''' Exposes the item type's property descriptors through a static call, so callers do not need
    ''' an item instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim oMethod As MethodInfo
        Dim oType As Type = App.GetAPITypeForInterface(GetType(IMembershipDuesScheduleDetail))
        ' FlattenHierarchy also finds a public static PropertyDescriptors method inherited from a
        ' base class of the resolved item type.
        oMethod = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the standard TypeDescriptor reflection over its
        ' public properties is used instead.
        If oMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(oType)
        End If
        ' The method is static and takes no parameters, so both the target and the argument list
        ' are Nothing; its result is cast to the descriptor collection.
        Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace
