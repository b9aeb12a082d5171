' Holds a list of application interface parameter master records and declares how they map onto
' the APP_INTERFACE_PARAMETER_MASTER table. InitializeClass fixes the list and item types by
' resolving interfaces through App. InitializeSchema then names its schema from _ListInterface, so
' it depends on InitializeClass having run first. The custom Fill narrows loading to one
' organization, unit, interface and extension by rebuilding the inherited Filter before calling
' the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection members and cast to and from the item interface.
Imports System.ComponentModel
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
    ''' <summary>
    ''' This is a collection object representing the Application Interface Parameter Master class.
    ''' </summary>
    <Serializable(), ListBindable(True), Bindable(True), Description("A collection of Application Interface Parameter Master objects")> _
    Public Class ApplicationInterfaceParameterMasters
        Inherits Core.BusinessObjectCollection
        Implements IApplicationInterfaceParameterMasters

#Region " INITIALIZATION "

#Region " CONSTRUCTORS "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection under a parent object with a given name; InitializeClass replaces
        ''' Name only when it is empty, so a name passed here is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " INITIALIZATION "

        ''' <summary>
        ''' Sets the metadata that the base collection works from: the namespace, the list and item
        ''' interfaces, and their concrete types. The concrete types come from
        ''' App.GetAPITypeForInterface, so the registered classes are used and not necessarily these
        ''' generated ones.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Name.Length is read directly, so Name must not be Nothing here, or a
            ' NullReferenceException is thrown; an empty name becomes the class name.
            If Name.Length = 0 Then
                Name = "ApplicationInterfaceParameterMasters"
            End If

            CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
            ' Must be set before InitializeSchema runs, because that method uses
            ' _ListInterface.FullName as the schema name.
            _ListInterface = GetType(IApplicationInterfaceParameterMasters)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IApplicationInterfaceParameterMaster)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Custom Additions "

        ''' <summary>
        ''' Loads the rows for one interface configuration; the four arguments match key positions 1
        ''' to 4 declared in InitializeSchema. Reset comes first so that conditions from an earlier
        ''' query are not combined with these. The ids are added as given and are not uppercased,
        ''' even though the schema marks both id columns Uppercase.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, _
                                              ByVal InterfaceName As String, ByVal InterfaceExt As String)

            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("InterfaceName", InterfaceName)
            Filter.Add("InterfaceExt", InterfaceExt)
            Fill()

        End Sub

#End Region

#End Region

#Region " ITEMS COLLECTION "

        ''' <summary>
        ''' Returns Nothing instead of throwing for an out-of-range index: with three items, indexes
        ''' 0 to 2 return items, while 3 or -1 return Nothing, so callers must check the result.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationInterfaceParameterMaster Implements IApplicationInterfaceParameterMasters.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IApplicationInterfaceParameterMaster)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " PROPERTIES - DISPLAY LIST "

#End Region

#Region " METHODS - LIST ADD REMOVE "

        ''' <summary>
        ''' Returns Count - 1 after the base add, which is the last index: a list holding four items
        ''' before the call returns 4.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As IApplicationInterfaceParameterMaster) As Int32 Implements IApplicationInterfaceParameterMasters.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As IApplicationInterfaceParameterMaster Implements IApplicationInterfaceParameterMasters.AddNew
            Return CType(MyBase.AddNew(), IApplicationInterfaceParameterMaster)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this sets IsNewObjectFlag to True on the item that BaseCreateNew returns
        ''' before handing it back; the CType throws InvalidCastException if the registered item
        ''' type does not implement IApplicationInterfaceParameterMaster.
        ''' </summary>
        Public Shadows Function CreateNew() As IApplicationInterfaceParameterMaster Implements IApplicationInterfaceParameterMasters.CreateNew
            Dim itm As IBusinessObject = MyBase.BaseCreateNew()
            itm.IsNewObjectFlag = True
            Return CType(itm, IApplicationInterfaceParameterMaster)
        End Function

        Public Shadows Sub Remove(ByVal Item As IApplicationInterfaceParameterMaster) Implements IApplicationInterfaceParameterMasters.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " SCHEMA "

        ''' <summary>
        ''' Builds the single schema for this list and hands it to Schemas only after all eleven
        ''' property infos are in it. Each value or code property maps a Name to a ColumnName in
        ''' APP_INTERFACE_PARAMETER_MASTER. KeyPosition 1 to 4 forms a composite key of
        ''' OrganizationId, OrganizationUnitId, InterfaceName and InterfaceExt, while the two list
        ''' properties have no column.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim schema As ISchema = New Schema()
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Application Interface Parameter Master"
            schema.TableName = "APP_INTERFACE_PARAMETER_MASTER"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            Dim spi1 As New StringValuePropertyInfo()
            With spi1
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' Both organization columns share the same rules: MaxLength 8, Uppercase
                ' capitalization and the ORG TypeRef; only their KeyPosition differs.
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            schema.Add(spi1)
            Dim spi2 As New StringValuePropertyInfo()
            With spi2
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            schema.Add(spi2)
            Dim dpi2 As New StringValuePropertyInfo()
            With dpi2
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            schema.Add(dpi2)
            Dim dpi3 As New DateValuePropertyInfo()
            With dpi3
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when the schema is built, and keeps only the date
                ' part, so it stays that fixed midnight value for as long as this schema instance
                ' is used.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            schema.Add(dpi3)
            Dim dpi4 As New StringValuePropertyInfo()
            With dpi4
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                ' ChangedBy and ChangedOn are the only audit columns without IsRequired, so the
                ' schema accepts a record that has no modification data.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            schema.Add(dpi4)
            Dim dpi5 As New DateValuePropertyInfo()
            With dpi5
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            schema.Add(dpi5)
            Dim lpi1 As New LongValuePropertyInfo()
            With lpi1
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                ' The bounds are twelve nines in either direction, well inside Int64, and the
                ' default of 0 lies within them.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(lpi1)
            Dim spi5 As New StringValuePropertyInfo()
            With spi5
                .Name = "InterfaceExt"
                .ColumnName = "INTERFACE_EXT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                ' Caption and Description are display text only; the mapping relies on Name and
                ' ColumnName.
                .Caption = "Merchant"
                .Description = "This value property displays the merchant."
                .IsValueType = True
                .IsRequired = True
                ' IsReadOnly.OnUpdate is set on InterfaceExt and InterfaceName only, not on the
                ' two organization key columns.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            schema.Add(spi5)
            Dim cpi1 As New CodePropertyInfo()
            With cpi1
                .Name = "InterfaceName"
                .ColumnName = "INTERFACE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' Typed as AppCode with Type and Subsystem code parameters, while
                ' ApplicationInterfaceParameterDetail exposes its InterfaceName as a plain String.
                .Type = GetType(AppCode)
                .Caption = "Payment Handler"
                .Description = "This code property displays the Interface name."
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Type", "PAYMENT_HANDLER", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CCP", False))
            End With
            schema.Add(cpi1)
            Dim lpi2 As New ListPropertyInfo()
            With lpi2
                .Name = "Details"
                .Type = GetType(IApplicationInterfaceParameterDetails)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Details"
                .Description = "This list property displays the stores merchant parameters for the credit card interface."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationInterfaceParameterDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each RelationshipPair links a parent property to the child property of the same
                ' name, all with ParentInitialNewDefault. Together the four pairs cover the
                ' parent's full key, so adding a key column means adding a matching pair here.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentInitialNewDefault))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentInitialNewDefault))
                .Relationship.Add(New RelationshipPair("InterfaceName", "InterfaceName", True, ValuePropogationFlags.ParentInitialNewDefault))
                .Relationship.Add(New RelationshipPair("InterfaceExt", "InterfaceExt", True, ValuePropogationFlags.ParentInitialNewDefault))
                .Relationship.RelationshipType = RelationshipTypeEnum.Containment
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            schema.Add(lpi2)
            Dim lpi3 As New ListPropertyInfo()
            With lpi3
                ' IMSRoles is also a Containment list, but unlike Details it declares no
                ' RelationshipPair entries, so this schema pairs no key values for its items.
                .Name = "IMSRoles"
                .Type = GetType(IApplicationIMSRoles)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "IMS Roles"
                .Description = "This list property displays the IMS Roles"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationIMSRoles)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.RelationshipType = RelationshipTypeEnum.Containment
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            schema.Add(lpi3)
            Schemas.Add(schema)

        End Sub

#End Region

#Region " AUTO GENERATED BASIC METHODS - DO NOT MODIFY "

        ''' <summary>
        ''' Finds descriptors for the registered item type by reflection: it looks for a public
        ''' Shared PropertyDescriptors method, including inherited ones via FlattenHierarchy, so an
        ''' item class shaped like ApplicationInterfaceParameterDetail supplies its own filtered and
        ''' ordered list.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim itemType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster))
            Dim thisClass As Type = itemType
            Dim myProps As System.Reflection.MethodInfo = thisClass.GetMethod("PropertyDescriptors", _
                System.Reflection.BindingFlags.FlattenHierarchy Or _
                System.Reflection.BindingFlags.Static Or _
                System.Reflection.BindingFlags.Public)
            If myProps Is Nothing Then
                ' Fallback when the item type has no such method: TypeDescriptor.GetProperties
                ' returns the type's properties without the Bindable filter or custom order that
                ' such a method may apply.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            Else
                ' Invoke passes Nothing as the instance, which is valid because the method is
                ' Shared, and Nothing as the arguments, so a found method that takes parameters
                ' would throw at this call.
                Return CType(myProps.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
