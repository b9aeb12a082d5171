Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.SpeakerInfo
Imports [Global]

Namespace SpeakerInfo
''' <summary>
''' A collection of SpeakerAppearance objects.
''' </summary>
<Serializable, Description("A collection of SpeakerAppearance objects."), ListBindable(True), Bindable(True)>
Public Class SpeakerAppearances
    Inherits BusinessObjectCollection
    Implements ISpeakerAppearances
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearances"/> class.
    ''' </summary>
    Sub New()
        ' Constructors are not inherited, so each base constructor is repeated here and passes
        ' straight through.
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearances"/> class.
    ''' </summary>
    ''' <param name="OrgId">The unique ID of the organization for this collection.</param>
    ''' <param name="OrgUnitId">The unique ID of the organizational unit for this collection.</param>
    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearances"/> class.
    ''' </summary>
    ''' <param name="Name">The name of the collection object.</param>
    ''' <param name="ParentObject">The parent object of the collection.</param>
    Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearances"/> class from serialized data.
    ''' </summary>
    ''' <param name="info">Serialized data.</param>
    ''' <param name="context">Streaming context for the serialized data.</param>
    Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        ' Serialized data is handed unchanged to the base class.
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Performs initialization of the <see cref="SpeakerAppearances"/> object.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name given through the Name and ParentObject constructor is kept. The default name is
        ' applied only when none was set.
        If Me.Name.Length = 0 Then
            Me.Name = "SpeakerAppearances"
        End If
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.SpeakerInfo
        Me._ListInterface = GetType(ISpeakerAppearances)
        ' The concrete list and item types are resolved from the interfaces at run time rather
        ' than fixed to this class, so a different type registered for an interface is the one
        ' used.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(ISpeakerAppearance)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
    ''' <summary>
    ''' Returns a ISpeakerAppearance by index.
    ''' </summary>
    Default ReadOnly Property Item(ByVal nIndex As Integer) As ISpeakerAppearance Implements ISpeakerAppearances.Item
        Get
            ' A negative or too-large index returns Nothing instead of throwing, so callers must
            ' check for Nothing. Both comparisons are always evaluated because this uses And, not
            ' AndAlso.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), ISpeakerAppearance)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reset clears any earlier criteria before the engagement ID is added. Without it, a second
    ''' Fill on the same collection would combine the new ID with the old filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(CustomerSpeakerEngagementId As Long) Implements ISpeakerAppearances.Fill
        Me.Filter.Reset()
        Me.Filter.Add("CustomerSpeakerEngagementId", CustomerSpeakerEngagementId)
        Me.Fill()
    End Sub
    ''' <summary>
    ''' Adds an existing ISpeakerAppearance to the <see cref="SpeakerAppearances"/> object.
    ''' </summary>
    ''' <param name="Item">ISpeakerAppearance to add to the collection.</param>
    ''' <returns>The index of the ISpeakerAppearance in the collection.</returns>
    Overloads Function Add(ByVal Item As ISpeakerAppearance) As Integer Implements ISpeakerAppearances.Add
        MyBase.Add(Item)
        ' The returned index is taken as the last position, Count - 1. With two items already
        ' present, adding a third returns 2.
        Return Me.Count - 1
    End Function
    ''' <summary>
    ''' Creates and adds a new <see cref="ISpeakerAppearance"/> to the collection.
    ''' </summary>
    ''' <returns>A new ISpeakerAppearance added to the collection.</returns>
    ''' <seealso cref="ISpeakerAppearance"/>
    Public Overloads Function AddNew() As ISpeakerAppearance Implements ISpeakerAppearances.AddNew
        Return CType(MyBase.AddNew, ISpeakerAppearance)
    End Function
    ''' <summary>
    ''' Creates a new, unadded ISpeakerAppearance.
    ''' </summary>
    ''' <returns>A new, unadded ISpeakerAppearance.</returns>
    ''' <seealso cref="ISpeakerAppearance"/>
    Public Function CreateNew() As ISpeakerAppearance Implements ISpeakerAppearances.CreateNew
        ' Unlike AddNew, the object is created but not placed in the collection. It is flagged as
        ' new here so it carries that state before any later Add.
        Dim obj As IBusinessObject = MyBase.BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, ISpeakerAppearance)
    End Function
    ''' <summary>
    ''' Removes an existing ISpeakerAppearance from the <see cref="SpeakerAppearances"/> collection.
    ''' </summary>
    ''' <param name="Item">ISpeakerAppearance to be removed from the collection.</param>
    Overloads Sub Remove(ByVal Item As ISpeakerAppearance) Implements ISpeakerAppearances.Remove
        MyBase.Remove(Item)
    End Sub
    Protected Overrides Sub InitializeSchema()
        'Define Schema
        Dim schema As ISchema = New Schema
        ' The schema is named after the list interface's full name, not after this class.
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Speaker Appearance"
        ' All value properties above map to columns of this one table.
        schema.TableName = "SPK_APPEARANCE"
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        'CustomerSpeakerEngagementId
        Dim customerSpeakerEngagementIdInfo As New LongValuePropertyInfo
        With customerSpeakerEngagementIdInfo
            .Name = "CustomerSpeakerEngagementId"
            .ColumnName = "CUS_SPEAKER_ENGAGEMENT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Speaker Engagement ID"
            .Description = "This value property displays the customer speaker engagement ID."
            .IsValueType = True
            ' The engagement ID is auto-numbered and is key position 1. Callers never supply it,
            ' which matches the protected setter on the property.
            .IsAutoNumbered = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            ' Twelve nines is far above the Integer limit of 2,147,483,647, so this property and
            ' ConcurrencyId must stay Long.
            .MaxValue = 999999999999
            ' Every property is ReadOnly in the schema. This matches the protected setters and the
            ' setter-less audit properties on SpeakerAppearance.
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(customerSpeakerEngagementIdInfo)

        'MasterCustomerId
        Dim masterCustomerIdInfo As New StringValuePropertyInfo
        With masterCustomerIdInfo
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Speaker ID"
            .Description = "This value property displays the speaker's customer ID."
            .IsValueType = True
            .IsRequired = True
            ' MasterCustomerId, SubCustomerId, AppearanceDate, GroupEvent and Location are the
            ' columns flagged Unique. Title and Comments are not.
            .Unique = True
            ' The maximum length comes from a runtime parameter, so it depends on the installation
            ' and not on this file.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ' Values are left-padded with "0" up to the configured length. With a length of 8,
            ' "123" becomes "00000123". Uppercasing also applies.
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Prefix
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        schema.Add(masterCustomerIdInfo)

        'SubCustomerId
        Dim subCustomerIdInfo As New IntegerValuePropertyInfo
        With subCustomerIdInfo
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Sub ID"
            .Description = "This value property displays the speaker's subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .Unique = True
            .MinValue = 0
            ' SubCustomerId is limited to 0 through 999, at most three digits.
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        schema.Add(subCustomerIdInfo)

        'AppearanceDate
        Dim appearanceDateInfo As New DateValuePropertyInfo
        With appearanceDateInfo
            .Name = "AppearanceDate"
            .ColumnName = "APPEARANCE_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Appearance Date"
            .Description = "This value property displays the speaker's appearance date."
            .IsValueType = True
            .IsRequired = True
            .Unique = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        schema.Add(appearanceDateInfo)

        'GroupEvent
        Dim groupEventInfo As New StringValuePropertyInfo
        With groupEventInfo
            .Name = "GroupEvent"
            .ColumnName = "GROUP_EVENT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Group Event"
            .Description = "This value property displays the group event."
            .IsValueType = True
            .IsRequired = True
            .Unique = True
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        schema.Add(groupEventInfo)

        'Location
        Dim locationInfo As New StringValuePropertyInfo
        With locationInfo
            .Name = "Location"
            .ColumnName = "LOCATION"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Location"
            .Description = "This value property displays the location."
            .IsValueType = True
            .IsRequired = True
            .Unique = True
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        schema.Add(locationInfo)

        'Title
        Dim titleInfo As New StringValuePropertyInfo
        With titleInfo
            .Name = "Title"
            .ColumnName = "TITLE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Speaker Title"
            .Description = "This value property displays the speaker's title."
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        schema.Add(titleInfo)

        'Comments
        Dim commentsInfo As New StringValuePropertyInfo
        With commentsInfo
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            ' Comments allows up to 2000 characters, against 40 for GroupEvent, Location and
            ' Title.
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "COMMENTS_LONG"
        End With
        schema.Add(commentsInfo)

        'AddedBy
        Dim addedByInfo As New StringValuePropertyInfo
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' User IDs are held to 20 characters and stored in uppercase, the same rule ChangedBy
            ' uses.
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        schema.Add(addedByInfo)

        'AddedOn
        Dim addedOnInfo As New DateValuePropertyInfo
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        schema.Add(addedOnInfo)

        'ChangedBy
        Dim changedByInfo As New StringValuePropertyInfo
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        schema.Add(changedByInfo)

        'ChangedOn
        Dim changedOnInfo As New DateValuePropertyInfo
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        schema.Add(changedOnInfo)

        'ConcurrencyId
        Dim concurrencyIdInfo As New LongValuePropertyInfo
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(concurrencyIdInfo)

        'Customer
        Dim customerInfo As New ListPropertyInfo
        With customerInfo
            .Name = "Customer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Enumerations.PropertyTypeEnum.Relationship
            ' The caption is left empty for this relationship property. The value properties above
            ' all carry captions.
            .Caption = ""
            .Description = "This list property displays the customer."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            ' MinOccurs 0 and MaxOccurs 1 allow an appearance with no matching customer, and never
            ' more than one.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The customer link joins on both MasterCustomerId and SubCustomerId, so both must be
            ' set before the related customer can be matched.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.IDValue))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.IDValue))
            ' This is an association rather than ownership, so the customer record is only
            ' referenced from here.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        schema.Add(customerInfo)

        ' The schema is registered only after every property and the relationship have been added
        ' to it.
        Schemas.Add(schema)

    End Sub
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim m As Reflection.MethodInfo
        ' The item type is resolved from the interface, the same way the collection resolves its
        ' item type.
        Dim t As Type = App.GetAPITypeForInterface(GetType(ISpeakerAppearance))
        ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base of the
        ' resolved type also be found.
        m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        ' When the resolved type has no such method, the plain TypeDescriptor list is used. That
        ' list has no bindable filter and no fixed order.
        If m Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        End If
        ' The method is shared and takes no arguments, hence Nothing for both the target and the
        ' argument list.
        Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
End Class

''' <summary>
''' Speaker Appearance
''' </summary>
<Serializable, Description("Speaker Appearance")>
Public Class SpeakerAppearance
    Inherits BusinessObject
    Implements ISpeakerAppearance
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearance"/> class.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearance"/> class as a child of the specified <see cref="SpeakerAppearances"/> collection.
    ''' </summary>
    ''' <param name="Container">Collection to which the new <see cref="SpeakerAppearance"/> belongs.</param>
    Sub New(ByVal Container As IBusinessObjectCollection)
        ' The container passed here becomes the item's parent collection in the base class.
        MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearance"/> in the specified <see cref="SpeakerAppearances"/> collection,
    ''' populated with values from a <see cref="DataRow"/>.
    ''' </summary>
    ''' <param name="Container"><see cref="SpeakerAppearances"/> collection to which the new <see cref="SpeakerAppearance"/> belongs.</param>
    ''' <param name="Row"><see cref="DataRow"/> containing values with which to populate the <see cref="SpeakerAppearance"/>.</param>
    Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Creates a new, unparented instance of the <see cref="SpeakerAppearance"/> and sets its <see cref="Schema"/>
    ''' to the given schema.
    ''' </summary>
    ''' <param name="Schema"><see cref="ISchema"/> to be assigned to the <see cref="SpeakerAppearance"/>.</param>
    Sub New(ByVal Schema As ISchema)
        ' This creates an item without a container, using the given schema instead of one from a
        ' collection.
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Creates a new instance of the <see cref="SpeakerAppearance"/> class populated from serialized data.
    ''' </summary>
    ''' <param name="info">Serialized data.</param>
    ''' <param name="context">Streaming context for the serialized data.</param>
    Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Gets the type of the container associated with a <see cref="SpeakerAppearance"/> object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Ties each appearance to SpeakerAppearances as its container type.
            Return GetType(SpeakerAppearances)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the value of the CustomerSpeakerEngagementId property.
    ''' </summary>
    Public Overridable Property CustomerSpeakerEngagementId() As Long Implements ISpeakerAppearance.CustomerSpeakerEngagementId
        Get
            Return CType(Getter("CustomerSpeakerEngagementId"), Long)
        End Get
        Protected Set(ByVal Value As Long)
            ' Only this class and its subclasses can assign the value, through Setter by property
            ' name. The name must match the schema entry exactly.
            Setter("CustomerSpeakerEngagementId", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the MasterCustomerId property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the speaker's customer ID.
    ''' </remarks>
    Public Overridable Property MasterCustomerId() As String Implements ISpeakerAppearance.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Protected Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the SubCustomerId property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the speaker's subcustomer ID.
    ''' </remarks>
    Public Overridable Property SubCustomerId() As Integer Implements ISpeakerAppearance.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Protected Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the AppearanceDate property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the speaker's appearance date.
    ''' </remarks>
    Public Overridable Property AppearanceDate() As Date Implements ISpeakerAppearance.AppearanceDate
        Get
            Return CType(Getter("AppearanceDate"), Date)
        End Get
        Protected Set(ByVal Value As Date)
            Setter("AppearanceDate", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the GroupEvent property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the group event.
    ''' </remarks>
    Public Overridable Property GroupEvent() As String Implements ISpeakerAppearance.GroupEvent
        Get
            Return CType(Getter("GroupEvent"), String)
        End Get
        Protected Set(ByVal Value As String)
            Setter("GroupEvent", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the Location property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the location.
    ''' </remarks>
    Public Overridable Property Location() As String Implements ISpeakerAppearance.Location
        Get
            Return CType(Getter("Location"), String)
        End Get
        Protected Set(ByVal Value As String)
            Setter("Location", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the Title property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the speaker's title.
    ''' </remarks>
    Public Overridable Property Title() As String Implements ISpeakerAppearance.Title
        Get
            Return CType(Getter("Title"), String)
        End Get
        Protected Set(ByVal Value As String)
            Setter("Title", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the Comments property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays any comments.
    ''' </remarks>
    Public Overridable Property Comments() As String Implements ISpeakerAppearance.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Protected Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value of the AddedBy property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the name of the person who added the record.
    ''' </remarks>
    Public Overridable ReadOnly Property AddedBy() As String Implements ISpeakerAppearance.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the value of the AddedOn property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the date the record was added.
    ''' </remarks>
    Public Overridable ReadOnly Property AddedOn() As Date Implements ISpeakerAppearance.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the value of the ChangedBy property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the name of the person who last modified the record.
    ''' </remarks>
    Public Overridable ReadOnly Property ChangedBy() As String Implements ISpeakerAppearance.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the value of the ChangedOn property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the date the record was last modified.
    ''' </remarks>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements ISpeakerAppearance.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the value of the ConcurrencyId property.
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the concurrency ID.
    ''' </remarks>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ISpeakerAppearance.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the value of the Customer property.
    ''' </summary>
    ''' <remarks>
    ''' This list property displays the customer.
    ''' </remarks>
    Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements ISpeakerAppearance.Customer
        Get
            ' The related customer is read through the relationship defined in the schema, not
            ' from a column of its own.
            Return CType(Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so sProps(12) holds 13 names (0 to 12) and
        ' aAttributes(0) holds one attribute. Adding a property to the list means raising the
        ' bound as well.
        Dim sProps(12) As String
        Dim aAttributes(0) As Attribute
        sProps(0) = "CustomerSpeakerEngagementId"
        sProps(1) = "MasterCustomerId"
        sProps(2) = "SubCustomerId"
        sProps(3) = "AppearanceDate"
        sProps(4) = "GroupEvent"
        sProps(5) = "Location"
        sProps(6) = "Title"
        sProps(7) = "Comments"
        sProps(8) = "AddedBy"
        sProps(9) = "AddedOn"
        sProps(10) = "ChangedBy"
        sProps(11) = "ChangedOn"
        sProps(12) = "ConcurrencyId"
        ' Only properties carrying Bindable(True) are returned, so a property without that
        ' attribute never reaches a data-bound screen, even if it is listed in sProps.
        aAttributes(0) = New BindableAttribute(True)
        Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISpeakerAppearance)), aAttributes)
        ' Sort puts the listed names first, in this order. Any other returned property follows in
        ' alphabetical order. Customer is not in the list, so if it is bindable it appears after
        ' ConcurrencyId.
        Return props.Sort(sProps)
    End Function

End Class
End Namespace
