' Describes read-only records of the NTS_NOTIFICATION_PROCESS table to a schema-driven business
' object framework, as a typed list class and an item class. The list's InitializeClass resolves
' the interface and concrete types through [Global].App, and InitializeSchema then builds one
' Schema that maps each property name to a column and declares two relationships.
' Fill(NotificationId, NotificationProcessId) rebuilds the filter from both key values before the
' inherited Fill loads rows. Each item property reads its value by name through Getter, so those
' names must match the schema entries exactly. Both classes' PropertyDescriptors give data-binding
' code the twelve data properties in a fixed order.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo
Imports CALNENIX.Enumerations

Namespace NotificationServiceInfo
    ''' <summary>
    ''' Typed collection over the inherited BusinessObjectCollection: Item, Add, AddNew and Remove
    ''' shadow or wrap the base members so callers work with INotificationserviceNotificationProcess
    ''' rather than the base item type.
    ''' </summary>
    <Serializable()> _
    <Description("A collection of Notificationservice Notification Process objects")> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class NotificationserviceNotificationProcessList
        Inherits BusinessObjectCollection
        Implements INotificationserviceNotificationProcessList

#Region "Constructors"

        ''' <summary>
        ''' No extra setup is done here; the base class's parameterless constructor runs implicitly.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A list created as a named child of another object keeps that name, because
        ''' InitializeClass only assigns its default name when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor for the Serializable attribute; restoring state is left
        ''' entirely to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region
#Region "Protected Methods"

        ''' <summary>
        ''' Stores the list and item interfaces and their concrete types in inherited fields.
        ''' InitializeSchema reads _ListInterface.FullName, so these fields must be set before the
        ''' schema is built or that call fails on a null type.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "NotificationserviceNotificationProcessList"
            CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
            _ListInterface = GetType(INotificationserviceNotificationProcessList)
            ' The concrete type comes from the application's interface-to-type mapping, not from
            ' this file, so the mapping decides which class is actually used.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(INotificationserviceNotificationProcess)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Builds the column map for the table in a fixed order: twelve data properties and then
        ''' two list properties. The finished schema is registered in Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim s As ISchema

            s = New Schema()
            ' The schema is named after the list interface's full name rather than after the
            ' table.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Notificationservice Notification Process"
            'Set table name
            s.TableName = "NTS_NOTIFICATION_PROCESS"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'Add property infos
            Dim pi As LongValuePropertyInfo
            'NotificationId
            pi = New LongValuePropertyInfo
            With pi
                .Name = "NotificationId"
                .ColumnName = "NOTIFICATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Notification Id"
                .Description = "This value property displays the notification ID."
                .IsValueType = True
                ' NotificationId and NotificationProcessId carry KeyPosition 1 and 2, forming a
                ' composite key; the typed Fill overload filters on exactly these two values.
                .KeyPosition = 1
                ' The permitted range is twelve nines in either direction, well inside the range
                ' of Long.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(pi)
            'NotificationProcessId
            pi = New LongValuePropertyInfo
            With pi
                .Name = "NotificationProcessId"
                .ColumnName = "NOTIFICATION_PROCESS_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Notification Process Id"
                .Description = "This value property displays the notification process ID."
                .IsValueType = True
                .KeyPosition = 2
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                ' This key is declared with the TypeRef "bigint", while NotificationId above uses
                ' "NUMERIC_ID"; both are exposed as Long.
                .TypeRef = "bigint"
            End With
            s.Add(pi)
            'Sessionid
            Dim String_pi As StringValuePropertyInfo
            String_pi = New StringValuePropertyInfo
            With String_pi
                .Name = "Sessionid"
                .ColumnName = "SESSIONID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sessionid"
                .Description = "This value property displays the session ID."
                .IsValueType = True
                ' The session value is held as a string of at most 41 characters, even though its
                ' TypeRef is "uniqueidentifier".
                .MaxLength = 41
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "uniqueidentifier"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(String_pi)
            'ProcessStartDate
            Dim Date_pi As DateValuePropertyInfo
            Date_pi = New DateValuePropertyInfo
            With Date_pi
                .Name = "ProcessStartDate"
                .ColumnName = "PROCESS_START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Process Start Date"
                .Description = "This value property displays the process start date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(Date_pi)
            'ProcessEndDate
            Date_pi = New DateValuePropertyInfo
            With Date_pi
                .Name = "ProcessEndDate"
                .ColumnName = "PROCESS_END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Process End Date"
                .Description = "This value property displays the process end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(Date_pi)
            'TotalProcessingSeconds
            String_pi = New StringValuePropertyInfo
            ' This count is declared and exposed as a String with at most 4 characters, even
            ' though its TypeRef is "int", so callers must parse it before doing arithmetic.
            With String_pi
                .Name = "TotalProcessingSeconds"
                .ColumnName = "TOTAL_PROCESSING_SECONDS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Total Processing Seconds"
                .Description = "This value property displays the total time it took to process the notification event, in seconds."
                .IsValueType = True
                .MaxLength = 4
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "int"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(String_pi)
            'MessageTotal
            String_pi = New StringValuePropertyInfo
            With String_pi
                .Name = "MessageTotal"
                .ColumnName = "MESSAGE_TOTAL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Total"
                .Description = "This value property displays the total number of messages sent by the notification event."
                .IsValueType = True
                ' The default is the string "0" rather than a number, matching the String type
                ' declared for this property.
                .DefaultValue = "0"
                .MaxLength = 8
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "bigint"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(String_pi)
            'AddedBy
            String_pi = New StringValuePropertyInfo
            With String_pi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' Of the four audit columns, only AddedBy and AddedOn are marked required;
                ' ChangedBy and ChangedOn may be empty.
                .IsRequired = True
                .MaxLength = 20
                ' AddedBy and ChangedBy are limited to 20 characters and carry an uppercase
                ' capitalization rule.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            s.Add(String_pi)
            'AddedOn
            Date_pi = New DateValuePropertyInfo
            With Date_pi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated once, when this schema is built, not when a record
                ' is created. If the schema object is kept past midnight, the default stays at the
                ' earlier day.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(Date_pi)
            'ChangedBy
            String_pi = New StringValuePropertyInfo
            With String_pi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            s.Add(String_pi)
            'ChangedOn
            Date_pi = New DateValuePropertyInfo
            With Date_pi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(Date_pi)
            'ConcurrencyId
            pi = New LongValuePropertyInfo
            With pi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' The concurrency ID is required and defaults to 0.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(pi)
            'ProcessDetails
            Dim lpi As ListPropertyInfo
            lpi = New ListPropertyInfo
            ' Child list of process details. Both key values are paired with same-named fields on
            ' the target, with one-way propagation to the target, and the relationship is marked
            ' WholeToParts.
            With lpi
                .Name = "ProcessDetails"
                .Type = GetType(INotificationserviceNotificationProcessDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ProcessDetails"
                .Description = "This list property displays the process details."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotificationProcessDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("NotificationId", "NotificationId", True, ValuePropogationFlags.OneWayToTarget))
                .Relationship.Add(New RelationshipPair("NotificationProcessId", "NotificationProcessId", True, ValuePropogationFlags.OneWayToTarget))
                .Relationship.RelationshipType = RelationshipTypeEnum.WholeToParts
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            s.Add(lpi)
            'NotificationInfo
            lpi = New ListPropertyInfo
            ' Association to the parent notification, matched only on NotificationId with no value
            ' propagation and at most one occurrence. The property type is the single-item
            ' interface, while the target collection is the plural notifications interface.
            With lpi
                .Name = "NotificationInfo"
                .Type = GetType(INotificationserviceNotification)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays information about the notification."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotifications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("NotificationId", "NotificationId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            s.Add(lpi)

            ' Registers the schema with the inherited Schemas collection; the schema has no effect
            ' until this call.
            Schemas.Add(s)
        End Sub

#End Region
#Region "Table Properties"
#End Region

#Region "Methods"

        ''' <summary>
        ''' Loads the list from the database using the values passed as arguments.
        ''' </summary>
        Public Overridable Overloads Sub Fill( _
                ByVal NotificationId As Long, _
                ByVal NotificationProcessId As Long _
        )
            ' Clearing the filter first keeps criteria from an earlier Fill from being combined
            ' with the new keys.
            Filter.Reset()
            ' The key is passed as text through CStr; for example, NotificationId 42 is added as
            ' "42".
            Filter.Add("NotificationId", CStr(NotificationId))
            Filter.Add("NotificationProcessId", CStr(NotificationProcessId))
            ' The parameterless inherited Fill then loads rows using the filter just built.
            Fill()
        End Sub

        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As INotificationserviceNotificationProcess
            Get
                ' An out-of-range index returns Nothing instead of throwing. For example, with 3
                ' items, index 3 or -1 gives Nothing and index 2 gives the last item.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), INotificationserviceNotificationProcess)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Returns Count - 1 as the new item's index, which holds only if the base Add appends the
        ''' item at the end.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As INotificationserviceNotificationProcess) As Integer
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates and new instance of INotificationserviceNotificationProcess and adds it to the list.
        ''' </summary>
        Public Shadows Function AddNew() As INotificationserviceNotificationProcess
            ' The base AddNew creates the item; this overload only casts the result to the typed
            ' interface.
            Return CType(MyBase.AddNew(), INotificationserviceNotificationProcess)
        End Function
        ''' <summary>
        ''' Creates and new instance of INotificationserviceNotificationProcess.
        ''' </summary>
        Public Shadows Function CreateNew() As INotificationserviceNotificationProcess Implements INotificationserviceNotificationProcessList.CreateNew
            ' Unlike AddNew, this goes through BaseCreateNew and then explicitly sets
            ' IsNewObjectFlag, so the returned object is marked as new.
            Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
            newObject.IsNewObjectFlag = True
            Return CType(newObject, INotificationserviceNotificationProcess)
        End Function

        Public Shadows Sub Remove(ByVal Item As INotificationserviceNotificationProcess)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Finds the concrete item type and, through reflection, calls its public static
        ''' PropertyDescriptors. FlattenHierarchy also finds one declared on a base class. If no
        ''' such method exists, the framework's TypeDescriptor properties for that type are returned
        ''' instead.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim mi As MethodInfo
            Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(INotificationserviceNotificationProcess))
            mi = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(itemType)
            End If
            ' Invoke is passed Nothing as the target and as the arguments, because the method is
            ' static and takes no parameters.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Single record of the table. Every public property is read-only, and each reads its value by
    ''' schema property name through the inherited Getter.
    ''' </summary>
    <Serializable()> _
    <Description("Notificationservice Notification Process")> _
    Public Class NotificationserviceNotificationProcess
        Inherits BusinessObject
        Implements INotificationserviceNotificationProcess

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region
#Region "Public Properties"

#End Region
#Region "Properties"

        ''' <summary>
        ''' Links the item back to its typed list class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(NotificationserviceNotificationProcessList)
            End Get
        End Property

        ''' <summary>
        ''' Getter's result is converted implicitly to Long. A misspelled name here would not be
        ''' caught at compile time, only when the property is read.
        ''' </summary>
        Public Overridable ReadOnly Property NotificationId() As Long
            Get
                Return Getter("NotificationId")
            End Get
        End Property

        Public Overridable ReadOnly Property NotificationProcessId() As Long
            Get
                Return Getter("NotificationProcessId")
            End Get
        End Property

        Public Overridable ReadOnly Property Sessionid() As String
            Get
                Return Getter("Sessionid")
            End Get
        End Property

        Public Overridable ReadOnly Property ProcessStartDate() As Date
            Get
                Return Getter("ProcessStartDate")
            End Get
        End Property

        Public Overridable ReadOnly Property ProcessEndDate() As Date
            Get
                Return Getter("ProcessEndDate")
            End Get
        End Property

        ''' <summary>
        ''' Returned as a String, matching the schema's String declaration for this column.
        ''' </summary>
        Public Overridable ReadOnly Property TotalProcessingSeconds() As String
            Get
                Return Getter("TotalProcessingSeconds")
            End Get
        End Property

        Public Overridable ReadOnly Property MessageTotal() As String
            Get
                Return Getter("MessageTotal")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Returns the child collection described by the ProcessDetails relationship in the schema.
        ''' </summary>
        Public Overridable ReadOnly Property ProcessDetails() As INotificationserviceNotificationProcessDetails
            Get
                Return Getter("ProcessDetails")
            End Get
        End Property

        ''' <summary>
        ''' Returns the associated notification named by the NotificationInfo list property in the
        ''' schema.
        ''' </summary>
        Public Overridable ReadOnly Property NotificationInfo() As INotificationserviceNotification
            Get
                Return Getter("NotificationInfo")
            End Get
        End Property

#End Region
#Region "Methods"

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The props array has twelve slots (indices 0 to 11), one for each data property. The
            ' two list properties are not included.
            Dim props(11) As String
            Dim attrs(0) As Attribute

            props(0) = "NotificationId"
            props(1) = "NotificationProcessId"
            props(2) = "Sessionid"
            props(3) = "ProcessStartDate"
            props(4) = "ProcessEndDate"
            props(5) = "TotalProcessingSeconds"
            props(6) = "MessageTotal"
            props(7) = "AddedBy"
            props(8) = "AddedOn"
            props(9) = "ChangedBy"
            props(10) = "ChangedOn"
            props(11) = "ConcurrencyId"
            ' Only properties that carry Bindable(True) are requested from the type cache.
            attrs(0) = New BindableAttribute(True)

            ' Sort(props) orders the descriptors by the names in props, so the order of this array
            ' is the order that binding code sees.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(INotificationserviceNotificationProcess)), attrs).Sort(props)
        End Function

#End Region

    End Class

End Namespace
