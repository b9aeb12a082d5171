' Typed collection of application interface parameter business objects built on
' BusinessObjectCollection and mapped onto the APP_INTERFACE_PARAMETER view. InitializeClass names
' the list and resolves the concrete list and item types from their interfaces. InitializeSchema
' reads the list interface that InitializeClass stores, so InitializeClass must run first. The
' four-argument Fill resets the shared Filter, adds the four key criteria and then calls the
' parameterless Fill. The typed item members wrap the base members with casts to and from
' IBusinessObject, and the shared PropertyDescriptors uses reflection to expose the item type's
' descriptors.
Option Strict On
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
#Region " IApplicationInterfaceParameters "

    ''' <summary>
    ''' <para>A collection of Application Interface Parameter objects</para>
    ''' </summary>
    <Serializable>
    <Description("A collection of Application Interface Parameter objects")>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class ApplicationInterfaceParameters
        Inherits BusinessObjectCollection
        Implements IApplicationInterfaceParameters

#Region "  Constructors "
        ''' <summary>
        ''' Public constructor for new list
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passes the organization and org unit identifiers straight to the base constructor;
        ''' nothing else is set here.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes the list name and the parent business object to the base constructor;
        ''' InitializeClass replaces Name only when it is empty, so a non-empty name survives.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor for serialization
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Hands the serialized data to the base constructor; this class declares no fields of
            ' its own to restore.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " InitializeClass "
        ''' <summary>
        ''' Sets class specific members
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A default name is applied only when none is set, so an empty Name becomes
            ' "ApplicationInterfaceParameters" while an existing name is kept.
            If Me.Name.Length = 0 Then
                Me.Name = "ApplicationInterfaceParameters"
            End If

            Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo

            ' The concrete list and item types are looked up from their interfaces at run time
            ' through Global.App.GetAPITypeForInterface rather than fixed in this class;
            ' InitializeSchema later reads _ListInterface for the schema name.
            _ListInterface = GetType(IApplicationInterfaceParameters)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IApplicationInterfaceParameter)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Collection implementation "

        ''' <summary>
        ''' Gets the object at the given index
        ''' </summary>
        ''' <param name="nIndex">Position of the item in the collection</param>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationInterfaceParameter Implements IApplicationInterfaceParameters.Item
            Get
                ' Indexes outside 0 to Items.Count - 1 return Nothing instead of throwing; for a
                ' list of 3, indexes 0 to 2 return items, while 3 or -1 return Nothing. Because
                ' And does not short-circuit, both comparisons are always evaluated.
                If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), IApplicationInterfaceParameter)
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal InterfaceName As String, ByVal ParameterName As String) Implements IApplicationInterfaceParameters.Fill
            ' The shared Filter is cleared first so that criteria from an earlier Fill do not
            ' carry over, and then one criterion is added for each key column.
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("ParameterName", ParameterName)
            Me.Filter.Add("InterfaceName", InterfaceName)

            ' The Filter must be fully populated before this call, because this overload passes no
            ' criteria of its own.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Add a specific Item to the Collection
        ''' </summary>
        Public Shadows Function Add([Item] As IApplicationInterfaceParameter) As Int32 Implements IApplicationInterfaceParameters.Add

            ' The returned index is Count - 1, read after the add. When the base appends, a list
            ' that held 3 items returns 3.
            MyBase.Add(CType(Item, IBusinessObject))
            Return (Me.Count - 1)

        End Function

        ''' <summary>
        ''' Adds a new item to the collection
        ''' </summary>
        Public Shadows Function AddNew() As IApplicationInterfaceParameter Implements IApplicationInterfaceParameters.AddNew

            ' The base result is cast to the item interface, so the base must produce an instance
            ' of the type resolved for IApplicationInterfaceParameter, or the CType fails.
            Return CType(MyBase.AddNew(), IApplicationInterfaceParameter)

        End Function

        ''' <summary>
        ''' Creates a new member object flagged as new
        ''' </summary>
        Public Shadows Function CreateNew() As IApplicationInterfaceParameter Implements IApplicationInterfaceParameters.CreateNew

            ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself
            ' before casting; nothing in this method adds the object to the list.
            Dim member As IBusinessObject = MyBase.BaseCreateNew()
            member.IsNewObjectFlag = True
            Return CType(member, IApplicationInterfaceParameter)

        End Function

        ''' <summary>
        ''' Remove a specific Item from the Collection
        ''' </summary>
        Public Shadows Sub Remove([Item] As IApplicationInterfaceParameter) Implements IApplicationInterfaceParameters.Remove

            ' Casts to IBusinessObject and leaves the removal to the base; Shadows hides the base
            ' Remove, so callers holding this class see the typed signature.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub


#End Region


#Region " Object Schema "

        ''' <summary>
        ''' Sets schema defaults for the object
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass. DatabaseObjectType marks the source as a view
            ' rather than a table.
            Dim new_schema As ISchema = New Schema()
            new_schema.Name = Me._ListInterface.FullName
            new_schema.ItemCaption = "Application Interface Parameter"
            new_schema.TableName = "APP_INTERFACE_PARAMETER"
            new_schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim vprop As StringValuePropertyInfo
            Dim lprop As ListPropertyInfo
            ' Organization and org unit are key positions 1 and 2. Both are required, uppercase,
            ' at most 8 characters and read-only on update, so these key parts cannot change once
            ' a row exists.
            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "ORG"
            End With
            new_schema.Add(vprop)

            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "ORG"
            End With
            new_schema.Add(vprop)

            ' ParameterName is key position 4 and allows up to 80 characters. Unlike the other
            ' three key parts, it sets neither IsReadOnly.OnUpdate nor an uppercase rule.
            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "ParameterName"
                .ColumnName = "PARAMETER_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parameter Name"
                .Description = "This value property displays the parameter name."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "FULL_NAME"
            End With
            new_schema.Add(vprop)

            ' ParameterValue is not required and allows up to 500 characters; EncryptedFlag below
            ' records separately whether it needs encryption.
            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "ParameterValue"
                .ColumnName = "PARAMETER_VALUE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parameter Value"
                .Description = "This value property displays the parameter value."
                .IsValueType = True
                .MaxLength = 500
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "FULL_NAME"
            End With
            new_schema.Add(vprop)

            ' Of the audit columns, AddedBy and AddedOn are required while ChangedBy and ChangedOn
            ' are not, so a row that was never modified can leave the latter two empty.
            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True

                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "USER_ID"

            End With
            new_schema.Add(vprop)

            Dim dprop As New DateValuePropertyInfo
            With dprop
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when the schema is built, from the server clock
                ' with the time dropped. Every default AddedOn taken from this schema therefore
                ' carries midnight of that build day.
                .DefaultValue = Global.App.ServerDateTime.Date
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "datetime"

            End With
            new_schema.Add(dprop)

            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True

                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "USER_ID"

            End With
            new_schema.Add(vprop)

            dprop = New DateValuePropertyInfo
            With dprop
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was modified."
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "datetime"

            End With
            new_schema.Add(dprop)

            ' ConcurrencyId is a required Int64 that defaults to 0 and is limited to twelve digits
            ' either way, from -999999999999 to 999999999999.
            Dim lnprop As New LongValuePropertyInfo
            With lnprop
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "CONCURRENCY_ID"

            End With
            new_schema.Add(lnprop)

            ' InterfaceName is key position 3 even though it is declared after the audit columns.
            ' It is read-only on update and is the only property here marked available for
            ' advanced search.
            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "InterfaceName"
                .ColumnName = "INTERFACE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Interface"
                .Description = "This value property displays the interface name."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "CODE_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            new_schema.Add(vprop)

            ' EncryptedFlag defaults to False, so new parameters start unflagged.
            Dim bprop As New BooleanValuePropertyInfo
            With bprop
                .Name = "EncryptedFlag"
                .ColumnName = "ENCRYPTED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Encrypted"
                .Description = "It is being used to check whether encryption is needed for parameter value."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"

            End With
            new_schema.Add(bprop)

            ' Child comments are paired to this parameter through InterfaceName and ParameterName,
            ' each with ParentToChild propagation; organization and org unit take no part in the
            ' pairing.
            lprop = New ListPropertyInfo
            With lprop
                .Name = "ParameterComments"
                .Type = GetType(IApplicationInterfaceParameterCommentes)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Parameter Comments"
                .Description = "This list property displays any parameter comments."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationInterfaceParameterCommentes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("InterfaceName", "InterfaceName", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("ParameterName", "ParameterName", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composite
                .AccessModifier = AccessModifiers.READ_ONLY
            End With
            new_schema.Add(lprop)

            ' None of the remaining properties sets a ColumnName, so, like the ParameterComments
            ' list, they carry no column mapping in this schema.
            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "Comments"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Comments"
                .Description = "This transient property displays any comments."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
            End With
            new_schema.Add(vprop)

            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "Subsystem"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Subsystem"
                .Description = "This transient property displays the subsystem."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
            End With
            new_schema.Add(vprop)

            ' The three component properties set only a caption and description; this schema
            ' defines no rule linking them to ParameterValue.
            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "ParameterValueComponent1"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parameter Value Component 1"
                .Description = "First Component of the Parameter Value"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
            End With
            new_schema.Add(vprop)

            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "ParameterValueComponent2"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parameter Value Component 2"
                .Description = "Second Component of the Parameter Value"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
            End With
            new_schema.Add(vprop)

            vprop = New StringValuePropertyInfo()
            With vprop
                .Name = "ParameterValueComponent3"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parameter Value Component 3"
                .Description = "Third Component of the Parameter Value"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
            End With
            new_schema.Add(vprop)

            ' Registers the finished schema on the collection, so every property must be added to
            ' new_schema before this point.
            Me.Schemas.Add(new_schema)
        End Sub

#Region " PropertyDescriptors "
        ''' <summary>
        '''     Returns the property descriptors of the item type, taken from its own
        '''     PropertyDescriptors method when it has one.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The item type is resolved the same way as in InitializeClass, but directly from the
            ' interface, because this shared method cannot reach instance fields.
            Dim obj_type As Type = Global.App.GetAPITypeForInterface(GetType(IApplicationInterfaceParameter))
            ' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors
            ' declared on a base class of the item type.
            Dim method_info As System.Reflection.MethodInfo = obj_type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If method_info Is Nothing Then

                ' When the item type has no such method, its standard component-model descriptors
                ' are returned instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(obj_type)

            Else

                ' The method is invoked with no target and no arguments because it is shared and
                ' parameterless, and its result must be a PropertyDescriptorCollection for
                ' DirectCast to succeed.
                Return DirectCast(method_info.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If
        End Function
#End Region


#End Region

    End Class


#End Region

End Namespace
