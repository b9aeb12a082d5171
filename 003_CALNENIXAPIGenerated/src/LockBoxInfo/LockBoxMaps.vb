' Holds a collection of lock box map objects and supplies what the base collection needs to load,
' create and bind them. InitializeClass sets the collection name, namespace and the list and item
' types. InitializeSchema describes the LCK_MAP table column by column, including the three-part
' key and the child relationship to the map masters. Fill narrows loading to a single key by
' resetting the base Filter and adding the key values before calling the base Fill. The typed
' Item, Add, AddNew, CreateNew and Remove members wrap base calls behind ILockBoxMaps, and
' PropertyDescriptors defers to the item type's own shared method when one exists.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace LockBoxInfo

    <Serializable()> _
    <Bindable(True)> _
    <Description("A collection of Lock Box Map objects")> _
    <ListBindable(True)> _
    Public Class LockBoxMaps
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.LockBoxInfo.ILockBoxMaps


#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit identifiers straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection under a given name and parent object; InitializeClass keeps a
        ''' non-empty Name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
             ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Keeps any Name that is already non-empty and falls back to "LockBoxMaps" only when it is
        ''' empty.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            If Name.Length = 0 Then Name = "LockBoxMaps"
            CALNENIXNamespace = Enumerations.NamespaceEnum.LockBoxInfo
            _ListInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMaps)
            ' The concrete list and item types come from App.GetAPITypeForInterface rather than
            ' being fixed here, so whatever type that mapping returns is what the collection
            ' creates.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMap)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        <Browsable(False)>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) _
As CALNENIX.API.LockBoxInfo.ILockBoxMap Implements CALNENIX.API.LockBoxInfo.ILockBoxMaps.Item
            Get

                ' An index outside 0 to Count - 1 returns Nothing instead of raising, so with
                ' three items both -1 and 3 give Nothing. Because of And, both comparisons are
                ' always evaluated.
                If nIndex >= 0 And nIndex < Items.Count Then Return MyBase.Item(nIndex)
                Return Nothing

            End Get
        End Property

#End Region

#Region "Fill Methods"

        ''' <summary>
        ''' Loads only the rows matching all three key parts.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MapId As String)
            ' Resets first so that conditions from an earlier Fill are not combined with these
            ' three.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("MapId", MapId)
            ' The parameterless base Fill runs with the filter just built.
            Fill()
        End Sub


#End Region

#Region "AddNew"

        ''' <summary>
        ''' Returns Count - 1 after the base add, which is the last position; adding to a collection
        ''' of two items returns 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMap) As Integer Implements CALNENIX.API.LockBoxInfo.ILockBoxMaps.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxMap Implements CALNENIX.API.LockBoxInfo.ILockBoxMaps.AddNew
            ' Returns the base AddNew result typed as ILockBoxMap.
            Return MyBase.AddNew
        End Function


        Public Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxMap Implements CALNENIX.API.LockBoxInfo.ILockBoxMaps.CreateNew
            ' Sets IsNewObjectFlag before handing the item out, so callers get an object already
            ' flagged as new.
            Dim temp As IBusinessObject = BaseCreateNew()
            temp.IsNewObjectFlag = True
            Return temp
        End Function
#End Region

#Region "Remove"

        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMap) Implements CALNENIX.API.LockBoxInfo.ILockBoxMaps.Remove
            ' Delegates to the base Remove.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds the item schema that gives every property name used by LockBoxMap its column,
        ''' type and rules, and registers it only after all properties have been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim itemSchema As ISchema = New Schema
            ' Uses _ListInterface, so InitializeClass must have set it before this runs, or
            ' FullName cannot be read.
            itemSchema.Name = _ListInterface.FullName
            itemSchema.ItemCaption = "Lock Box Map"
            itemSchema.TableName = "LCK_MAP"
            itemSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Name must match the key LockBoxMap passes to Getter and Setter, and ColumnName maps
            ' it to the LCK_MAP column.
            Dim OrganizationId As New StringValuePropertyInfo
            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Each key part is marked read-only on update, as is ComplexFileFlag further down.
                .IsReadOnly.OnUpdate = True
                ' KeyPosition orders the composite key: OrganizationId is 1, OrganizationUnitId is
                ' 2 and MapId is 3.
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            itemSchema.Add(OrganizationId)

            Dim OrganizationUnitId As New StringValuePropertyInfo
            With OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            itemSchema.Add(OrganizationUnitId)

            Dim MapId As New StringValuePropertyInfo
            With MapId
                .Name = "MapId"
                .ColumnName = "MAP_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Map ID"
                .Description = "Map Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                ' MapId allows up to 12 characters, while each organization part allows 8, and all
                ' three are uppercased.
                .MaxLength = 12
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "APPLICATION_CODE"
            End With
            itemSchema.Add(MapId)

            Dim ComplexFileFlag As New BooleanValuePropertyInfo
            With ComplexFileFlag
                .Name = "ComplexFileFlag"
                .ColumnName = "COMPLEX_FILE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Complex File"
                .Description = "Complex File Flag"
                .IsValueType = True
                ' ComplexFileFlag is not marked required but is read-only on update.
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            itemSchema.Add(ComplexFileFlag)

            Dim AddedBy As New StringValuePropertyInfo
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            itemSchema.Add(AddedBy)

            Dim AddedOn As New DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            itemSchema.Add(AddedOn)

            Dim ChangedBy As New StringValuePropertyInfo
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            itemSchema.Add(ChangedBy)

            Dim ChangedOn As New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            itemSchema.Add(ChangedOn)

            Dim ConcurrencyId As New LongValuePropertyInfo
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' Limits ConcurrencyId to plus or minus twelve nines, a range that fits within
                ' Long.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            itemSchema.Add(ConcurrencyId)

            ' Describes the child list that LockBoxMap.LckMapMasters returns. It has no column
            ' because its contents come from the relationship below.
            Dim LckMapMasters _
                As New ListPropertyInfo

            With LckMapMasters
                .Name = "LckMapMasters"
                .Type = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapMasters)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Lockbox Map Masters"
                .Description = "Lockbox Map Masters"
                .IsValueType = False
                .Relationship.TargetCollectionInterface _
                    = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapMasters)

                ' MinOccurs 0 means a map does not need any master rows.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0

                ' Each pair links a parent property to the child property of the same name, and
                ' the flag marks the value for propagation on insert and update. The three pairs
                ' match the three key parts.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId" _
                    , True _
                    , Enumerations.ValuePropogationFlags.InsertUpdate))

                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId" _
                    , True _
                    , Enumerations.ValuePropogationFlags.InsertUpdate))

                .Relationship.Add(New RelationshipPair("MapId", "MapId" _
                    , True _
                    , Enumerations.ValuePropogationFlags.InsertUpdate))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.ReadWrite
            End With

            itemSchema.Add(LckMapMasters)

            ' The schema is added only after all nine value properties and the list property are
            ' present.
            Schemas().Add(itemSchema)

        End Sub

        ''' <summary>
        ''' Returns the item type's descriptors, preferring its own shared PropertyDescriptors so
        ''' that the ordering defined there is kept.
        ''' </summary>
        Public Shared Function PropertyDescriptors() _
            As System.ComponentModel.PropertyDescriptorCollection

            Dim oInterfaceType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxMap))
            ' FlattenHierarchy lets the search also find a public shared PropertyDescriptors
            ' declared on a base class of the mapped type.
            Dim objIGetPD As System.Reflection.MethodInfo = oInterfaceType.GetMethod( _
                "PropertyDescriptors", Reflection.BindingFlags.Static Or _
                Reflection.BindingFlags.Public Or _
                Reflection.BindingFlags.FlattenHierarchy)

            ' When no such method exists, this falls back to the plain TypeDescriptor list, which
            ' has no filtering or ordering applied here.
            If objIGetPD Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(oInterfaceType)

            ' Invokes the method as shared with no arguments and returns its result.
            Return objIGetPD.Invoke(Nothing, Nothing)

        End Function

#End Region

    End Class

End Namespace
