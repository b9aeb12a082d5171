' Defines a collection and an item business object for notification footers, described against the
' NTS_NOTIFICATION_FOOTER view. InitializeClass on the collection resolves the concrete list and
' item types from their interfaces through [Global].App. InitializeSchema then builds one schema,
' which it adds to the inherited Schemas. The schema holds columns, the key, limits, defaults,
' code lookups and two one-to-many child lists joined on FooterId. Every item property reads and
' writes through the base Getter and Setter by schema property name, so those names must match the
' ones registered in InitializeSchema. Both classes provide a static PropertyDescriptors for data
' binding, and the collection's version finds the item's version by reflection.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.NotificationServiceInfo
Imports System.Reflection

Namespace NotificationServiceInfo

#Region "Collection"

''' <summary>
''' The Serializable, ListBindable and Bindable attributes let this collection be serialized and
''' bound to list-aware UI controls.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of Notificationservice Notification Footer objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class NotificationserviceNotificationFooters
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooters

#Region "Constructors"


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds a collection scoped to an organization and organization unit pair, handing both ids
    ''' to the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a named collection that belongs to a parent business object, such as a relationship
    ''' list reached from another object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor, used by the runtime for serializable types that rebuild
    ''' themselves from SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Sets the identity of the collection. The concrete list and item types come from the
    ''' interface-to-type mapping kept by [Global].App, so a different mapping changes which classes
    ''' are created. InitializeSchema reads _ListInterface, so this must run first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name already given through the Name constructor is kept, and only an empty name gets
        ' the default.
        If Name.Length = 0 Then Name = "NotificationserviceNotificationFooters"
        CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
        _ListInterface = GetType(INotificationserviceNotificationFooters)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(INotificationserviceNotificationFooter)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub


#Region "Indexor"
    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing. For example, with three items,
    ''' index 3 or -1 yields Nothing, and callers must check for it.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As INotificationserviceNotificationFooter Implements INotificationserviceNotificationFooters.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), INotificationserviceNotificationFooter)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Fill Method"
    ''' <summary>
    ''' Loads the collection for one footer id. Filter.Reset clears criteria left by earlier calls,
    ''' so FooterId is the only criterion when the base Fill runs. The id is passed as text, so 42
    ''' becomes "42".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FooterId As Int64) Implements INotificationserviceNotificationFooters.Fill

        Filter.Reset()

        Filter.Add("FooterId", CStr(FooterId))
        Fill()


    End Sub

#End Region

#Region "Rogue Item Methods"
    ''' <summary>
    ''' Returns the new item's position as Count - 1, which is correct when the base Add appends at
    ''' the end. Adding to an empty collection returns 0.
    ''' </summary>
    Public Function Add(ByVal Item As INotificationserviceNotificationFooter) As Integer Implements INotificationserviceNotificationFooters.Add
        MyBase.Add(Item)
        Return (Count - 1)
    End Function

    ''' <summary>
    ''' AddNew delegates fully to the base, while CreateNew below builds through BaseCreateNew and
    ''' marks the object new itself.
    ''' </summary>
    Public Function AddNew() As INotificationserviceNotificationFooter Implements INotificationserviceNotificationFooters.AddNew
        Return CType(MyBase.AddNew(), INotificationserviceNotificationFooter)
    End Function

    Public Function CreateNew() As INotificationserviceNotificationFooter Implements INotificationserviceNotificationFooters.CreateNew
        Dim o As Core.IBusinessObject = MyBase.BaseCreateNew()
        ' Sets the new-object flag explicitly before the object is returned to the caller.
        o.IsNewObjectFlag = True
        Return CType(o, INotificationserviceNotificationFooter)
    End Function

    Public Overloads Sub Remove(ByVal Item As INotificationserviceNotificationFooter) Implements INotificationserviceNotificationFooters.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "GetSchema"

    ''' <summary>
    ''' Builds the single schema for this collection. Each property info is configured inside its
    ''' With block and then added, so the order of sch.Add calls is the order of properties in the
    ''' schema. The schema is named after the list interface's full name, which InitializeClass
    ''' supplies.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim pi As Core.PropertyInfo
        Dim s As Core.ListPropertyInfo
        Dim sch As Core.ISchema

        sch = New Core.Schema()
        sch.Name = _ListInterface.FullName
        sch.ItemCaption = "Notificationservice Notification Footer"


        ' The data source is declared as a view by the next setting, not as a table.
        sch.TableName = "NTS_NOTIFICATION_FOOTER"

        sch.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

        'property: FooterId
        pi = New Core.LongValuePropertyInfo
        With pi
            .Name = "FooterId"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "FOOTER_ID"
            .Type = GetType(Int64)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Footer Id"

            .Description = "This value property displays the Footer ID."
            .IsValueType = True

            ' FooterId is auto-numbered and generated up front. It is the only property here given
            ' a KeyPosition, so it is the whole key.
            CType(pi, Core.ValuePropertyInfo).IsAutoNumbered = True
            CType(pi, Core.ValuePropertyInfo).IsNumberGeneratedUpfront = True

            .IsRequired = True
            CType(pi, Core.ValuePropertyInfo).KeyPosition = 1
            ' Bounds FooterId to plus or minus 999999999999, twelve nines, as the literal strings
            ' state.
            CType(pi, Core.LongValuePropertyInfo).MinValue = CLng("-999999999999")
            CType(pi, Core.LongValuePropertyInfo).MaxValue = CLng("999999999999")
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        sch.Add(pi)
        'property: FooterName
        pi = New Core.StringValuePropertyInfo
        With pi
            .Name = "FooterName"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "FOOTER_NAME"
            .Type = GetType(String)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Footer Name"

            .Description = "This value property displays the user-identified name of the footer."
            .IsValueType = True
            .IsRequired = True
            ' FooterName is limited to 255 characters, while description and text allow 8000.
            CType(pi, Core.StringValuePropertyInfo).MaxLength = 255
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
            ' FooterName and FooterDescription are offered for advanced search, but FooterText is
            ' not.
            .IsAvailableforAdvancedSearch = True
        End With
        sch.Add(pi)
        'property: FooterDescription
        pi = New Core.StringValuePropertyInfo
        With pi
            .Name = "FooterDescription"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "FOOTER_DESCRIPTION"
            .Type = GetType(String)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Footer Description"

            .Description = "This value property displays a description of the footer."
            .IsValueType = True
            .IsRequired = True
            CType(pi, Core.StringValuePropertyInfo).MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
            .IsAvailableforAdvancedSearch = True
        End With
        sch.Add(pi)
        'property: FooterText
        pi = New Core.StringValuePropertyInfo
        With pi
            .Name = "FooterText"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "FOOTER_TEXT"
            .Type = GetType(String)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Footer Text"

            .Description = "This value property displays the footer text."
            .IsValueType = True
            .IsRequired = True
            CType(pi, Core.StringValuePropertyInfo).MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        sch.Add(pi)
        'property: ActiveFlag
        pi = New Core.BooleanValuePropertyInfo
        With pi
            .Name = "ActiveFlag"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Active"

            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True

            ' ActiveFlag is not required and defaults to True when no value is supplied.
            CType(pi, Core.BooleanValuePropertyInfo).DefaultValue = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        sch.Add(pi)
        'property: AddedBy
        pi = New Core.StringValuePropertyInfo
        With pi
            .Name = "AddedBy"
            ' AddedBy maps to the ADDOPER column and is forced to uppercase. The item class
            ' exposes it read-only.
            CType(pi, Core.ValuePropertyInfo).ColumnName = "ADDOPER"
            .Type = GetType(String)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Added By"

            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            CType(pi, Core.StringValuePropertyInfo).MaxLength = 20
            CType(pi, Core.StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        sch.Add(pi)
        'property: AddedOn
        pi = New Core.DateValuePropertyInfo
        With pi
            .Name = "AddedOn"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Added On"

            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated once, when this schema is built, so the default is that
            ' day's date at midnight rather than the day a record is created.
            CType(pi, Core.DateValuePropertyInfo).DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        sch.Add(pi)
        'property: ChangedBy
        pi = New Core.StringValuePropertyInfo
        With pi
            .Name = "ChangedBy"
            ' ChangedBy and ChangedOn, unlike the added-by pair, are not marked required, so a
            ' record that was never modified can leave them empty.
            CType(pi, Core.ValuePropertyInfo).ColumnName = "MODOPER"
            .Type = GetType(String)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Changed By"

            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            CType(pi, Core.StringValuePropertyInfo).MaxLength = 20
            CType(pi, Core.StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        sch.Add(pi)
        'property: ChangedOn
        pi = New Core.DateValuePropertyInfo
        With pi
            .Name = "ChangedOn"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Changed On"

            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        sch.Add(pi)
        'property: ConcurrencyId
        pi = New Core.LongValuePropertyInfo
        With pi
            .Name = "ConcurrencyId"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Int64)

            .PropertyType = PropertyTypeEnum.StoredValue
            .Caption = "Concurrency Id"

            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId defaults to 0, shares FooterId's numeric bounds, and is read-only on
            ' the item.
            CType(pi, Core.LongValuePropertyInfo).DefaultValue = 0
            CType(pi, Core.LongValuePropertyInfo).MinValue = CLng("-999999999999")
            CType(pi, Core.LongValuePropertyInfo).MaxValue = CLng("999999999999")
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        sch.Add(pi)
        'property: OrganizationId
        pi = New Core.CodePropertyInfo
        With pi
            .Name = "OrganizationId"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "ORG_ID"
            .IsValueType = True

            ' OrganizationId is a code drawn from the AuthorizedOrganizations reference list, not
            ' a free value.
            .PropertyType = PropertyTypeEnum.ReferenceList

            .Type = GetType(Core.AuthorizedOrganizations)
            .Caption = "Organization Id"
            .Description = "This code property displays the organization ID."
            .IsRequired = True

            .AccessModifier = AccessModifiers.Public

        End With
        sch.Add(pi)
        'property: OrganizationUnitId
        pi = New Core.CodePropertyInfo
        With pi
            .Name = "OrganizationUnitId"
            CType(pi, Core.ValuePropertyInfo).ColumnName = "ORG_UNIT_ID"
            .IsValueType = True

            .PropertyType = PropertyTypeEnum.ReferenceList

            .Type = GetType(Core.AuthorizedOrganizationUnits)
            .Caption = "Organization Unit Id"
            .Description = "This code property displays the organization unit ID."
            .IsRequired = True

            .AccessModifier = AccessModifiers.Public

            ' The unit lookup takes ORG_ID as a parameter, so the list of allowed units depends on
            ' the organization value.
            CType(pi, Core.CodePropertyInfo).Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))

        End With
        sch.Add(pi)
        'list property: Notifications
        s = New Core.ListPropertyInfo
        With s
            .Name = "Notifications"
            .Type = GetType(INotificationserviceNotifications)
            .PropertyType = PropertyTypeEnum.Relationship
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotifications)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("FooterId", "EmailFooterId", True, ValuePropogationFlags.All))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.Public
        End With
        sch.Add(s)
        'list property: AlternateTemplates
        s = New Core.ListPropertyInfo
        With s
            .Name = "AlternateTemplates"
            .Type = GetType(INotificationserviceNotificationAlternateTemplates)
            .PropertyType = PropertyTypeEnum.Relationship
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotificationAlternateTemplates)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("FooterId", "EmailFooterId", True, ValuePropogationFlags.All))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.Public
        End With
        sch.Add(s)


        ' Registers the finished schema with the inherited Schemas collection.
        Schemas.Add(sch)
    End Sub

#End Region

#Region "PropertyDescriptors"

    ''' <summary>
    ''' Resolves the concrete item type and looks for a public static PropertyDescriptors on it,
    ''' inherited ones included through FlattenHierarchy. If one is found, it is invoked with no
    ''' arguments. Otherwise every property of the type is returned through TypeDescriptor. When the
    ''' mapping resolves to NotificationserviceNotificationFooter, its ordered version below is
    ''' used.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim i As Type
		Dim m As MethodInfo

		i = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter))

		m = i.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

		If m Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(i)
		End If
		Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
	End Function

#End Region

End Class

#End Region

#Region "Notificationservice_Notification_Footer class"

''' <summary>
''' A single footer record. Its values live in base storage and are accessed by schema property
''' name.
''' </summary>
<Serializable(), System.ComponentModel.Description("Notificationservice Notification Footer")>
Public Class NotificationserviceNotificationFooter
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' Builds an item inside a container from an existing DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Sub New"

    ''' <summary>
    ''' Ties items back to their collection type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(NotificationserviceNotificationFooters)
        End Get
    End Property

#End Region

#Region "Property Accessors"

	'property: FooterId
	Public Overridable Property FooterId() As Int64 Implements INotificationserviceNotificationFooter.FooterId
		Get
			' Getter returns an object that is cast to the property type. The name string must
			' match a property registered in InitializeSchema.
			Return CType(Getter("FooterId"), Int64)
		End Get
		Set(ByVal Value As Int64)
			Setter("FooterId", Value)
		End Set
	End Property

	'property: OrganizationId
	Public Overridable Property OrganizationId() As Core.ICode Implements INotificationserviceNotificationFooter.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("OrganizationId", Value)
		End Set
	End Property

    ''' <summary>
    ''' The getter reads OrganizationId as text through the generic Getter. The setter looks up the
    ''' key in the List of the current OrganizationId and stores the matching code object, so
    ''' OrganizationId must already hold a code.
    ''' </summary>
    Public Property OrganizationIdString() As String Implements INotificationserviceNotificationFooter.OrganizationIdString
        Get
            Return Getter(Of String)("OrganizationId", True)
        End Get
        Set(ByVal Value As String)
            OrganizationId = OrganizationId.List.Item(Value).ToCodeObject
        End Set
    End Property
	'property: OrganizationUnitId
    Public Overridable Property OrganizationUnitId() As Core.ICode Implements INotificationserviceNotificationFooter.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text round-trip as OrganizationIdString, using the unit code's own List for the lookup.
    ''' </summary>
    Public Property OrganizationUnitIdString() As String Implements INotificationserviceNotificationFooter.OrganizationUnitIdString
        Get
            Return Getter(Of String)("OrganizationUnitId", True)
        End Get
        Set(ByVal Value As String)
            OrganizationUnitId = OrganizationUnitId.List.Item(Value).ToCodeObject
        End Set
    End Property
	'property: FooterName
	Public Overridable Property FooterName() As String Implements INotificationserviceNotificationFooter.FooterName
		Get
			Return CType(Getter("FooterName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("FooterName", Value)
		End Set
	End Property

	'property: FooterDescription
	Public Overridable Property FooterDescription() As String Implements INotificationserviceNotificationFooter.FooterDescription
		Get
			Return CType(Getter("FooterDescription"), String)
		End Get
		Set(ByVal Value As String)
			Setter("FooterDescription", Value)
		End Set
	End Property

	'property: FooterText
	Public Overridable Property FooterText() As String Implements INotificationserviceNotificationFooter.FooterText
		Get
			Return CType(Getter("FooterText"), String)
		End Get
		Set(ByVal Value As String)
			Setter("FooterText", Value)
		End Set
	End Property

	'property: ActiveFlag
	Public Overridable Property ActiveFlag() As Boolean Implements INotificationserviceNotificationFooter.ActiveFlag
		Get
			Return CType(Getter("ActiveFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("ActiveFlag", Value)
		End Set
	End Property

	'property: AddedBy
    Public Overridable ReadOnly Property AddedBy() As String Implements INotificationserviceNotificationFooter.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get

	End Property

	'property: AddedOn
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements INotificationserviceNotificationFooter.AddedOn
		Get
			Return CType(Getter("AddedOn"), System.DateTime)
		End Get

	End Property

	'property: ChangedBy
    Public Overridable ReadOnly Property ChangedBy() As String Implements INotificationserviceNotificationFooter.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get

	End Property

	'property: ChangedOn
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements INotificationserviceNotificationFooter.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), System.DateTime)
		End Get

	End Property

	'property: ConcurrencyId
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements INotificationserviceNotificationFooter.ConcurrencyId
		Get
			' ConcurrencyId is exposed read-only, so callers cannot change it through this class.
			Return CType(Getter("ConcurrencyId"), Int64)
		End Get

	End Property

	'list property: Notifications
	Public Overridable ReadOnly Property Notifications() As INotificationserviceNotifications Implements INotificationserviceNotificationFooter.Notifications
		Get
			Return CType(Getter("Notifications"), INotificationserviceNotifications)
		End Get

	End Property

	'list property: AlternateTemplates
	Public Overridable ReadOnly Property AlternateTemplates() As INotificationserviceNotificationAlternateTemplates Implements INotificationserviceNotificationFooter.AlternateTemplates
		Get
            Return CType(Getter("AlternateTemplates"), INotificationserviceNotificationAlternateTemplates)
		End Get

	End Property


#End Region

#Region "PropertyDescriptors"

	''' <summary>
	''' Returns the bindable properties in a fixed display order. The twelve value properties are
	''' listed. The Notifications and AlternateTemplates lists are not named, so after Sort they
	''' fall behind the listed names in the collection's default order.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' In VB the bound 11 gives twelve slots, indexes 0 through 11, one for each name assigned
		' below.
		Dim arr(11) As String
		Dim attributes(0) As Attribute

		attributes(0) = New System.ComponentModel.BindableAttribute(True)
		arr(0) = "FooterId"
		arr(1) = "OrganizationId"
		arr(2) = "OrganizationUnitId"
		arr(3) = "FooterName"
		arr(4) = "FooterDescription"
		arr(5) = "FooterText"
		arr(6) = "ActiveFlag"
		arr(7) = "AddedBy"
		arr(8) = "AddedOn"
		arr(9) = "ChangedBy"
		arr(10) = "ChangedOn"
		arr(11) = "ConcurrencyId"
		' TypeCache is asked only for properties carrying BindableAttribute(True), on the type
		' mapped to the item interface.
		Dim props As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter)), attributes)
		Return props.Sort(arr)

	End Function

#End Region

End Class



#End Region

End Namespace
