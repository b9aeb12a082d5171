' Defines a collection and item pair for rows of the AUD_DETAIL_TABLE table. The collection
' declares the schema, which maps each property name to its column, caption, length and key
' position. The item reads and writes its values by those same property names through Getter and
' Setter, so a name used here must match the schema entry exactly. Fill narrows a load to one
' master/detail table pair. The collection hands its PropertyDescriptors request to the item type,
' which lists the bindable properties in the same order as the schema.
#Region "Imports statements"

Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports CALNENIX.API.MiscellaneousInfo
Imports System.Reflection

#End Region

Namespace MiscellaneousInfo

    ''' <summary>
    ''' Typed collection of audit detail table rows; its members wrap the untyped base members with
    ''' casts to IAuditDetailTable.
    ''' </summary>
    <Serializable()> _
    <ComponentModel.Bindable(True)> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.Description("A collection of Audit Detail Table objects")> _
    Public Class AuditDetailTables
        Inherits BusinessObjectCollection
        Implements IAuditDetailTables


        Public Sub New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#Region "Class constructors (Serialize)"

        Public Sub New(Info As Runtime.Serialization.SerializationInfo, Context As Runtime.Serialization.StreamingContext)
            MyBase.New(Info, Context)

        End Sub

#End Region


        ''' <summary>
        ''' Sets the list and item interfaces and resolves their concrete types; InitializeSchema
        ''' later reads _ListInterface, so that field must be set first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Keeps a name given through the (Name, ParentObject) constructor and falls back to
            ' the class name only when none was supplied.
            If Me.Name.Length = 0 Then
                Me.Name = "AuditDetailTables"
            End If

            CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
            _ListInterface = GetType(IAuditDetailTables)
            ' The concrete type comes from a lookup on the interface rather than from
            ' GetType(AuditDetailTables), so the type actually created is whatever
            ' GetAPITypeForInterface maps the interface to.
            _ListType = GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IAuditDetailTable)
            _ItemType = GetAPITypeForInterface(_ItemInterface)

        End Sub


        ''' <summary>
        ''' Returns Nothing for an out-of-range index instead of throwing; for example, index 3 on a
        ''' two-item collection yields Nothing, and so does -1.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(nIndex As Integer) As IAuditDetailTable Implements IAuditDetailTables.Item
            Get
                ' Uses And rather than AndAlso, so both bounds are always evaluated; the result is
                ' the same because neither test has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IAuditDetailTable)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Loads only the rows for one master/detail pair, which together form the two-part key
        ''' declared in the schema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(MasterTable As String, DetailTable As String)

            ' Clears any filter conditions left from an earlier load; otherwise they would combine
            ' with the two added below.
            Filter.Reset()

            ' The filter keys are schema property names ("MasterTable", "DetailTable") rather than
            ' column names such as MASTER_TABLE.
            Filter.Add("MasterTable", MasterTable)
            Filter.Add("DetailTable", DetailTable)
            Fill()

        End Sub

        ''' <summary>
        ''' Reports the new item's index as Count - 1 after the base add; adding to an empty
        ''' collection returns 0.
        ''' </summary>
        Public Shadows Function Add(Item As IAuditDetailTable) As Integer Implements IAuditDetailTables.Add

            MyBase.Add(Item)
            Return Me.Count - 1

        End Function


        Public Shadows Function AddNew() As IAuditDetailTable Implements IAuditDetailTables.AddNew

            Return CType(MyBase.AddNew, IAuditDetailTable)

        End Function


        ''' <summary>
        ''' Builds an item from the base factory and flags it as new, so later saving code can tell
        ''' it apart from a row loaded from the database.
        ''' </summary>
        Public Function CreateNew() As IAuditDetailTable Implements IAuditDetailTables.CreateNew

            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, IAuditDetailTable)

        End Function


        Public Shadows Sub Remove(Item As IAuditDetailTable) Implements IAuditDetailTables.Remove

            MyBase.Remove(Item)

        End Sub


        ''' <summary>
        ''' Describes every column the item exposes; the Name values here are the keys that the
        ''' item's Getter and Setter calls look up.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim newSchema As ISchema
            Dim newProperty As StringValuePropertyInfo
            Dim newProperty1 As DateValuePropertyInfo
            Dim newProperty2 As StringValuePropertyInfo
            Dim newProperty3 As DateValuePropertyInfo
            Dim newProperty4 As LongValuePropertyInfo
            Dim newProperty0 As StringValuePropertyInfo
            Dim newProperty5 As StringValuePropertyInfo
            Dim newProperty6 As StringValuePropertyInfo

            newSchema = New Schema
            ' The schema takes the list interface's full type name, which depends on
            ' InitializeClass having already set _ListInterface.
            newSchema.Name = CType(_ListInterface, Type).FullName
            newSchema.ItemCaption = "Audit Detail Table"
            newSchema.TableName = "AUD_DETAIL_TABLE"
            newSchema.DatabaseObjectType = 0


            'Declare property: "Master Table"
            newProperty6 = New StringValuePropertyInfo
            With newProperty6
                .Name = "MasterTable"
                .ColumnName = "MASTER_TABLE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Master Table"
                .Description = "This value property displays the master table."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 and 2 on MasterTable and DetailTable make those two columns the
                ' composite key; the same pair is what Fill filters on.
                .KeyPosition = 1
                ' Both table-name columns hold at most 30 characters and share the TABLE_VIEW_NAME
                ' type reference.
                .MaxLength = 30
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            newSchema.Add(newProperty6)


            'Declare property: "Detail Table"
            newProperty5 = New StringValuePropertyInfo
            With newProperty5
                .Name = "DetailTable"
                .ColumnName = "DETAIL_TABLE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Detail Table"
                .Description = "This value property displays the detail table."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 30
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            newSchema.Add(newProperty5)


            'Declare property: "Caption"
            newProperty2 = New StringValuePropertyInfo
            With newProperty2
                .Name = "Caption"
                .ColumnName = "CAPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Caption"
                .Description = "This value property displays the caption."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "LONG_DESCRIPTION"
            End With
            newSchema.Add(newProperty2)


            'Declare property: "Added by"
            newProperty = New StringValuePropertyInfo
            With newProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' Capitalization UCase applies upper-casing to the user name stored in ADDOPER.
                .Capitalization = CapitalizationRuleEnum.UCase
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "USER_ID"
            End With
            newSchema.Add(newProperty)


            'Declare property: "Added on"
            newProperty1 = New DateValuePropertyInfo
            With newProperty1
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "datetime"
            End With
            newSchema.Add(newProperty1)


            'Declare property: "Modoper"
            newProperty0 = New StringValuePropertyInfo
            With newProperty0
                ' The property name is "Moddoper" while the caption reads "Modoper"; the item's
                ' Getter and Setter use "Moddoper", so that is the spelling that must stay in
                ' step.
                .Name = "Moddoper"
                .ColumnName = "MODDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Modoper"
                .Description = "This value property displays the name of the person who modified the record."
                ' Unlike AddedBy and AddedOn, the modifier and modified-date columns do not set
                ' IsRequired, so a row that was never modified can leave them empty.
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UCase
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "USER_ID"
            End With
            newSchema.Add(newProperty0)


            'Declare property: "Modified on"
            newProperty3 = New DateValuePropertyInfo
            With newProperty3
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "datetime"
            End With
            newSchema.Add(newProperty3)


            'Declare property: "Concurrency ID"
            newProperty4 = New LongValuePropertyInfo
            With newProperty4
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.TextProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' Starts at 0 and is limited to plus or minus 999999999999, twelve nines either
                ' side.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.BrowseOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            newSchema.Add(newProperty4)


            ' The finished schema is registered once with the collection's Schemas.
            Schemas.Add(newSchema)


        End Sub

        ''' <summary>
        ''' Looks up the item type's own public static PropertyDescriptors by reflection;
        ''' FlattenHierarchy also finds one declared on a base class.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim method As Reflection.MethodInfo
            Dim itemType As Type

            itemType = GetAPITypeForInterface(GetType(IAuditDetailTable))
            method = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' When no such method exists, every property reported by TypeDescriptor is
                ' returned, unfiltered and in default order.
                Return TypeDescriptor.GetProperties(itemType)
            Else
                ' Invoke with Nothing for the target and the arguments calls the static,
                ' parameterless method.
                Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function


    End Class

    ''' <summary>
    ''' A single audit detail table row. Its values live in the base object's storage and are
    ''' reached by property name.
    ''' </summary>
    <Serializable()> _
    <ComponentModel.Description("Audit Detail Table")> _
    Public Class AuditDetailTable
        Inherits BusinessObject
        Implements IAuditDetailTable


        Public Sub New()
        End Sub


        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)

        End Sub

#Region "Class constructors (Serialize)"

        Public Sub New(Info As Runtime.Serialization.SerializationInfo, Context As Runtime.Serialization.StreamingContext)
            MyBase.New(Info, Context)

        End Sub

#End Region


        ''' <summary>
        ''' Tells the base object which collection type holds items of this kind.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(AuditDetailTables)
            End Get
        End Property


        ''' <summary>This value property displays the master table.</summary>
        <System.ComponentModel.Category("Key")> _
        Public Overridable Property MasterTable() As String Implements IAuditDetailTable.MasterTable
            Get
                ' The "MasterTable" key must match the Name given in the collection's schema, not
                ' the MASTER_TABLE column.
                Return CType(Getter("MasterTable"), String)
            End Get
            Set(Value As String)
                Setter("MasterTable", Value)
            End Set
        End Property


        ''' <summary>This value property displays the detail table.</summary>
        <System.ComponentModel.Category("Key")> _
        Public Overridable Property DetailTable() As String Implements IAuditDetailTable.DetailTable
            Get
                Return CType(Getter("DetailTable"), String)
            End Get
            Set(Value As String)
                Setter("DetailTable", Value)
            End Set
        End Property


        ''' <summary>This value property displays the caption.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property Caption() As String Implements IAuditDetailTable.Caption
            Get
                Return CType(Getter("Caption"), String)
            End Get
            Set(Value As String)
                Setter("Caption", Value)
            End Set
        End Property


        ''' <summary>This value property displays the name of the person who added the record.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable ReadOnly Property AddedBy() As String Implements IAuditDetailTable.AddedBy
            Get
                ' Read-only here; the value comes only from the stored row.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property


        ''' <summary>This value property displays the date the record was added.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements IAuditDetailTable.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property


        ''' <summary>This value property displays the name of the person who modified the record.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable Property Moddoper() As String Implements IAuditDetailTable.Moddoper
            Get
                ' Unlike the other audit fields, Moddoper has a setter, so callers can assign the
                ' modifier name directly.
                Return CType(Getter("Moddoper"), String)
            End Get
            Set(Value As String)
                Setter("Moddoper", Value)
            End Set
        End Property


        ''' <summary>This value property displays the date the record was last modified.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IAuditDetailTable.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property


        ''' <summary>This value property displays the concurrency ID.</summary>
        <System.ComponentModel.Category("System")> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAuditDetailTable.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Returns only properties marked Bindable(True), taken from the type cache for the
        ''' concrete API type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim propertyList As String()

            ' The names follow the schema's declaration order and include Moddoper but not the
            ' AddedBy-style ChangedBy name.
            propertyList = New String() {"MasterTable", "DetailTable", "Caption", "AddedBy", "AddedOn", "Moddoper", "ChangedOn", "ConcurrencyId"}
            Dim descriptorCollection As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IAuditDetailTable)), New Attribute() {New BindableAttribute(True)})
            ' Sort with a name array puts the listed properties first, in that order, and any
            ' others after them in alphabetical order.
            Return descriptorCollection.Sort(propertyList)

        End Function


    End Class


End Namespace
