' Defines a typed, serializable and data-bindable collection of alternate notification templates,
' whose items map to the NTS_NOTIFICATION_ALTERNATE_TEMPLATE table. InitializeClass sets the
' default name and namespace, and resolves the concrete list and item types from their interfaces
' through Global.App.GetAPITypeForInterface. InitializeSchema then describes every column: its
' type, limits, defaults and validation, plus a link to a parent notification. It reads the list
' interface that InitializeClass assigns, so it relies on InitializeClass having run first. The
' typed Item, Add, AddNew, CreateNew, Remove and Fill members wrap the BusinessObjectCollection
' base, and PropertyDescriptors asks the resolved item type for grid column descriptors.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace NotificationServiceInfo

    ''' <summary>
    ''' A collection of Notificationservice Notification Alternate Template objects
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    <Serializable(), Description("A collection of Notificationservice Notification Alternate Template objects"), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
    Public Class NotificationserviceNotificationAlternateTemplates
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates

#Region " Constructors "

        ''' <summary>
        ''' Create a new instance of this collection list
        ''' </summary>
        Public Sub New()
            ' All setup is left to the base collection; the type-specific setup comes from the
            ' InitializeClass and InitializeSchema overrides below.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new instance of this collection list in memory
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' The organization and unit identifiers are handed to the base unchanged; how they are
            ' stored or applied is decided there.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Create a new instance of this collection object, populating its parentobject and name property
        ''' </summary>
        ''' <param name="Name">Collection Name</param>
        ''' <param name="ParentObject">Parent Business Object</param>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' If the base stores this Name before InitializeClass runs, that name is kept, because
            ' InitializeClass only assigns the default name when Name is empty.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' When the base implements ISerializable, the serialization runtime looks for a
        ''' constructor with this signature to rebuild the object, so it must stay even though it
        ''' only forwards to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " InitializeClass "

        ''' <summary>
        ''' Initialize the object prior to first use in the app domain
        ''' </summary>
        ''' <remarks>
        ''' Override this with code to initialize the class
        ''' </remarks>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name already given, for example through the
            ' Name and ParentObject constructor, is not overwritten by the default.
            If (Me.Name.Length = 0) Then Me.Name = "NotificationserviceNotificationAlternateTemplates"
            ' The namespace tag groups this collection with the other NotificationServiceInfo
            ' types.
            Me.CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
            Me._ListInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates)
            ' The concrete list type is looked up from the interface at run time rather than named
            ' here, so whichever class the application maps to the interface is the one used.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            ' The item interface set here is also the type PropertyDescriptors resolves, so both
            ' places agree on the item class.
            Me._ItemInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Item "

        ''' <summary>
        ''' Shadows the base indexer to return the typed item interface, and gives Nothing instead
        ''' of an error for an index out of range. With three items, indexes 0 to 2 return items,
        ''' while -1 or 3 return Nothing, so callers must check for Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return MyBase.Item(nIndex)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Populate this collection based upon the supplied filter fields
        ''' </summary>
        ''' <param name="AlternateTemplateId"></param>
        ''' <remarks>
        ''' Add filter statements with statements like:  Me.Filter.Add("SomePropertyName", SomeValue [,operator])
        ''' </remarks>
        Public Overridable Overloads Sub Fill(ByVal AlternateTemplateId As Long)
            ' Loads only the rows whose AlternateTemplateId equals the given id.
            With Me.Filter
                ' Reset clears any earlier criteria, so repeated calls replace the filter rather
                ' than adding conditions to it.
                .Reset()
                ' The filter takes the id as text, so 42 is passed as "42" and matched against the
                ' AlternateTemplateId property defined in the schema.
                .Add("AlternateTemplateId", CStr(AlternateTemplateId))
            End With
            ' The parameterless Fill runs with the single criterion just set.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Add a new Notificationservice Notification Alternate Template object to this collection
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate) As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates.Add
            ' The typed parameter restricts what callers can add through this interface; storage
            ' is handled by the base Add.
            MyBase.Add(Item)
            ' The returned index is Count - 1 after adding. For a collection that held two items
            ' it returns 2, which is the new item's position as long as the base appends at the
            ' end.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Create a new Notificationservice Notification Alternate Template object and add it to this collection
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates.AddNew
            ' The base AddNew both creates the item and places it in the collection, unlike
            ' CreateNew below.
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Create a new, but empty Notificationservice Notification Alternate Template object, not added to the collection
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates.CreateNew
            ' The function name serves as the return variable, so the object from BaseCreateNew is
            ' returned after its flag is set on the next line.
            CreateNew = MyBase.BaseCreateNew()
            ' The object is marked as new explicitly. It is not added to the collection, so the
            ' caller must pass it to Add to include it.
            CreateNew.IsNewObjectFlag = True
        End Function

        ''' <summary>
        ''' Remove a specified Notificationservice Notification Alternate Template object
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate) Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates.Remove
            ' Removal is delegated to the base with the same item reference that was added.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds the one schema for this collection: each property info binds a property Name to a
        ''' ColumnName and carries its type, limits and rules. Properties are added in the order
        ''' written, and the schema only takes effect once it is registered in Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim roSchema As ISchema
            Dim roProperty As IPropertyInfo
            roSchema = New CALNENIX.API.Core.Schema
            ' The schema is named after the list interface's full name, which needs _ListInterface
            ' to be set already by InitializeClass.
            roSchema.Name = Me._ListInterface.FullName
            roSchema.ItemCaption = "Notificationservice Notification Alternate Template"
            roSchema.TableName = "NTS_NOTIFICATION_ALTERNATE_TEMPLATE"
            roSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'AlternateTemplateId
            roProperty = New LongValuePropertyInfo
            ' AlternateTemplateId is the only property given a KeyPosition, so it is the whole
            ' key. It is auto-numbered, with its number generated upfront, and it cannot be
            ' changed once the record is updated.
            With CType(roProperty, LongValuePropertyInfo)
                .Name = "AlternateTemplateId"
                .ColumnName = "ALTERNATE_TEMPLATE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Alternate Template Id"
                .Description = "Alternate Template Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' The range allows twelve-digit values of either sign: 999999999999 is accepted,
                ' while 1000000000000 falls outside it.
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            roSchema.Add(roProperty)

            'OrganizationId
            roProperty = New StringValuePropertyInfo
            ' The organization id is required, held to 8 characters and upper-cased. Because it is
            ' read-only on update, it can be set when the record is created but not changed
            ' afterwards.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True

                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "ORG"
            End With
            roSchema.Add(roProperty)

            'OrganizationUnitId
            roProperty = New StringValuePropertyInfo
            ' Follows the same rules as OrganizationId and shares its ORG type reference, so both
            ' identifiers have the same 8-character, upper-case form.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True

                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "ORG"
            End With
            roSchema.Add(roProperty)

            'TemplateKey
            roProperty = New StringValuePropertyInfo
            ' TemplateKey is required and is the only property here marked as available for
            ' advanced search.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "TemplateKey"
                .ColumnName = "TEMPLATE_KEY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Template Key"
                .Description = "Template Key"
                .IsValueType = True

                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            roSchema.Add(roProperty)

            'EmailSubject
            roProperty = New StringValuePropertyInfo
            ' The subject is optional, unlike TemplateKey, and has the same 8000-character limit.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "EmailSubject"
                .ColumnName = "EMAIL_SUBJECT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Subject"
                .Description = "Email Subject"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "varchar"
            End With
            roSchema.Add(roProperty)

            'EmailTemplateBody
            roProperty = New StringValuePropertyInfo
            ' The body is the only string property in this schema with no MaxLength, so no length
            ' limit is set for it here.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "EmailTemplateBody"
                .ColumnName = "EMAIL_TEMPLATE_BODY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Template Body"
                .Description = "Email Template Body"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "varchar"
            End With
            roSchema.Add(roProperty)

            'EmailFrom
            roProperty = New StringValuePropertyInfo
            ' The property is named EmailFromAddress even though the comment above says EmailFrom;
            ' callers must use the Name given here.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "EmailFromAddress"
                .ColumnName = "EMAIL_FROM_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "From Address"
                .Description = "Email From Address"
                .IsValueType = True
                .MaxLength = 100
                ' The pattern needs some text, an @, a run of word characters or hyphens, a dot
                ' and at least one word character. It is anchored only at the start, so any
                ' further text after that part is also accepted, while a value with no dot after
                ' the @ part fails.
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "EMAIL_ADDRESS"
            End With
            roSchema.Add(roProperty)

            'EmailCC
            roProperty = New StringValuePropertyInfo
            ' The CC address uses the same 100-character limit, pattern and EMAIL_ADDRESS type
            ' reference as the from address.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "EmailCCAddress"
                .ColumnName = "EMAIL_CC_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC Address"
                .Description = "Email CC Address"
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "EMAIL_ADDRESS"
            End With
            roSchema.Add(roProperty)

            'EmailBcc
            roProperty = New StringValuePropertyInfo
            ' The BCC address follows the same rules as the from and CC addresses.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "EmailBccAddress"
                .ColumnName = "EMAIL_BCC_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "BCC Address"
                .Description = "Email Bcc Address"
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "EMAIL_ADDRESS"
            End With
            roSchema.Add(roProperty)

            'EmailReplyToAddress
            roProperty = New StringValuePropertyInfo
            ' The reply-to address is the fourth email field with the same limit and pattern; none
            ' of the four is marked as required.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "EmailReplyToAddress"
                .ColumnName = "EMAIL_REPLY_TO_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Reply To Address"
                .Description = "Email Reply To Address"
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "EMAIL_ADDRESS"
            End With
            roSchema.Add(roProperty)

            'ActiveFlag
            roProperty = New BooleanValuePropertyInfo
            ' The flag uses the YES_NO type reference and defaults to True.
            With CType(roProperty, BooleanValuePropertyInfo)
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Active Flag"
                .Description = "Active Flag"
                .IsValueType = True

                .DefaultValue = True 'making the default as true
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "YES_NO"
            End With
            roSchema.Add(roProperty)

            'AddedBy
            roProperty = New StringValuePropertyInfo
            ' AddedBy is required, held to 20 characters and upper-cased, like the user id it
            ' refers to.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "USER_ID"
            End With
            roSchema.Add(roProperty)

            'AddedOn
            roProperty = New DateValuePropertyInfo
            ' AddedOn is required and has a default.
            With CType(roProperty, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True

                .IsRequired = True
                ' Date.Today.Date is evaluated once, when this schema is built, and is stored as a
                ' fixed value for that day with a zero time part.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            roSchema.Add(roProperty)

            'ChangedBy
            roProperty = New StringValuePropertyInfo
            ' Unlike AddedBy, ChangedBy is not required, so a record that has never been changed
            ' can leave it empty.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "USER_ID"
            End With
            roSchema.Add(roProperty)

            'ChangedOn
            roProperty = New DateValuePropertyInfo
            ' ChangedOn has no default and is not required, unlike AddedOn.
            With CType(roProperty, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            roSchema.Add(roProperty)

            'ConcurrencyId
            roProperty = New LongValuePropertyInfo
            ' ConcurrencyId is required, starts at 0 and uses the same twelve-digit range as the
            ' key.
            With CType(roProperty, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True

                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "CONCURRENCY_ID"
            End With
            roSchema.Add(roProperty)

            'MobileSubject 
            roProperty = New StringValuePropertyInfo
            ' The mobile fields use nvarchar with a 4000-character limit, while the email text
            ' fields use varchar with 8000, so the two sets have different limits.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "MobileSubject"
                .ColumnName = "MOBILE_SUBJECT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Mobile Subject"
                .Description = "Property to enter Mobile Subject"
                .IsValueType = True
                .MaxLength = 4000
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "nvarchar"
            End With
            roSchema.Add(roProperty)

            'MobileTemplateBody 
            roProperty = New StringValuePropertyInfo
            ' The mobile body, unlike the email body, is given a length limit.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "MobileTemplateBody"
                .ColumnName = "MOBILE_TEMPLATE_BODY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Mobile Template Body"
                .Description = ""
                .IsValueType = True
                .MaxLength = 4000
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "nvarchar"
            End With
            roSchema.Add(roProperty)

            'MobileActionLabel 
            roProperty = New StringValuePropertyInfo
            ' The action label has the same nvarchar and 4000-character limit as the other mobile
            ' fields.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "MobileActionLabel"
                .ColumnName = "MOBILE_ACTION_LABEL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Mobile Action Label"
                .Description = ""
                .IsValueType = True
                .MaxLength = 4000
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "nvarchar"
            End With
            roSchema.Add(roProperty)

            'MobileActionURL
            roProperty = New StringValuePropertyInfo
            ' The action URL is stored as plain text with no validation pattern, unlike the email
            ' address fields.
            With CType(roProperty, StringValuePropertyInfo)
                .Name = "MobileActionURL"
                .ColumnName = "MOBILE_ACTION_URL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Mobile Action URL"
                .Description = ""
                .IsValueType = True
                .MaxLength = 4000
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "nvarchar"
            End With
            roSchema.Add(roProperty)

            'Notification Event
            roProperty = New CodePropertyInfo
            ' A code property whose values come from NotificationEvents. Its NotificationId name
            ' is the one the relationship further down pairs with the parent notification.
            With CType(roProperty, CodePropertyInfo)
                .Name = "NotificationId"
                .ColumnName = "NOTIFICATION_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(NotificationEvents)
                .Caption = "Notification Event"
                .Description = "This code property displays the notification event."
                .IsRequired = True ' For the Code properties where the code table has 'USE' as 'Y'(Use as FK = 'Y') this should be set to 'True'
                .AccessModifier = AccessModifiers.Shared
            End With
            roSchema.Add(roProperty)

            'Header Id
            roProperty = New CodePropertyInfo
            ' The header and footer code properties are optional, since neither sets IsRequired,
            ' unlike NotificationId.
            With CType(roProperty, CodePropertyInfo)
                .Name = "EmailHeaderId"
                .ColumnName = "EMAIL_HEADER_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(NotificationHeaders)
                .Caption = "Header Id"
                .Description = "This code property displays the  Email Header ID."
                .AccessModifier = AccessModifiers.Shared
            End With
            roSchema.Add(roProperty)

            'Footer Id
            roProperty = New CodePropertyInfo
            ' The footer id mirrors the header id, with its values taken from NotificationFooters.
            With CType(roProperty, CodePropertyInfo)
                .Name = "EmailFooterId"
                .ColumnName = "EMAIL_FOOTER_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(NotificationFooters)
                .Caption = "Footer Id"
                .Description = "This code property displays the Email Footer ID."
                .AccessModifier = AccessModifiers.Shared
            End With
            roSchema.Add(roProperty)

            'ParentObjectList - NotificationEvents
            roProperty = New ListPropertyInfo()
            ' This entry is a reference to a parent collection, not a stored column, which is why
            ' it has no ColumnName and IsValueType is False.
            With CType(roProperty, ListPropertyInfo)
                .Name = "NotificationEvent"
                .Type = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification)
                .PropertyType = PropertyTypeEnum.ReferenceCollectionProperty
                .Caption = "Notification Event"
                .Description = ""
                .IsValueType = False
                ' The target is the notifications collection interface, so the linked object has
                ' the INotificationserviceNotification type set above.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications)
                .Relationship.MinOccurs = 0
                ' With MinOccurs 0 and MaxOccurs 1, a template links to at most one notification,
                ' and the link may be absent.
                .Relationship.MaxOccurs = 1
                ' The link matches this object's NotificationId to the notification's
                ' NotificationId, so the required code property above is what ties a template to
                ' its event.
                .Relationship.Add(New RelationshipPair("NotificationId", "NotificationId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentObjectList
                .AccessModifier = AccessModifiers.Shared
            End With
            roSchema.Add(roProperty)

            ' Registering the schema is what makes all the property definitions above take effect;
            ' without this line the collection would have none of them.
            Me.Schemas.Add(roSchema)

        End Sub

#End Region

#Region " PropertyDescriptors "

        ''' <summary>
        ''' Return a collection of PropertyDescriptors available for creating dynamic grid columns 
        ''' for web forms, or web services applications
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared, so a grid can ask for columns without creating the collection. It returns
            ' the item type's descriptors, not the collection's.
            Dim roType As Type
            Dim roMethod As System.Reflection.MethodInfo

            ' Uses the same interface-to-type lookup as InitializeClass, so the descriptors match
            ' the item class in use.
            roType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate))
            ' Looks for a public Shared PropertyDescriptors method on the item type, including
            ' inherited ones because of FlattenHierarchy.
            roMethod = roType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If roMethod Is Nothing Then
                ' If the item type has no such method, the standard component-model properties of
                ' the type are returned instead.
                Return TypeDescriptor.GetProperties(roType)
            Else
                ' The method is Shared and is called with no target and no arguments; its result
                ' is returned as the descriptor collection.
                Return roMethod.Invoke(Nothing, Nothing)
            End If

        End Function

#End Region

    End Class

End Namespace
