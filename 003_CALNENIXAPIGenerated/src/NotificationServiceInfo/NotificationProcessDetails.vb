Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Security.Permissions

Imports [Global]
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace NotificationServiceInfo

    ''' <summary>
    ''' <para>
    ''' Provides access to the service layer for NotificationserviceNotificationProcessDetail instances.  This collection uses the data 
    ''' portal to retrieve information from the database via business logic.
    ''' </para>
    ''' </summary>
    <System.Serializable, ListBindable(True), Description("A collection of Notificationservice Notification Process Detail objects"), Bindable(True)> Public Class NotificationserviceNotificationProcessDetails
        Inherits BusinessObjectCollection
        Implements INotificationserviceNotificationProcessDetails

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of a collection of NotificationserviceNotificationProcessDetail instances.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new instance of a collection of NotificationserviceNotificationProcessDetail instances filtered or 
        ''' restricted to only those accessible by the specified organization context and (optionally) organizational unit context.  
        ''' </summary>
        ''' <param name="OrgId">
        ''' The organizational context for the collection - limiting access to the scope or boundary of the specified organization's data.
        ''' </param>
        ''' <param name="OrgUnitId">
        ''' The organizational unit context for the collection - limiting access to the scope or boundary of the specified organizational unit's data.
        ''' </param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' This version of the constructor automatically sets the Name and ParentObject values 
        ''' of the new object. This is to facilitate dynamic object creation. 
        ''' </summary>
        ''' <param name="Name">
        ''' The value passed through the Name parameter is set into the Name property by this constructor. 
        ''' This is used to specify the instance name when it is added to the SubordinateObjects collection of the parent object.        ''' </param>
        ''' <param name="ParentObject">
        ''' The value passed through the ParentObject parameter is set into the ParentObject property of the new instance.  This 
        ''' parent object reference is required for the subordinate instance to find its way back to the root of the object model to
        ''' perform validation and other distributed processing.
        ''' </param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Used to reconstitute the object from disk or other serialization store.  Not generally called by applications.
        ''' </summary>
        ''' <param name="info">The structure containing all the serialized data for the object.</param>
        ''' <param name="context">The source and destination of the serialized stream.</param>
        ''' <remarks>Deserialization constructor</remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Object Initialization "

        ''' <summary>
        ''' A name already given through the Name/ParentObject constructor is kept, and the default
        ''' applies only when Name is empty. The concrete list and item types come from App using
        ''' the interfaces, so a registered subclass can replace them. InitializeSchema reads
        ''' _ListInterface.FullName, so _ListInterface must be set before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "NotificationserviceNotificationProcessDetails"
            CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
            _ListInterface = GetType(INotificationserviceNotificationProcessDetails)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(INotificationserviceNotificationProcessDetail)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

        ''' <summary>
        ''' Retrieves an object from the collection using a zero-based ordinal value.
        ''' </summary>
        ''' <param name="nIndex">A zero based ordinal value.</param>
        ''' <value>The object at the corresponding offset in the collection.</value>
        ''' <returns>The object at the corresponding offset in the collection.</returns>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As INotificationserviceNotificationProcessDetail Implements INotificationserviceNotificationProcessDetails.Item
            Get
                ' An index outside 0 to Count - 1 returns Nothing instead of throwing. This
                ' includes negative numbers and any index on an empty collection. Callers must
                ' check for Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex),INotificationserviceNotificationProcessDetail)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the Collection based on the search criteria of the Identifiers passed in. 
        ''' </summary>
        ''' <param name= "NotificationId" >The search criteria for the NotificationId </param>
        ''' <param name= "NotificationProcessId" >The search criteria for the NotificationProcessId </param>
        ''' <param name= "NotificationProcessDetailId" >The search criteria for the NotificationProcessDetailId </param>
        Public Overridable Overloads Sub Fill(ByVal NotificationId As Long,ByVal NotificationProcessId As Long,ByVal NotificationProcessDetailId As Long)
            ' The filter is cleared first so that criteria from an earlier Fill are not combined
            ' with these three. The keys are added in the same order as KeyPosition 1 to 3 in the
            ' schema. They are passed as text, so a key of 0 filters on "0" rather than being left
            ' out.
            Filter.Reset()
            Filter.Add("NotificationId", CStr(NotificationId))
            Filter.Add("NotificationProcessId", CStr(NotificationProcessId))
            Filter.Add("NotificationProcessDetailId", CStr(NotificationProcessDetailId))
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing instance of the NotificationserviceNotificationProcessDetail to this collection.
        ''' </summary>
        ''' <param name="Item">A reference to an existing NotificationserviceNotificationProcessDetail instance.</param>
        ''' <returns>An integer representing the zero-based ordinal position of the new NotificationserviceNotificationProcessDetail instance in the collection.</returns>
        Public Overloads Function Add(ByVal Item As INotificationserviceNotificationProcessDetail) As Integer Implements INotificationserviceNotificationProcessDetails.Add
            MyBase.Add(DirectCast(Item,IBusinessObject))
            ' This assumes the base Add appends to the end, so the new item's index is Count - 1.
            ' For example, adding to a collection of 3 items returns 3.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates a new NotificationserviceNotificationProcessDetail instance as a member of this collection.
        ''' </summary>
        Public Overloads Function AddNew() As INotificationserviceNotificationProcessDetail Implements INotificationserviceNotificationProcessDetails.AddNew
            ' The cast calls BindingList's own AddNew, not this method. This method shadows it
            ' with the same signature, so calling AddNew here without the cast would call itself
            ' forever. The base AddNew adds the created item to the list before it returns.
            Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(),INotificationserviceNotificationProcessDetail)
        End Function

        ''' <summary>
        ''' Creates a new NotificationserviceNotificationProcessDetail instance without adding it to this collection.
        ''' </summary>
        Public Function CreateNew() As INotificationserviceNotificationProcessDetail Implements INotificationserviceNotificationProcessDetails.CreateNew
            Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The instance is flagged as new but is not added to this collection. The caller must
            ' add it, or it will not be part of this list.
            Obj.IsNewObjectFlag = True
            Return DirectCast(Obj,INotificationserviceNotificationProcessDetail)
        End Function

        ''' <summary>
        ''' Removes the specified instance of NotificationserviceNotificationProcessDetail from the collection.
        ''' </summary>
        ''' <param name="Item">A reference to the NotificationserviceNotificationProcessDetail instance to be removed.</param>
        Public Overloads Sub Remove(ByVal Item As INotificationserviceNotificationProcessDetail) Implements INotificationserviceNotificationProcessDetails.Remove
            MyBase.Remove(DirectCast(Item,IBusinessObject))
        End Sub

        Protected Overloads Overrides Sub InitializeSchema()
            Dim mySchema As ISchema
            mySchema = New Schema
            ' The schema is named after the list interface, not the class, so a registered
            ' subclass shares this name.
            mySchema.Name = _ListInterface.FullName
            mySchema.ItemCaption = "Notificationservice Notification Process Detail"
            mySchema.TableName = "NTS_NOTIFICATION_PROCESS_DETAIL"
            mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            Dim spvNotificationId As LongValuePropertyInfo
            spvNotificationId = New LongValuePropertyInfo
            With spvNotificationId
                .Name = "NotificationId"
                .ColumnName= "NOTIFICATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Notification Id"
                .Description = "This value property displays the notification ID."
                .IsValueType = True
                ' KeyPosition 1, 2 and 3 make up the record's three-part key. The order matches
                ' the arguments of Fill.
                .KeyPosition = 1
                ' This limits the value to 12 decimal digits, either sign. It is far narrower than
                ' the range of Long, so a value such as 1,000,000,000,000 falls outside it. The
                ' same range is used for all three keys and ConcurrencyId.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                mySchema.Add(spvNotificationId)
            End With
            Dim spvNotificationProcessId As LongValuePropertyInfo
            spvNotificationProcessId = New LongValuePropertyInfo
            With spvNotificationProcessId
                .Name = "NotificationProcessId"
                .ColumnName= "NOTIFICATION_PROCESS_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Notification Process Id"
                .Description = "This value property displays the notification process ID."
                .IsValueType = True
                .KeyPosition = 2
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "bigint"
                mySchema.Add(spvNotificationProcessId)
            End With
            Dim spvNotificationProcessDetailId As LongValuePropertyInfo
            spvNotificationProcessDetailId = New LongValuePropertyInfo
            With spvNotificationProcessDetailId
                .Name = "NotificationProcessDetailId"
                .ColumnName= "NOTIFICATION_PROCESS_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Notification Process Detail Id"
                .Description = "This value property displays the notification process detail ID."
                .IsValueType = True
                .KeyPosition = 3
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "bigint"
                mySchema.Add(spvNotificationProcessDetailId)
            End With
            Dim spvUniqueid As StringValuePropertyInfo
            spvUniqueid = New StringValuePropertyInfo
            With spvUniqueid
                .Name = "Uniqueid"
                .ColumnName= "UNIQUEID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Uniqueid"
                .Description = "This value property displays the unique ID."
                .IsValueType = True
                ' 41 characters leaves room for the text form of a uniqueidentifier.
                .MaxLength = 41
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "uniqueidentifier"
                .IsAvailableforAdvancedSearch = True
                mySchema.Add(spvUniqueid)
            End With
            Dim spvEmailAddress As StringValuePropertyInfo
            spvEmailAddress = New StringValuePropertyInfo
            With spvEmailAddress
                .Name = "EmailAddress"
                .ColumnName= "EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Email Address"
                .Description = "This value property displays the email address."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "EMAIL_ADDRESS"
                .IsAvailableforAdvancedSearch = True
                mySchema.Add(spvEmailAddress)
            End With
            Dim spvSendStatusMessage As StringValuePropertyInfo
            spvSendStatusMessage = New StringValuePropertyInfo
            With spvSendStatusMessage
                .Name = "SendStatusMessage"
                .ColumnName= "SEND_STATUS_MESSAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Send Status Message"
                ' Every property on the item class is read-only. Values arrive only through the
                ' loaded row.
                .Description = "This value property displays a read-only status message providing additional information about the mail message."
                .IsValueType = True
                ' 8000 is the largest length SQL Server allows for varchar without using max.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                mySchema.Add(spvSendStatusMessage)
            End With
            Dim spvAddedBy As StringValuePropertyInfo
            spvAddedBy = New StringValuePropertyInfo
            With spvAddedBy
                .Name = "AddedBy"
                .ColumnName= "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required and follows the uppercase rule. ChangedBy follows the same
                ' rule but is not required, so it stays empty until a change is recorded.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
                mySchema.Add(spvAddedBy)
            End With
            Dim dpvAddedOn As DateValuePropertyInfo
            dpvAddedOn = New DateValuePropertyInfo
            With dpvAddedOn
                .Name = "AddedOn"
                .ColumnName= "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is read once, when InitializeSchema runs, and its time part is
                ' midnight. The default does not follow the clock after that. A record made from
                ' this schema on a later day still gets the date the schema was built.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                mySchema.Add(dpvAddedOn)
            End With
            Dim spvChangedBy As StringValuePropertyInfo
            spvChangedBy = New StringValuePropertyInfo
            With spvChangedBy
                .Name = "ChangedBy"
                .ColumnName= "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
                mySchema.Add(spvChangedBy)
            End With
            Dim dpvChangedOn As DateValuePropertyInfo
            dpvChangedOn = New DateValuePropertyInfo
            With dpvChangedOn
                .Name = "ChangedOn"
                .ColumnName= "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                mySchema.Add(dpvChangedOn)
            End With
            Dim spvConcurrencyId As LongValuePropertyInfo
            spvConcurrencyId = New LongValuePropertyInfo
            With spvConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName= "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId is required, and new records start at 0.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
                mySchema.Add(spvConcurrencyId)
            End With
            Dim scpSendStatusCode As CodePropertyInfo
            scpSendStatusCode = New CodePropertyInfo
            With scpSendStatusCode
                .Name = "SendStatusCode"
                .ColumnName= "SEND_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(AppCode)
                .Caption = "Send Status Code"
                .Description = "This code property displays the Send Status code."
                .AccessModifier = AccessModifiers.Public
                ' This limits the code lookup to codes of type SEND_STATUS.
                .Parameters.Add(New CodeParameter("Type","SEND_STATUS",False))
                ' New records start with the send status "NOT SENT".
                .DefaultValue = "NOT SENT"
                mySchema.Add(scpSendStatusCode)
            End With
            ' The schema is registered only after every property has been added to it.
            Schemas.Add(mySchema)
        End Sub

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim descriptorMethod As MethodInfo
            Dim itemType As Type = App.GetAPITypeForInterface(GetType(INotificationserviceNotificationProcessDetail))
            ' FlattenHierarchy lets a shared PropertyDescriptors declared on a base class be found
            ' when the registered item type is a subclass. Invoke passes no target and no
            ' arguments, so the method it finds must be Shared and take no parameters. If several
            ' public shared overloads share that name, GetMethod throws instead of returning
            ' Nothing.
            descriptorMethod = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, the plain reflected properties are returned.
            ' They come in the TypeDescriptor's order, not the display order set on the item
            ' class.
            If descriptorMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(itemType)
            End If
            Return DirectCast(descriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class

    ''' <summary>
    ''' <para>
    ''' An instance of the NotificationserviceNotificationProcessDetail object. This object is a generated object and defines the basic
    ''' properties and behaviors required to define and implement the object. This object is designed to
    ''' be further customized by a developer. 
    ''' </para>
    ''' </summary>
    <System.Serializable, Description("Notificationservice Notification Process Detail")> Public Class NotificationserviceNotificationProcessDetail
        Inherits BusinessObject
        Implements INotificationserviceNotificationProcessDetail

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New( ByVal Container As IBusinessObjectCollection)
            ' Nothing is cast to DataRow to choose the base constructor that takes a container and
            ' a row. The item starts attached to the container but with no loaded row. An untyped
            ' Nothing would not pick that constructor clearly.
            MyBase.New(Container,DirectCast(Nothing,DataRow))
        End Sub

        Public Sub New( ByVal Container As IBusinessObjectCollection,ByVal Row As DataRow)
            MyBase.New(Container,Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Used to reconstitute the object from disk or other serialization store.  Not generally called by applications.
        ''' </summary>
        ''' <param name="info">The structure containing all the serialized data for the object.</param>
        ''' <param name="context">The source and destination of the serialized stream.</param>
        ''' <remarks>Deserialization constructor</remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Object Initialization "

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' This ties each item to its collection type.
                Return GetType(NotificationserviceNotificationProcessDetails)
            End Get
        End Property

#End Region

#Region " Properties "


        ''' <summary>
        ''' This value property displays the notification ID.
        ''' </summary>
        Public Overridable ReadOnly Property NotificationId() As Long Implements INotificationserviceNotificationProcessDetail.NotificationId
            Get
                ' If Getter returns Nothing, CType turns it into 0 for Long. The other value-type
                ' properties follow the same rule: DateTime gives its minimum value. If Getter
                ' returns a value that is neither Nothing nor convertible, CType throws.
                Return CType(Getter("NotificationId"),Long)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the notification process ID.
        ''' </summary>
        Public Overridable ReadOnly Property NotificationProcessId() As Long Implements INotificationserviceNotificationProcessDetail.NotificationProcessId
            Get
                Return CType(Getter("NotificationProcessId"),Long)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the notification process detail ID.
        ''' </summary>
        Public Overridable ReadOnly Property NotificationProcessDetailId() As Long Implements INotificationserviceNotificationProcessDetail.NotificationProcessDetailId
            Get
                Return CType(Getter("NotificationProcessDetailId"),Long)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the unique ID.
        ''' </summary>
        Public Overridable ReadOnly Property Uniqueid() As String Implements INotificationserviceNotificationProcessDetail.Uniqueid
            Get
                Return CType(Getter("Uniqueid"),String)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the email address.
        ''' </summary>
        Public Overridable ReadOnly Property EmailAddress() As String Implements INotificationserviceNotificationProcessDetail.EmailAddress
            Get
                Return CType(Getter("EmailAddress"),String)
            End Get
        End Property


        ''' <summary>
        ''' This code property displays the Send Status code.
        ''' </summary>
        Public Overridable ReadOnly Property SendStatusCode() As ICode Implements INotificationserviceNotificationProcessDetail.SendStatusCode
            Get
                ' DirectCast passes Nothing through but throws if the stored value is not an
                ' ICode.
                Return DirectCast(Getter("SendStatusCode"),ICode)
            End Get
        End Property
        Public ReadOnly Property SendStatusCodeString() As String
            Get
                ' This reads the code through the two-argument Getter and returns it as a String.
                ' It is not part of the interface, unlike SendStatusCode.
                Return CType(Getter("SendStatusCode",True),String)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays a read-only status message providing additional information about the mail message.
        ''' </summary>
        Public Overridable ReadOnly Property SendStatusMessage() As String Implements INotificationserviceNotificationProcessDetail.SendStatusMessage
            Get
                Return CType(Getter("SendStatusMessage"),String)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the name of the person who created the record.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements INotificationserviceNotificationProcessDetail.AddedBy
            Get
                Return CType(Getter("AddedBy"),String)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the date the record was created.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As DateTime Implements INotificationserviceNotificationProcessDetail.AddedOn
            Get
                Return CType(Getter("AddedOn"),DateTime)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the name of the person who last modified the record.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy() As String Implements INotificationserviceNotificationProcessDetail.ChangedBy
            Get
                Return CType(Getter("ChangedBy"),String)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the date the record was last modified.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements INotificationserviceNotificationProcessDetail.ChangedOn
            Get
                Return CType(Getter("ChangedOn"),DateTime)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the concurrency ID.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements INotificationserviceNotificationProcessDetail.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"),Long)
            End Get
        End Property

#End Region

#Region "Schema Definitions"
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' This is the display order. It differs from the order the properties are added in
            ' InitializeSchema, because SendStatusCode is shown right after EmailAddress instead
            ' of last. A property left off this list is not given a place here.
            Dim propertySortOrder As String() = { _
                 "NotificationId", _
                 "NotificationProcessId", _
                 "NotificationProcessDetailId", _
                 "Uniqueid", _
                 "EmailAddress", _
                 "SendStatusCode", _
                 "SendStatusMessage", _
                 "AddedBy", _
                 "AddedOn", _
                 "ChangedBy", _
                 "ChangedOn", _
                 "ConcurrencyId"}

            ' Only properties that match BindableAttribute(True) are returned, and they are then
            ' sorted by the list above. The concrete type is resolved from the interface, the same
            ' way the collection does it.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(INotificationserviceNotificationProcessDetail)), _
                                               New Attribute() {New BindableAttribute(True)}).Sort(propertySortOrder)
        End Function
#End Region

    End Class
End Namespace
