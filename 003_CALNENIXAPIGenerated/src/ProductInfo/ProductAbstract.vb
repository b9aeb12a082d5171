' Holds a collection type and an item type for product abstract records stored in the
' PRODUCT_ABSTRACT table. The collection resolves its concrete list and item types through
' Global.App.GetAPITypeForInterface. It builds a schema that maps eight named properties to
' columns, with their limits and defaults, and wraps the base collection's add, create and remove
' calls in typed versions. The item class reads and writes every value by name through the base
' Getter and Setter, so those names must match the schema's property names exactly. Both classes
' expose a shared PropertyDescriptors; the collection's version reaches the item type's version by
' reflection.
Imports System.Reflection
Imports CALNENIX.API.Core
Imports System.ComponentModel.TypeDescriptor
Imports System.ComponentModel

Namespace ProductInfo

    ''' <summary>
    ''' A collection of Product Abstract objects
    ''' </summary>
    <Serializable()> _
    <ListBindable(True), Bindable(True), Description("A collection of Product Abstract objects")> _
    Public Class ProductAbstracts
        Inherits BusinessObjectCollection 'Generated object class
        Implements CALNENIX.API.ProductInfo.IProductAbstracts 'Generated interface

#Region " Constructors "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor that contains the organization and organization unit
        ''' </summary>
        ''' <param name="OrgId">The orgid code.</param>
        ''' <param name="OrgUnitId">The org unit id code.</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor that contains the collection name and its parent object.
        ''' </summary>
        ''' <param name="Name">The collection name.</param>
        ''' <param name="ParentObject">The object that owns this collection.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Serialization constructor
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Protected Methods "

        ''' <summary>
        ''' Initialize the core class values and the list and item types.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Keeps a non-empty name already assigned, such as one passed to the Name and
            ' ParentObject constructor, and falls back to "ProductAbstracts" only when the name is
            ' empty.
            If Me.Name.Length = 0 Then Me.Name = "ProductAbstracts"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
            Me._ListInterface = GetType(CALNENIX.API.ProductInfo.IProductAbstracts)
            ' The list and item types come from whatever concrete class Global.App maps to each
            ' interface, so the collection may work with a type other than ProductAbstract if the
            ' mapping says so.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductAbstract)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Public Properties "


        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing; on an empty collection,
        ''' Item(0) and Item(-1) both give Nothing.
        ''' </summary>
        Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductAbstract Implements CALNENIX.API.ProductInfo.IProductAbstracts.Item
            Get
                If nIndex < 0 Or nIndex >= Me.Items.Count Then
                    Return Nothing
                Else
                    ' The base item is cast to the typed interface, so a stored object that does
                    ' not implement IProductAbstract raises InvalidCastException here.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductAbstract)
                End If
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Fill this collection with objects matching the Filter criteria.
        ''' </summary>
        ''' <remarks>The results of this function are affected by user security rights.
        ''' </remarks>
        Public Overridable Overloads Sub Fill(ByVal AbstractId As Long)
            ' Reset clears any earlier criteria, so the following parameterless Fill matches on
            ' this AbstractId alone and not on leftovers from a previous fill.
            Me.Filter.Reset()
            Me.Filter.Add("AbstractId", AbstractId)
            Me.Fill()
        End Sub


        ''' <summary>
        ''' Returns Count - 1 after the base Add, which is the new item's index when the base Add
        ''' appends at the end; with 3 items before the call, it returns 3.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductAbstract) As Integer Implements CALNENIX.API.ProductInfo.IProductAbstracts.Add
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the untyped base AddNew, so callers through this class or the interface
        ''' receive an IProductAbstract; the cast throws if the base creates an object of another
        ''' kind.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductAbstract Implements CALNENIX.API.ProductInfo.IProductAbstracts.AddNew
            Return CType(MyBase.AddNew, CALNENIX.API.ProductInfo.IProductAbstract)
        End Function

        ''' <summary>
        ''' Sets IsNewObjectFlag on the object from BaseCreateNew before returning it, so the caller
        ''' receives it already flagged as new.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.ProductInfo.IProductAbstract Implements CALNENIX.API.ProductInfo.IProductAbstracts.CreateNew
            Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.ProductInfo.IProductAbstract)
        End Function

        Public Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductAbstract) Implements CALNENIX.API.ProductInfo.IProductAbstracts.Remove
            ' The item is cast up to IBusinessObject only to reach the untyped base Remove.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

#End Region

#Region " Protected Methods "

        ''' <summary>
        ''' Initialize the collection object's schema
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' The schema is named after the list interface's full name and points at the
            ' PRODUCT_ABSTRACT table; each property info added below links a property name to a
            ' column.
            Dim pi As ISchema
            pi = New Schema
            pi.Name = _ListInterface.FullName
            pi.ItemCaption = "Product Abstract"
            pi.TableName = "PRODUCT_ABSTRACT"
            pi.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
            Dim objAbstractId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objAbstractId
                .Name = "AbstractId"
                .ColumnName = "ABSTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Abstract Id"
                .Description = "Abstract Id"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 makes AbstractId the first key column. The range allows up to
                ' twelve digits either way, so 999999999999 is accepted and 1000000000000 is
                ' outside it.
                .KeyPosition = 1
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "NUMERIC_ID"
            End With
            pi.Add(objAbstractId)

            Dim objTitle As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objTitle
                .Name = "Title"
                .ColumnName = "TITLE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Title"
                .Description = "Title"
                .IsValueType = True
                .IsRequired = True
                ' Title is required and holds at most 50 characters.
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            pi.Add(objTitle)

            ' AbstractText sets no IsRequired, unlike Title, so it may be left empty; it holds up
            ' to 2000 characters.
            Dim objAbstractText As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objAbstractText
                .Name = "AbstractText"
                .ColumnName = "ABSTRACT_TEXT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Abstract Text"
                .Description = "Abstract Text"
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "COMMENTS_LONG"
            End With
            pi.Add(objAbstractText)

            Dim objAddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' The Uppercase capitalization rule applies to both user-id columns, AddedBy and
                ' ChangedBy.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "USER_ID"
            End With
            pi.Add(objAddedBy)

            Dim objAddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
            With objAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Today is read when InitializeSchema runs, so the default is that day's date at
                ' midnight, not the moment an object is later saved or created.
                .DefaultValue = System.DateTime.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "datetime"
            End With
            pi.Add(objAddedOn)

            Dim objChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "USER_ID"
            End With
            pi.Add(objChangedBy)

            Dim objChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
            With objChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                ' ChangedOn has no IsRequired and no default, unlike AddedOn, so a record that was
                ' never changed can lack it.
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "datetime"
            End With
            pi.Add(objChangedOn)

            Dim objConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DB_Property
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId is required and defaults to 0, with the same twelve-digit range as
                ' AbstractId.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicReadable
                .TypeRef = "CONCURRENCY_ID"
            End With
            pi.Add(objConcurrencyId)

            ' The schema is added only after all eight property infos are attached to it.
            Me.Schemas.Add(pi)
        End Sub

#End Region

#Region " Shared Methods "

        ''' <summary>
        ''' Return a collection of property descriptors for this collection's items.</summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Looks up the concrete item type registered for IProductAbstract, so the descriptors
            ' match the objects the collection actually holds.
            Dim ItemType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductAbstract))
            ' FlattenHierarchy lets the search also find a public shared PropertyDescriptors
            ' declared on a base class of the item type.
            Dim method As MethodInfo = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' With no such method, every property of the item type is returned, unfiltered and
                ' in default order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
            Else
                ' The method is shared and takes no arguments, so it is invoked with no target and
                ' no parameters.
                Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Product Abstract
    ''' </summary>
    <Serializable()> _
    <Description("Product Abstract")> _
    Public Class ProductAbstract
        Inherits BusinessObject 'Generated object class
        Implements CALNENIX.API.ProductInfo.IProductAbstract 'Generated interface

#Region " Constructors "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor that contains the collection to which this object belongs.
        ''' </summary>
        ''' <param name="Container">The collection to which this object belongs.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Nothing is passed as the row, so the object starts without core values loaded from
            ' data.
            MyBase.new(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Constructor that contains the collection to which this object belongs and the
        ''' object's core data elements.
        ''' </summary>
        ''' <param name="Container">The collection to which this object belongs.</param>
        ''' <param name="Row">A set of data elements that are populated into this object's
        ''' core values.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' The row supplies the initial core values, as stated in the remarks above.
            MyBase.New(Container, Row)
        End Sub


        Public Sub New(ByVal Schema As ISchema)
            ' Builds the object directly from a schema rather than from a container.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Names ProductAbstracts as the collection type that owns objects of this class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(ProductAbstracts)
            End Get
        End Property

        Public Overridable Property AbstractId() As Long Implements CALNENIX.API.ProductInfo.IProductAbstract.AbstractId
            Get
                ' "AbstractId" must match the schema property name exactly; a misspelled name here
                ' would not match any schema entry.
                Return CType(Getter("AbstractId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Writes go through Setter by name, in the same way that reads go through Getter.
                Setter("AbstractId", Value)
            End Set
        End Property

        Public Overridable Property Title() As String Implements CALNENIX.API.ProductInfo.IProductAbstract.Title
            Get
                Return CType(Getter("Title"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Title", Value)
            End Set
        End Property

        Public Overridable Property AbstractText() As String Implements CALNENIX.API.ProductInfo.IProductAbstract.AbstractText
            Get
                Return CType(Getter("AbstractText"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AbstractText", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so callers cannot change
        ''' these audit values through this class or its interface; this matches their
        ''' PublicReadable access in the schema.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductAbstract.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.ProductInfo.IProductAbstract.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductAbstract.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.ProductInfo.IProductAbstract.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is also read-only here; its value exists only through Getter.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ProductInfo.IProductAbstract.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

#End Region

#Region " Shared Methods "

        ''' <summary>
        ''' Return a collection of property descriptors for this object's business properties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The array fixes the display order that Sort applies at the end.
            Dim props() As String = {"AbstractId", _
                    "Title", _
                    "AbstractText", _
                    "AddedBy", _
                    "AddedOn", _
                    "ChangedBy", _
                    "ChangedOn", _
                    "ConcurrencyId"}

            ' A single BindableAttribute(True) filter keeps only properties marked as bindable.
            Dim attr() As Attribute = New Attribute(0) {}
            attr(0) = New BindableAttribute(True)
            ' Properties come from Global.App.TypeCache for the concrete type mapped to
            ' IProductAbstract, so they can differ from this class's own properties.
            Dim pdc As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductAbstract)), attr)
            ' Sort places the listed names first, in array order, and names in the array with no
            ' matching descriptor are skipped; any other bindable properties follow.
            Return pdc.Sort(props)
        End Function

#End Region

    End Class

End Namespace
