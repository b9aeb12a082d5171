' Defines a typed collection and item pair for security menu item records held in the
' SEC_MENU_ITEM table. The collection first sets its name, namespace and interface-to-type mapping
' in InitializeClass. InitializeSchema then describes each column, and it reads _ListInterface, so
' it depends on InitializeClass having run before it. Fill narrows the shared Filter to one menu
' group and menu item, then loads through the base Fill. Each item reads and writes values by
' property-name string through the base Getter and Setter, so those strings must match the schema
' names. The collection's shared PropertyDescriptors locates the concrete item type at run time
' and defers to that type's own static PropertyDescriptors.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Imports System.Reflection

Namespace SecurityInfo

    ''' <summary>
    ''' Typed wrapper over BusinessObjectCollection that casts between IBusinessObject and
    ''' ISecurityMenuItem, marked ListBindable and Bindable so it can serve as a data-binding
    ''' source.
    ''' </summary>
    <Global.System.Serializable(), _
    ListBindable(True), _
    Bindable(True), _
    Description("A collection of SecurityMenuItem objects.")> _
    Public Class SecurityMenuItems
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.SecurityInfo.ISecurityMenuItems

#Region "    Constructors"

        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base constructor.
        ''' </summary>
        Public Sub New()

            MyBase.New

        End Sub

        ''' <summary>
        ''' Scopes the collection to an organisation and organisation unit by passing both
        ''' identifiers to the base.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a named collection attached to a parent business object, for use as a child
        ''' list.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Serialization constructor; hands the stored SerializationInfo and StreamingContext to
        ''' the base so a serialized collection can be rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region '  Constructors

#Region "    Code Regions"

#Region "      Constructors T"

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Initializes environment-specific class values.
        ''' **Sub New()**
        ''' </summary>
        ''' --------------------------------------------------------------------------------
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when Name is empty, so a name that was already set,
            ' for example through the constructor taking a name, is kept.
            If Name.Length = 0 Then
                Name = "SecurityMenuItems"
            End If

            ' Tags the collection with the SecurityInfo namespace value from NamespaceEnum.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SecurityInfo


            ' Records the list interface and resolves the concrete list type through
            ' App.GetAPITypeForInterface, rather than fixing it to this class; InitializeSchema
            ' later uses _ListInterface.FullName as the schema name.
            _ListInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityMenuItems)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

            ' The item type is resolved from ISecurityMenuItem in the same way, so whatever
            ' concrete class App maps to that interface is the one the collection works with.
            _ItemInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityMenuItem)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region '  Constructors T

#Region "        ITP of Type Specific Code"


#End Region '  Type specific code



#Region "      Item(ByVal nIndex As integer) As CALNENIX.API.SecurityInfo.ISecurityMenuItem"

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of raising an error: with three items, index
        ''' 3 or -1 gives Nothing, while index 2 returns the third item cast to ISecurityMenuItem.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityMenuItem Implements CALNENIX.API.SecurityInfo.ISecurityMenuItems.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.SecurityInfo.ISecurityMenuItem)
                Else
                    Return Nothing
                End If

            End Get


        End Property

#End Region

#Region "      Filter Helpers T"

#Region "        ITP of Type Specific Code"

#End Region '  ITP
#End Region

#Region "        Fill Methods T"

        ''' <summary>
        ''' Loads the records for one key pair. Reset clears any earlier criteria first, so only
        ''' these two fields filter the load. The group id is passed as text through CStr, so 42
        ''' becomes "42". The two fields are the schema's key columns at positions 1 and 2.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal SecurityMenuGroupId As Long, ByVal MenuItem As String)
            Filter.Reset()
            Filter.Add("SecurityMenuGroupId", CStr(SecurityMenuGroupId))
            Filter.Add("MenuItem", MenuItem)
            ' The parameterless base Fill runs the load using the criteria just placed on Filter.
            Fill()
        End Sub

#End Region ' Fill Methods

#Region "      List Methods"

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Adds a new item object.
        ''' </summary>
        ''' <param name="Item">The item to be added to the collection</param>
        ''' <returns cref="integer"></returns>
        ''' --------------------------------------------------------------------------------
        Public Function Add(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuItem) As Integer Implements CALNENIX.API.SecurityInfo.ISecurityMenuItems.Add

            ' Returns Count - 1, which is the new item's index when the base appends it at the end
            ' of the list.
            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Create and add a new CALNENIX.API.SecurityInfo.ISecurityMenuItem object
        ''' </summary>
        ''' <returns cref="CALNENIX.API.SecurityInfo.ISecurityMenuItem"></returns>
        ''' --------------------------------------------------------------------------------
        Public Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityMenuItem Implements CALNENIX.API.SecurityInfo.ISecurityMenuItems.AddNew
            ' Delegates creation and insertion to the base AddNew and casts the result to the item
            ' interface.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.SecurityInfo.ISecurityMenuItem)
        End Function

        Public Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityMenuItem Implements CALNENIX.API.SecurityInfo.ISecurityMenuItems.CreateNew
            ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself,
            ' so the returned object is marked as a new record.
            Dim newItem As IBusinessObject = MyBase.BaseCreateNew()
            newItem.IsNewObjectFlag = True
            Return DirectCast(newItem, CALNENIX.API.SecurityInfo.ISecurityMenuItem)
        End Function

        Public Sub Remove(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuItem) Implements CALNENIX.API.SecurityInfo.ISecurityMenuItems.Remove
            ' Casts to IBusinessObject so the base Remove overload is used.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region '  List Methods

#Region "      Schema"

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Initializes the collection-level schema information.
        ''' </summary>
        ''' --------------------------------------------------------------------------------
        Protected Overrides Sub InitializeSchema()

            ' Builds one schema for the table. Each PropertyInfo maps a property Name to a
            ' database ColumnName, and that Name is the string the item passes to Getter and
            ' Setter and lists in its sort order.
            Dim sch As ISchema
            Dim pi As CALNENIX.API.Core.PropertyInfo = Nothing

            sch = New CALNENIX.API.Core.Schema()

            ' Relies on _ListInterface, which InitializeClass has already assigned.
            sch.Name = _ListInterface.FullName
            sch.ItemCaption = "Security Menu Item"
            sch.TableName = "SEC_MENU_ITEM"
            sch.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' Menu group id: required, first key column, with a range of 0 to 999999999999 (twelve
            ' nines).
            pi = New LongValuePropertyInfo
            With DirectCast(pi, LongValuePropertyInfo)
                .Name = "SecurityMenuGroupId"
                .ColumnName = "SEC_MENU_GROUP_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Security Menu Group ID"
                .Description = "This value property displays the security menu group ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(pi)

            ' Menu item text: required, second key column, at most 30 characters.
            pi = New StringValuePropertyInfo
            With DirectCast(pi, StringValuePropertyInfo)
                .Name = "MenuItem"
                .ColumnName = "MENU_ITEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Menu Item"
                .Description = "This value property displays the menu item."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(pi)

            ' Display order: not required, with a range of -99 to 99.
            pi = New IntegerValuePropertyInfo
            With DirectCast(pi, IntegerValuePropertyInfo)
                .Name = "DisplaySeqn"
                .ColumnName = "DISPLAY_SEQN"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Display Order"
                .Description = "This value property displays the order in which the menu items will display."
                .IsValueType = True
                .MinValue = -99
                .MaxValue = 99
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            sch.Add(pi)

            ' Application code: required, at most 12 characters, with an uppercase capitalization
            ' rule.
            pi = New StringValuePropertyInfo
            With DirectCast(pi, StringValuePropertyInfo)
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 12
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "APPLICATION_CODE"
            End With
            sch.Add(pi)

            ' Icon file name: optional, at most 30 characters.
            pi = New StringValuePropertyInfo
            With DirectCast(pi, StringValuePropertyInfo)
                .Name = "IconFile"
                .ColumnName = "ICON_FILE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Icon File"
                .Description = "This value property displays the file from which the icon comes."
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(pi)

            ' AddedBy is required in the schema, yet the item class exposes it only as a read-only
            ' property.
            pi = New StringValuePropertyInfo
            With DirectCast(pi, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(pi)

            ' Creation date; the item class exposes it read-only, like the other audit columns
            ' below.
            pi = New DateValuePropertyInfo
            With DirectCast(pi, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            sch.Add(pi)

            ' ChangedBy and ChangedOn are not marked required, unlike AddedBy.
            pi = New StringValuePropertyInfo
            With DirectCast(pi, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(pi)

            pi = New DateValuePropertyInfo
            With DirectCast(pi, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            sch.Add(pi)

            ' Concurrency id: not required, range 0 to 999999999999, and read-only on the item.
            pi = New LongValuePropertyInfo
            With DirectCast(pi, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            sch.Add(pi)

            ' Registers the finished schema; this is the only schema this method adds.
            Schemas.Add(sch)
        End Sub

#End Region '  Schema

        ''' <summary>
        ''' Resolves the concrete item type from ISecurityMenuItem, then uses reflection to look for
        ''' a public static PropertyDescriptors method. FlattenHierarchy lets the lookup also find a
        ''' static method declared on a base class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim mi As MethodInfo
            Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.SecurityInfo.ISecurityMenuItem))

            mi = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' When the type has no such method, the plain TypeDescriptor property list is
            ' returned, unfiltered and in default order.
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(t)
            Else
                ' The method is static, so it is invoked with no target and no arguments. When the
                ' resolved type is SecurityMenuItem, this returns its bindable, sorted list.
                Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region '  Code Regions

    End Class

    ''' <summary>
    ''' Single security menu item. Its values are held by the BusinessObject base and read or
    ''' written by property-name string.
    ''' </summary>
    <Global.System.Serializable(), _
    Description("Security Menu Item")> _
    Public Class SecurityMenuItem
        Inherits BusinessObject
        Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem

#Region "    Constructors"

        Public Sub New()

            MyBase.New
        End Sub

        ''' <summary>
        ''' Creates an item owned by a container, with no data row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an item owned by a container and passes it the DataRow it is built from.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates an item directly from a schema, without a container.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor; the stored state is passed on to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region '  Constructors

#Region "    Code Regions"

#Region "      Constants T"

#Region "        ITP of Type Specific Code"

#End Region '  Type specific code
#End Region

#Region "      Enums"

#End Region '  Enumerations

#Region "      ContainerType T "

        ''' <summary>
        ''' Points back to the collection type, linking each item to the list class that holds it.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(SecurityMenuItems)
            End Get
        End Property

#End Region '  ContainerType

#Region "      Properties E"

#End Region '  Properties

#Region "        Type Specific Properties Code E "

#Region "          ITP of Type Specific Code"

#End Region '  Type Specific Code

#End Region '  Properties by Type

#End Region '  Code Regions

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Returns an array of PropertyDescriptors that describe the properties exposed 
        ''' by this object. The values in this object are always expressed in a language-independent
        ''' manner.
        ''' </summary>
        ''' --------------------------------------------------------------------------------
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Shadows any inherited static PropertyDescriptors and returns bindable properties in
            ' schema order. The sort array is declared with upper bound 9, so it holds ten names.
            Dim pdc As PropertyDescriptorCollection
            Dim pdc2 As PropertyDescriptorCollection
            Dim sort(9) As String
            Dim attributes(0) As Attribute

            sort(0) = "SecurityMenuGroupId"
            sort(1) = "MenuItem"
            sort(2) = "DisplaySeqn"
            sort(3) = "Application"
            sort(4) = "IconFile"
            sort(5) = "AddedBy"
            sort(6) = "AddedOn"
            sort(7) = "ChangedBy"
            sort(8) = "ChangedOn"
            sort(9) = "ConcurrencyId"

            ' Properties without BindableAttribute(True) are left out of the returned collection.
            attributes(0) = New BindableAttribute(True)
            ' Properties come from App.TypeCache for the concrete type mapped to the item
            ' interface, which may differ from this class.
            pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.SecurityInfo.ISecurityMenuItem)), attributes)
            ' Sort puts the listed names first in array order; properties not in the array follow
            ' in alphabetical order.
            pdc2 = pdc.Sort(sort)

            Return pdc2

        End Function


#Region "      Public Properties E"

        ''' <summary>
        ''' Each accessor passes its name as a string. A name that does not match a schema Name
        ''' breaks the link to its column.
        ''' </summary>
        <Description("Security Menu Group ID")> _
        Public Overridable Property SecurityMenuGroupId() As Long Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.SecurityMenuGroupId
            Get
                ' Getter(Of Long) returns the stored value typed as Long.
                Return Getter(Of Long)("SecurityMenuGroupId")
            End Get
            Set(ByVal Value As Long)
                ' Setter records the new value under the same name that the getter reads.
                Me.Setter("SecurityMenuGroupId", Value)
            End Set
        End Property


        <Description("Menu Item")> _
        Public Overridable Property MenuItem() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.MenuItem
            Get
                ' Menu item text; together with the group id it forms the record key.
                Return Getter(Of String)("MenuItem")
            End Get
            Set(ByVal Value As String)
                Me.Setter("MenuItem", Value)
            End Set
        End Property


        <Description("Display Order")> _
        Public Overridable Property DisplaySeqn() As Integer Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.DisplaySeqn
            Get
                ' Display order within the menu, limited by the schema to -99 through 99.
                Return Getter(Of Integer)("DisplaySeqn")
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("DisplaySeqn", Value)
            End Set
        End Property


        <Description("Application")> _
        Public Overridable Property Application() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.Application
            Get
                Return Getter(Of String)("Application")
            End Get
            Set(ByVal Value As String)
                ' The schema applies an uppercase rule to this value.
                Me.Setter("Application", Value)
            End Set
        End Property


        <Description("Icon File")> _
        Public Overridable Property IconFile() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.IconFile
            Get
                Return Getter(Of String)("IconFile")
            End Get
            Set(ByVal Value As String)
                Me.Setter("IconFile", Value)
            End Set
        End Property


        ''' <summary>
        ''' The audit properties have no setter here, so callers can read them but cannot assign
        ''' them through this interface.
        ''' </summary>
        <Description("Added by")> _
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property


        ''' <summary>
        ''' Creation date, read back by name as a Date.
        ''' </summary>
        <Description("Added on")> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property


        <Description("Modified by")> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property


        <Description("Modified on")> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property


        ''' <summary>
        ''' Read-only concurrency id, read from the stored values like the audit fields.
        ''' </summary>
        <Description("Concurrency ID")> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.SecurityInfo.ISecurityMenuItem.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property


#End Region

    End Class

End Namespace
