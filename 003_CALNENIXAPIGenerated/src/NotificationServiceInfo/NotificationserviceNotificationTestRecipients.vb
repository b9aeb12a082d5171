' Defines a bindable, serializable collection of notification test recipients whose list and item
' types are looked up at run time from their API interfaces, and whose schema maps each item
' property to a column of the NTS_NOTIFICATION_TEST_RECIPIENT table. InitializeClass records the
' list and item interfaces and their resolved types, and InitializeSchema then reads the list
' interface's name to label the schema, so the class setup has to run first. The schema declares a
' three-part key of TestRecipientId, OrganizationId and OrganizationUnitId, which the keyed Fill
' overload turns into filter criteria before calling the base Fill. The remaining members wrap
' base collection operations and cast their results to the recipient interface.
Imports CALNENIX.API.Core

Namespace NotificationServiceInfo
    ''' <summary>
    ''' A collection of Notificationservice Notification Test Recipient objects
    ''' </summary>
    <Serializable(), _
    ComponentModel.ListBindable(True), _
    ComponentModel.Bindable(True), _
    ComponentModel.Description("A collection of Notificationservice Notification Test Recipient objects")> _
    Public Class NotificationserviceNotificationTestRecipients
        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipients


#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of the collection object.
        ''' </summary>
        ''' <remarks>
        ''' This instance has no relationship to the DB.
        ''' </remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an instance of the collection object filled with the 
        ''' appropriate IOrganizationItems.
        ''' </summary>
        ''' <param name="OrgId">The organization id.</param>
        ''' <param name="OrgUnitId">The organization unit id.</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organization and unit ids straight to the base constructor; any loading
            ' they lead to happens there, not in this class.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a new collection object with a name and a parent object.
        ''' </summary>
        ''' <param name="Name">The name of the object.</param>
        ''' <param name="ParentObject">The parent object.</param>
        ''' <remarks>
        ''' This instance has no relationship to the DB.
        ''' This constructor supports containment.
        ''' </remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        ''' <summary>
        ''' Creates a new instance of the collection object with serialized data.
        ''' </summary>
        ''' <param name="info">SerializationInfo.</param>
        ''' <param name="context">StreamingContext.</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization entry point with the standard SerializationInfo and StreamingContext
            ' signature; all restoring of state is left to the base class.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialization "
        ''' <summary>
        ''' Initializes the class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name is supplied only when Name is empty, so a name already set is kept
            ' rather than overwritten.
            If Name.Length = 0 Then Name = "NotificationserviceNotificationTestRecipients"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.NotificationServiceInfo

            ' InitializeSchema reads _ListInterface.FullName, so this field must be assigned
            ' before the schema is built; the interface is fixed here, while the concrete type is
            ' whatever Global.App maps it to.
            _ListInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipients)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            ' The item interface and its mapped type are kept apart from the list pair; Item,
            ' AddNew and CreateNew all cast to this same item interface.
            _ItemInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Initializes the schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            'Note: Do not modify the following code.
            Dim schema As Core.ISchema = New Core.Schema
            ' The schema is named after the list interface's full name rather than this class's
            ' name, so the name does not depend on which concrete type Global.App returns.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Notificationservice Notification Test Recipient"
            ' Each property below pairs a Name with a ColumnName in this table, so a column rename
            ' has to be matched in the ColumnName and a property rename in every filter that uses
            ' the Name.
            schema.TableName = "NTS_NOTIFICATION_TEST_RECIPIENT"
            schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' One propInfo variable is reused: each block creates a fresh instance, configures it
            ' through a cast to its concrete type, and adds it to the schema before the next New
            ' replaces the reference.
            Dim propInfo As Core.PropertyInfo

            propInfo = New Core.LongValuePropertyInfo()
            With CType(propInfo, Core.LongValuePropertyInfo)
                .Name = "TestRecipientId"
                .ColumnName = "TEST_RECIPIENT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test Recipient Id"
                .Description = "This value property displays the test recipient ID."
                .IsValueType = True
                ' The id is flagged as auto-numbered with its number generated up front, yet stays
                ' required and ReadWrite; KeyPosition 1 makes it the first key part, followed by
                ' OrganizationId at 2 and OrganizationUnitId at 3.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                ' The allowed range is twelve nines either way, more than an Integer can hold,
                ' which is why the property is a Long; ConcurrencyId repeats the same bounds.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(propInfo)

            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "TestFrom"
                .ColumnName = "TEST_FROM"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test From"
                .Description = "This value property displays the From email address for the test message."
                .IsValueType = True
                ' From and To are required and capped at 100 characters; CC, Bcc and Reply To
                ' below reuse the same length and pattern but are optional.
                .IsRequired = True
                .MaxLength = 100
                ' The pattern needs at least one character, an @, a run of word characters or
                ' hyphens, a dot and more word characters; a@mail-box.org matches, while
                ' a@localhost does not, having no dot after the @. It is anchored only at the
                ' start, so text after the matched part is not checked.
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "EMAIL_ADDRESS"

                ' Exposed for advanced search, as are the other four address properties in this
                ' schema.
                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(propInfo)

            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "TestTo"
                .ColumnName = "TEST_TO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test To"
                .Description = "This value property displays the To email address for the test message."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "EMAIL_ADDRESS"

                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(propInfo)

            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "TestCC"
                .ColumnName = "TEST_CC"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test CC"
                .Description = "This value property displays the CC email address for the test message."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "EMAIL_ADDRESS"

                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(propInfo)

            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "TestBcc"
                .ColumnName = "TEST_BCC"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test Bcc"
                .Description = "This value property displays the Bcc email address for the test message."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "EMAIL_ADDRESS"

                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(propInfo)


            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "TestReplyTo"
                .ColumnName = "TEST_REPLY_TO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test Reply To"
                .Description = "This value property displays the Reply To email address for the test message."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "EMAIL_ADDRESS"

                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(propInfo)

            propInfo = New Core.BooleanValuePropertyInfo()
            With CType(propInfo, Core.BooleanValuePropertyInfo)
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                ' Defaults to True, so a new recipient is active unless the value is set
                ' otherwise.
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            schema.Add(propInfo)

            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required and limited to 20 characters under the UserId capitalization
                ' rule; ChangedBy below repeats the length and rule but is not required.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UserId
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            schema.Add(propInfo)

            propInfo = New Core.DateValuePropertyInfo
            With CType(propInfo, Core.DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated when this schema is built, giving that day at
                ' midnight; this line does not re-read the clock for each new record.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            schema.Add(propInfo)

            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UserId
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            schema.Add(propInfo)

            propInfo = New Core.DateValuePropertyInfo
            With CType(propInfo, Core.DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                ' ChangedOn has no default and is not required, unlike AddedOn.
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            schema.Add(propInfo)

            propInfo = New Core.LongValuePropertyInfo
            With CType(propInfo, Core.LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' Required but defaulted to 0, so a new record starts with a concurrency id of 0.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(propInfo)

            propInfo = New Core.StringValuePropertyInfo()
            With CType(propInfo, Core.StringValuePropertyInfo)
                .Name = "TestMobileMasterCustomerId"
                .ColumnName = "TEST_MOBILE_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test Master Customer Id"
                .Description = "This property stores the master customer id for testing mobile notifications."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                ' No MaxLength or ValidationExpression is set here, unlike the address fields, so
                ' only the String type and the varchar TypeRef describe this value.
                .TypeRef = "varchar"
            End With
            schema.Add(propInfo)

            propInfo = New Core.IntegerValuePropertyInfo()
            With CType(propInfo, Core.IntegerValuePropertyInfo)
                .Name = "TestMobileSubCustomerId"
                .ColumnName = "TEST_MOBILE_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Test Sub Customer Id"
                ' The only Integer property in the schema, and its Description is left empty.
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(propInfo)

#Region "Reference Objects (code lists)"
            ' Code properties differ from the value properties above: PropertyType is Code and
            ' Type names a code list class, here Core.AuthorizedOrganizations, instead of a
            ' primitive type.
            Dim codeObject As New Core.CodePropertyInfo
            With codeObject
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AuthorizedOrganizations)
                .Caption = "Organization Id"
                .Description = "This code property displays the organization ID."
                ' KeyPosition 2 makes the organization the second key part; the keyed Fill filters
                ' on it by this Name.
                .KeyPosition = 2
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            schema.Add(codeObject)

            'cascades from orgId
            codeObject = New Core.CodePropertyInfo
            With codeObject
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AuthorizedOrganizationUnits)
                .Caption = "Organization Unit Id"
                .Description = "This code property displays the organization unit ID."
                ' KeyPosition 3 completes the key, so a record is identified by recipient id,
                ' organization and unit together.
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite

                ' Adds an ORG_ID parameter to the unit code list, which is how the cascade noted
                ' above is expressed in the schema.
                .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
            End With
            schema.Add(codeObject)
#End Region

            ' The schema only takes effect for the collection once added to Schemas; everything
            ' above merely configures a local object.
            Schemas.Add(schema)
        End Sub
#End Region


#Region "Public Methods"

        ''' <summary>
        ''' Shadows hides the base shared member. The descriptors come from the item's mapped API
        ''' type: a public shared PropertyDescriptors method on it or on any base type
        ''' (FlattenHierarchy) is invoked with no arguments, and if none exists,
        ''' TypeDescriptor.GetProperties on that type is used.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim APItype As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient))
            Dim mInfo As Reflection.MethodInfo = APItype.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static _
            Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mInfo Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(APItype)
            Else
                ' Invoke returns Object, which is converted to PropertyDescriptorCollection on
                ' return, so a found method with another return type would raise an invalid cast
                ' here.
                Return mInfo.Invoke(Nothing, Nothing)
            End If
        End Function
        ''' <summary>
        ''' Provides member access by index.
        ''' </summary>
        ''' <param name="nIndex">The index of the item.</param>
        ''' <value>Returns the INotificationserviceNotificationTestRecipient item.</value>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipients.Item
            Get
                ' Any index outside 0 to Count - 1 yields Nothing instead of an exception; with
                ' three items, indexes -1 and 3 both return Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Fills the collection with an individual NTS_NOTIFICATION_TEST_RECIPIENT record.
        ''' </summary>
        ''' <param name="TestRecipientId">The ID of the test recipient.</param>
        ''' <param name="OrganizationId">The ID of the organization.</param>
        ''' <param name="OrganizationUnitId">The ID of the organization unit.</param>
        Public Overridable Overloads Sub Fill(ByVal TestRecipientId As Long, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
            ' Reset clears earlier criteria so the filters of a previous Fill are not combined
            ' with this lookup.
            Me.Filter.Reset()
            ' The id is passed as text, so 42 becomes "42"; together the three entries cover the
            ' whole key declared in the schema.
            Me.Filter.Add("TestRecipientId", CStr(TestRecipientId))
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The parameterless Fill does the load using the filter just set.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds a new TestRecipient to the collection.
        ''' </summary>
        ''' <param name="Item">An INotificationserviceNotificationTestRecipient object.</param>
        ''' <returns>Count - 1 if success</returns>
        Public Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient) As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipients.Add
            ' The item is cast to IBusinessObject, so an object that does not implement it fails
            ' with an invalid cast before anything is added.
            Call MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' Returns Count - 1 after the base Add, which is the new item's index when the base
            ' appends at the end; adding a third item to a collection of two returns 2.
            Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipients.AddNew
            ' Only casts the result of the base AddNew to the recipient interface; whatever
            ' creating and adding it involves is done by the base.
            Return CType(MyBase.AddNew(), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient)
        End Function

        ''' <summary>
        ''' Factory method used to create a new INotificationserviceNotificationTestRecipient object that is not added to this collection.
        ''' </summary>
        ''' <returns>An INotificationserviceNotificationTestRecipient object.</returns>
        ''' <remarks>For use with adding an existing, but unlisted, INotificationserviceNotificationTestRecipient to the collection</remarks>
        Public Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipients.CreateNew
            Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' IsNewObjectFlag is set explicitly before returning, so the caller gets an object
            ' already marked as new when it later hands it to Add.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient)
        End Function

        ''' <summary>
        ''' Remove a TestRecipient item from the collection.
        ''' </summary>
        ''' <param name="Item">An INotificationserviceNotificationTestRecipient object.</param>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient) Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipients.Remove
            ' As in Add, the cast to IBusinessObject means an object not implementing it raises an
            ' invalid cast before the base Remove runs.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub


#End Region

    End Class

End Namespace
