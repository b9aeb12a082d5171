' Defines the typed collection of sent-message records and the schema that maps them to database
' columns. InitializeClass sets the collection's name and namespace, records the list and item
' interfaces, and resolves each interface to a concrete type through
' Global.App.GetAPITypeForInterface. InitializeSchema reads _ListInterface for the schema name, so
' it relies on InitializeClass having set that field first. The schema maps thirteen value
' properties to columns of NTS_NOTIFICATION_SENT_MESSAGE and adds two list properties: Details,
' joined on MessageId, and NotificationInfo, joined on NotificationId. The remaining members are
' typed wrappers that cast the base collection's results to the item interface, plus a
' data-binding descriptor lookup that hands off to the item type.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo


Namespace NotificationServiceInfo
    ''' <summary>
    ''' A collection of Notificationservice Notification Sent Message objects
    ''' </summary>
    <Serializable(), Description("A collection of Notificationservice Notification Sent Message objects")>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class NotificationserviceNotificationSentMessages
        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages

#Region "Constructors"
        ''' <summary>
        ''' Default constructor; all set-up is left to the base class, which is where the
        ''' InitializeClass and InitializeSchema overrides below come into play.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organisation and organisation-unit identifiers straight to the base
        ''' collection, which keeps them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used for Lazy Loading support.  See the business object's Parent property.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            ' Builds the collection as a named child of ParentObject, so the base class can
            ' resolve it from the parent when it is first needed.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class restores the collection's state from info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region


#Region "Methods"
        ''' <summary>
        ''' Configures the collection by setting the default values.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            'The name is set here only if it has not been set yet, so that
            'it is available before the base class uses it.
            If Me.Name.Length = 0 Then Me.Name = "NotificationserviceNotificationSentMessages"
            ' Tags the collection with the NotificationServiceInfo namespace value from the shared
            ' enumeration.
            Me.CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
            _ListInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages)
            ' The concrete list type is resolved from the interface at run time rather than named
            ' directly, so whatever class Global.App maps to the interface is the one that gets
            ' used.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
            ' The item type is resolved the same way; _ItemInterface is also the interface that
            ' the typed members below cast their results to.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer over the base collection, exposed through the item interface.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages.Item
            Get
                ' Only indexes from 0 to Items.Count - 1 reach the base indexer. For example, with
                ' 3 items, indexes 0 to 2 return an item, while -1 or 3 fall through to return
                ' Nothing instead of raising an error.
                If nIndex >= 0 And nIndex < Me.Items.Count Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Fills the collection with the business objects for the given message.
        ''' </summary>
        ''' <param name="MessageId">The Message Id used to retrieve items for the collection.</param>
        Public Overridable Overloads Sub Fill(ByVal MessageId As Long)
            ' The filter is reset before the MessageId criterion is added, so the fill that
            ' follows runs with this single criterion on the filter.
            Filter.Reset()
            ' The numeric id is passed to the filter as text, e.g. 42 becomes "42", matched
            ' against the MessageId property.
            Filter.Add("MessageId", CStr(MessageId))
            ' Delegates the actual loading to the parameterless Fill, which runs with the filter
            ' just built.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds a NotificationserviceNotificationSentMessage object to the collection.
        ''' </summary>
        ''' <param name="Item">The NotificationserviceNotificationSentMessage object to add to the collection.</param>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage) As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages.Add
            ' The base Add gets the item through the interface; this wrapper only adds the typed
            ' signature and the index result.
            MyBase.Add(Item)
            ' Reports the new item's index as Count - 1, which is its position when the base Add
            ' appends it. For example, adding to a collection of 2 items returns 2.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Adds a new NotificationserviceNotificationSentMessage object to the collection.
        ''' </summary>
        ''' <returns>The NotificationserviceNotificationSentMessage object that is added to the collection.</returns>
        Public Shadows Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages.AddNew
            ' Casts the base AddNew result to the item interface. DirectCast raises an
            ' InvalidCastException if the created object does not implement that interface.
            Return DirectCast(MyBase.AddNew, CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
        End Function

        ''' <summary>
        ''' Create a new NotificationserviceNotificationSentMessage object that is added to the collection.
        ''' </summary>
        ''' <returns>The NotificationserviceNotificationSentMessage object that is added to the collection.</returns>
        Public Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages.CreateNew
            Dim aBusinessObject As Core.IBusinessObject
            ' Creates the object through BaseCreateNew instead of the base AddNew that is used
            ' above.
            aBusinessObject = MyBase.BaseCreateNew
            ' Flags the object as new before handing it back, so later code can tell it apart from
            ' a loaded record.
            aBusinessObject.IsNewObjectFlag = True
            Return DirectCast(aBusinessObject, CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
        End Function

        ''' <summary>
        ''' Removes a NotificationserviceNotificationSentMessage object from the collection.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage) Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages.Remove
            ' Typed wrapper that shadows the base Remove and passes the item straight through.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Configures the schema for the object.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim aValuePropertyInfo As Core.ValuePropertyInfo
            Dim aListPropertyInfo As Core.ListPropertyInfo
            ' A fresh schema is built on every call and registered in Schemas at the end of the
            ' method.
            Dim aSchema As Core.ISchema = New Core.Schema
            ' The schema is named after the list interface's full name, which is why
            ' _ListInterface must already be set.
            aSchema.Name = _ListInterface.FullName
            aSchema.ItemCaption = "Notificationservice Notification Sent Message"
            ' Every value property below maps its ColumnName to a column of this table.
            aSchema.TableName = "NTS_NOTIFICATION_SENT_MESSAGE"
            aSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            'MessageId
            aValuePropertyInfo = New Core.LongValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.LongValuePropertyInfo)
                .Name = "MessageId"
                .ColumnName = "MESSAGE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Id"
                .Description = "This value property displays the message ID."
                .IsValueType = True
                ' MessageId is the only property in this schema given a KeyPosition, making it the
                ' record's key column; it is also the field the Details relationship joins on.
                .KeyPosition = 1
                ' The bounds are plus or minus twelve nines, far narrower than the full range of
                ' Long; the same limits are used for NotificationId and ConcurrencyId.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "bigint"
            End With
            aSchema.Add(aValuePropertyInfo)

            'NotificationId
            aValuePropertyInfo = New Core.LongValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.LongValuePropertyInfo)
                .Name = "NotificationId"
                .ColumnName = "NOTIFICATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Notification Id"
                .Description = "This value property displays the notification ID."
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            aSchema.Add(aValuePropertyInfo)

            'Sessionid
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                .Name = "Sessionid"
                .ColumnName = "SESSIONID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sessionid"
                .Description = "This value property displays the session ID."
                .IsValueType = True
                .MaxLength = 41
                .AccessModifier = AccessModifiers.Private
                ' The id is held as a String, capped at 41 characters by MaxLength.
                .TypeRef = "uniqueidentifier"
            End With
            aSchema.Add(aValuePropertyInfo)

            'Uniqueid
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                .Name = "Uniqueid"
                .ColumnName = "UNIQUEID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Uniqueid"
                .Description = "This value property displays the unique ID."
                .IsValueType = True
                ' Unlike the other string properties, apart from Attachments, Uniqueid sets no
                ' MaxLength.
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "varchar"
            End With
            aSchema.Add(aValuePropertyInfo)

            'EmailAddress
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                .Name = "EmailAddress"
                .ColumnName = "EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Email Address"
                .Description = "This value property displays the email address."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "EMAIL_ADDRESS"
            End With
            aSchema.Add(aValuePropertyInfo)

            'MessageSubject
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                .Name = "MessageSubject"
                .ColumnName = "MESSAGE_SUBJECT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Subject"
                .Description = "This value property displays the Message subject."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "varchar"
                ' MessageSubject is the only property in this schema marked as available for
                ' advanced search.
                .IsAvailableforAdvancedSearch = True
            End With
            aSchema.Add(aValuePropertyInfo)

            'MessageText
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                .Name = "MessageText"
                .ColumnName = "MESSAGE_TEXT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Text"
                .Description = "This value property displays the message text."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "varchar"
            End With
            aSchema.Add(aValuePropertyInfo)

            'AddedBy
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required, while ChangedBy below is not. Both are capped at 20
                ' characters and forced to upper case.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aValuePropertyInfo)

            'AddedOn
            aValuePropertyInfo = New Core.DateValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated when InitializeSchema runs, so the default is that
                ' day's date at midnight, fixed when the schema is built rather than when each
                ' record is created.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            aSchema.Add(aValuePropertyInfo)

            'ChangedBy
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aValuePropertyInfo)

            'ChangedOn
            aValuePropertyInfo = New Core.DateValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            aSchema.Add(aValuePropertyInfo)

            'ConcurrencyId
            aValuePropertyInfo = New Core.LongValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' ConcurrencyId is required and defaults to 0 through the next line, so a new
                ' record starts at 0 unless it is set.
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            aSchema.Add(aValuePropertyInfo)

            'Attachments
            aValuePropertyInfo = New Core.StringValuePropertyInfo
            With DirectCast(aValuePropertyInfo, Core.StringValuePropertyInfo)
                ' Attachments is the only property whose item accessor has a setter. Its empty
                ' Description and missing MaxLength leave it without those settings.
                .Name = "Attachments"
                .ColumnName = "ATTACHMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Attachments"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "varchar"
            End With
            aSchema.Add(aValuePropertyInfo)

            'Details
            aListPropertyInfo = New Core.ListPropertyInfo
            With DirectCast(aListPropertyInfo, Core.ListPropertyInfo)
                .Name = "Details"
                ' Both the property type and the target collection are the plural Details
                ' interface, so Details returns a whole collection.
                .Type = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetails)
                .PropertyType = PropertyTypeEnum.CollectionProperty
                .Caption = "Details"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each detail is matched by its own MessageId against this record's MessageId, and
                ' the pair is flagged to propagate all changes of that value.
                .Relationship.Add(New Core.RelationshipPair("MessageId", "MessageId", True, ValuePropogationFlags.PropagateAllChanges))
                ' Details is an aggregation, whereas NotificationInfo below is a reference.
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Private
            End With
            aSchema.Add(aListPropertyInfo)

            'NotificationInfo
            aListPropertyInfo = New Core.ListPropertyInfo
            With DirectCast(aListPropertyInfo, Core.ListPropertyInfo)
                .Name = "NotificationInfo"
                ' The property type is the singular notification interface, while the relationship
                ' targets the plural Notifications collection; MaxOccurs 1 allows at most one
                ' related notification.
                .Type = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification)
                .PropertyType = PropertyTypeEnum.CollectionProperty
                .Caption = ""
                .Description = "This list property displays information about the notification."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The related notification is found by matching NotificationId on both sides, with
                ' all value changes propagated.
                .Relationship.Add(New Core.RelationshipPair("NotificationId", "NotificationId", True, ValuePropogationFlags.PropagateAllChanges))
                .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.Private
            End With
            aSchema.Add(aListPropertyInfo)

            ' Registering the schema here is what gives the collection its table, column and
            ' relationship mappings.
            Schemas.Add(aSchema)

        End Sub

        ''' <summary>
        ''' Supplies property descriptors for Windows Forms data binding by asking the resolved item
        ''' type for them.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            'TypeDescriptors are used by Windows Forms data binding
            Dim aMethod As System.Reflection.MethodInfo
            ' The item type is resolved from the interface the same way InitializeClass does, so
            ' the lookup follows the same mapping.
            Dim aType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage))

            ' Public, Static and FlattenHierarchy let the search find a shared PropertyDescriptors
            ' declared on the item type or inherited from a base class. For the item class in this
            ' namespace, that method returns its 13 bindable properties in a fixed order.
            aMethod = aType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If aMethod Is Nothing Then
                ' If the type has no such method, the fallback returns every property that
                ' TypeDescriptor reports for the type, without the bindable filter or the fixed
                ' order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(aType)
            Else
                ' The method is shared and takes no arguments, so it is invoked with Nothing as
                ' both the target and the argument list.
                Return CType(aMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class
End Namespace
