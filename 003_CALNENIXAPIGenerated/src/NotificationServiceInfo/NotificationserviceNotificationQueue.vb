' Defines a typed collection and item business object for notification queue records, both mapped
' to the NTS_NOTIFICATION_QUEUE table. The collection builds the schema that names each column,
' its key position and the child Notifications relationship. The item reads and writes each value
' through the base Getter and Setter by those same schema names, so a rename must be made in both
' places. Collection and item types are matched at runtime by resolving interfaces through
' App.GetAPITypeForInterface. The collection's shared PropertyDescriptors reaches the item's
' shared method by reflection.
Imports CALNENIX.API.NotificationServiceInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Namespace NotificationServiceInfo

''' <summary>
''' Strongly typed collection of queue records; ListBindable and Bindable mark it for use as a
''' data-binding source.
''' </summary>
<Global.System.Serializable(), _
Global.System.ComponentModel.ListBindable(True), _
Global.System.ComponentModel.Bindable(True), _
Global.System.ComponentModel.Description("A collection of Notificationservice Notification Queue objects")> _
Public Class NotificationserviceNotificationQueues
    Inherits BusinessObjectCollection
    Implements _
        CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationQueues
#Region "Constructors"
    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As [String], ByVal OrgUnitId As [String])
        MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As [String], ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor; the Serializable type needs it so the runtime can rebuild the
    ''' collection from SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As Global.System.Runtime.[Serialization].SerializationInfo, ByVal context As global.System.Runtime.[Serialization].StreamingContext)
        MyBase.New(info, context)

    End Sub
#End Region

    ''' <summary>
    ''' The default name is applied only when Name is still empty, so a name already set is kept.
    ''' List and item types are resolved from their interfaces at runtime rather than fixed here, so
    ''' the item type is whatever App maps INotificationserviceNotificationQueue to.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then Me.Name = "NotificationserviceNotificationQueues"
        Me.CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
        _ListInterface = GetType(INotificationserviceNotificationQueues)
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(INotificationserviceNotificationQueue)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region "Default Property Overloads"
    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing; with 3 items, index 3 or -1 gives
    ''' Nothing and index 2 gives the last item.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As INotificationserviceNotificationQueue
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), INotificationserviceNotificationQueue)
            End If
            Return Nothing
        End Get
    End Property

#End Region
#Region "Filling a Collection"

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' 	Reset the filter values
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ServiceQueueName As [String])
        ' Reset clears criteria left by an earlier fill, so only these three values apply. They
        ' match the three key positions in the schema: OrganizationId 1, OrganizationUnitId 2 and
        ' ServiceQueueName 3. The filter names are schema property names, not column names.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("ServiceQueueName", ServiceQueueName)
       ' The base Fill loads the collection using the filter that was just built.
       Fill()
    End Sub

#End Region

    ''' <summary>
    ''' The returned index is Count - 1 after the base add, which is the item's position when the
    ''' base appends it. For example, adding to a collection of 2 items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As INotificationserviceNotificationQueue) As Integer
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As INotificationserviceNotificationQueue Implements INotificationserviceNotificationQueues.AddNew
        Return DirectCast(MyBase.AddNew(), INotificationserviceNotificationQueue)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this marks the created object as new explicitly by setting IsNewObjectFlag
    ''' before handing it back.
    ''' </summary>
    Public Function CreateNew() As INotificationserviceNotificationQueue Implements INotificationserviceNotificationQueues.CreateNew
        Dim bo As IBusinessObject = MyBase.BaseCreateNew
        bo.IsNewObjectFlag = True
        Return DirectCast(bo, INotificationserviceNotificationQueue)
    End Function

    Public Overloads Sub Remove(ByVal Item As INotificationserviceNotificationQueue)
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection. Its property names must match the strings the
    ''' item class passes to Getter and Setter, and its KeyPosition values define the composite key
    ''' OrganizationId, OrganizationUnitId, ServiceQueueName.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim schema As ISchema
        schema = New Schema

        Dim OrganizationId As CodePropertyInfo
        Dim OrganizationUnitId As CodePropertyInfo

        With schema
            .Name = _ListInterface.FullName
            .ItemCaption = "Notificationservice Notification Queue"
            .TableName = "NTS_NOTIFICATION_QUEUE"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim varchar As StringValuePropertyInfo

            'Add PrimaryKey Fields

            'ServiceQueueName
            varchar = New StringValuePropertyInfo
            ' ServiceQueueName is the third part of the composite key and is required.
            With varchar
                .Name = "ServiceQueueName"
                .ColumnName = "SERVICE_QUEUE_NAME"
                .Type = GetType([String])
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Service Queue Name"
                .Description = "This value property displays the service queue name."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            .Add(varchar)

            varchar = New StringValuePropertyInfo
            With varchar
                .Name = "ServiceQueueDescription"
                .ColumnName = "SERVICE_QUEUE_DESCRIPTION"
                .Type = GetType([String])
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Service Queue Description"
                .Description = "This value property displays the service queue description."
                .IsValueType = True
                .IsRequired = True
                ' A new record gets this fixed description unless one is supplied.
                .DefaultValue = "Notification Service Queue"
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            .Add(varchar)

            Dim YesNo As BooleanValuePropertyInfo
            YesNo = New BooleanValuePropertyInfo
            ' ActiveFlag defaults to True and uses the YES_NO type reference rather than a plain
            ' bit type.
            With YesNo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Active Flag"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            .Add(YesNo)

            varchar = New StringValuePropertyInfo
            With varchar
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType([String])
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' AddedBy is kept in upper case and limited to 20 characters, matching the USER_ID
                ' type reference.
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            .Add(varchar)

            Dim d As DateValuePropertyInfo
            d = New DateValuePropertyInfo
            With d
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated when this schema is built, not when a record is
                ' created. A schema built on one day keeps supplying that day as the default.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            .Add(d)

            varchar = New StringValuePropertyInfo
            With varchar
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType([String])
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            .Add(varchar)

            d = New DateValuePropertyInfo
            With d
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            .Add(d)

            Dim ConcurrencyId As LongValuePropertyInfo
            ConcurrencyId = New LongValuePropertyInfo
            ' ConcurrencyId defaults to 0 and is limited to the range -999,999,999,999 to
            ' 999,999,999,999; the item class exposes it read-only.
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DotNetProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            .Add(ConcurrencyId)

            'OrganizationId
            OrganizationId = New CodePropertyInfo
            ' A code property whose allowed values come from AuthorizedOrganizations; it is key
            ' position 1.
            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AuthorizedOrganizations)
                .Caption = "Organization Id"
                .Description = "This code property displays the organization ID."
                .KeyPosition = 1
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            .Add(OrganizationId)

            'OrganizationUnitId
            OrganizationUnitId = New CodePropertyInfo
            With OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AuthorizedOrganizationUnits)
                .Caption = "Organization Unit Id"
                .Description = "This code property displays the organization unit ID."
                .KeyPosition = 2
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                ' The ORG_ID parameter ties the list of allowed units to the organization, so
                ' units are looked up per organization.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            End With
            .Add(OrganizationUnitId)

            'List Properties
            Dim lp As ListPropertyInfo

            ' Each RelationshipPair maps a property here to one on the child notifications, so the
            ' child collection is keyed by this queue's three key values. ServiceQueueName maps to
            ' the child's ServiceQueue, not a same-named property. Cascade propagation applies to
            ' all three pairs.
            lp = New ListPropertyInfo
            With lp
                .Name = "Notifications"
                .Type = GetType(INotificationserviceNotifications)
                .PropertyType = PropertyTypeEnum.CollectionList
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotifications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("ServiceQueueName", "ServiceQueue", True, ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            .Add(lp)

        End With

        ' The built schema is registered with the collection only after every property has been
        ' added.
        Schemas.Add(schema)


    End Sub

    ''' <summary>
    ''' Resolves the concrete item type and looks for a public shared PropertyDescriptors, including
    ''' inherited ones through FlattenHierarchy. If the type has none, it falls back to plain
    ''' TypeDescriptor reflection. When the mapped type is the item class below, this returns that
    ''' class's ordered, bindable-only list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim dataObjectType As Type
        dataObjectType = App.GetAPITypeForInterface(GetType(INotificationserviceNotificationQueue))
        Dim inf As Reflection.MethodInfo
        inf = dataObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If inf Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(dataObjectType)
        Return DirectCast(inf.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

End Class

''' <summary>
''' One notification queue record. Every value lives in the base object's storage and is reached by
''' schema property name.
''' </summary>
<Global.System.Serializable(), _
Global.System.ComponentModel.Description("Notificationservice Notification Queue")> _
Public Class NotificationserviceNotificationQueue
    Inherits BusinessObject
    Implements _
        CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationQueue

#Region "Constructors"
    Public Sub New()

        MyBase.New()


    End Sub

    ''' <summary>
    ''' Creates an item owned by a collection with no backing data row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub

    Public Sub New(ByVal info As Global.System.Runtime.[Serialization].SerializationInfo, ByVal context As global.System.Runtime.[Serialization].StreamingContext)
        MyBase.New(info, context)

    End Sub

#End Region

    ''' <summary>
    ''' Points the item back at its collection type so the base can find the schema and container
    ''' for this record.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(NotificationserviceNotificationQueues)
        End Get
    End Property

#Region "Object Properties"

    Public Overridable Property OrganizationId() As CALNENIX.API.Core.ICode Implements INotificationserviceNotificationQueue.OrganizationId
        Get
            Return DirectCast(Getter("OrganizationId"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter passes True as Getter's second argument, unlike OrganizationId, and casts the
    ''' result to String. The setter looks up Value in the List of the current OrganizationId code.
    ''' OrganizationId must already hold a code object before this setter is used.
    ''' </summary>
    Public Property OrganizationIdString() As String
        Get
            Return CType(Getter("OrganizationId", True), String)
        End Get
        Set(ByVal Value As String)
            OrganizationId = OrganizationId.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As CALNENIX.API.Core.ICode Implements INotificationserviceNotificationQueue.OrganizationUnitId
        Get
            Return DirectCast(Getter("OrganizationUnitId"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Works like OrganizationIdString: the setter searches the list of the current
    ''' OrganizationUnitId code, so that property must already be set.
    ''' </summary>
    Public Property OrganizationUnitIdString() As String
        Get
            Return CType(Getter("OrganizationUnitId", True), String)
        End Get
        Set(ByVal Value As String)
            OrganizationUnitId = OrganizationUnitId.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Part of the composite key and also the value passed to child notifications as ServiceQueue.
    ''' </summary>
    Public Overridable Property ServiceQueueName() As String Implements INotificationserviceNotificationQueue.ServiceQueueName
        Get
            Return DirectCast(Getter("ServiceQueueName"), [String])
        End Get
        Set(ByVal Value As [String])
            Setter("ServiceQueueName", Value)
        End Set
    End Property

    Public Overridable Property ServiceQueueDescription() As String Implements INotificationserviceNotificationQueue.ServiceQueueDescription
        Get
            Return DirectCast(Getter("ServiceQueueDescription"), [String])
        End Get
        Set(ByVal Value As [String])
            Setter("ServiceQueueDescription", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag() As Boolean Implements INotificationserviceNotificationQueue.ActiveFlag
        Get
            ' CType converts the stored value to Boolean. If Getter returns Nothing, the result is
            ' False, not the schema default True.
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' No setter here even though the schema marks AddedBy ReadWrite; the value can only be read
    ''' through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements INotificationserviceNotificationQueue.AddedBy
        Get
            Return DirectCast(Getter("AddedBy"), [String])
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements INotificationserviceNotificationQueue.AddedOn
        Get
            ' If Getter returns Nothing, CType yields the default Date. ChangedOn, which the
            ' schema does not require, is the more likely case to meet this.
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements INotificationserviceNotificationQueue.ChangedBy
        Get
            Return DirectCast(Getter("ChangedBy"), [String])
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements INotificationserviceNotificationQueue.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements INotificationserviceNotificationQueue.ConcurrencyId
        Get
            ' Read-only here; the value is kept in the base storage under the ConcurrencyId schema
            ' name.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

#End Region
#Region "List Properties"

    ''' <summary>
    ''' Returns the child collection defined by the schema's Notifications relationship, keyed by
    ''' this record's three key values.
    ''' </summary>
    Public Overridable ReadOnly Property Notifications() As INotificationserviceNotifications Implements INotificationserviceNotificationQueue.Notifications
        Get
            Return DirectCast(Getter("Notifications"), INotificationserviceNotifications)
        End Get
    End Property

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Builds the descriptor list used for binding. Only properties carrying Bindable(True) are
    ''' kept, and they are ordered by the names listed here.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim propertyNames() As [String]
        Dim attArray() As Attribute
        ' A VB array bound is the upper index, so (9) gives 10 slots, one for each name below.
        propertyNames = New [String](9) {}
        attArray = New Attribute(0) {}
        propertyNames(0) = "OrganizationId"
        propertyNames(1) = "OrganizationUnitId"
        propertyNames(2) = "ServiceQueueName"
        propertyNames(3) = "ServiceQueueDescription"
        propertyNames(4) = "ActiveFlag"
        propertyNames(5) = "AddedBy"
        propertyNames(6) = "AddedOn"
        propertyNames(7) = "ChangedBy"
        propertyNames(8) = "ChangedOn"
        propertyNames(9) = "ConcurrencyId"

        attArray(0) = New System.ComponentModel.BindableAttribute(True)

        Dim props As System.ComponentModel.PropertyDescriptorCollection
        props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(INotificationserviceNotificationQueue)), attArray)

        ' Sort puts the ten listed names first in this order; any other bindable properties, such
        ' as Notifications or the String variants, follow in alphabetical order.
        Return props.Sort(propertyNames)

    End Function

#End Region

End Class

End Namespace
