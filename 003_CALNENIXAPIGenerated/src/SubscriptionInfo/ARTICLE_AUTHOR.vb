' Defines the business-object layer for subscription article authors: a collection class and the
' item class it holds. The collection's InitializeClass sets its name, namespace and list and item
' types, and InitializeSchema then builds the metadata that maps each property to a
' SUB_ARTICLE_AUTHOR column, with the key, ranges, a code lookup and two aggregate links to a
' customer and an article. Item properties read and write through Getter and Setter using schema
' property names, so those strings must match the schema names exactly. The shared
' PropertyDescriptors methods give data binding a fixed property order, and the collection defers
' to whichever type is mapped to the item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo

    ''' <summary>
    ''' Collection of article-author items; the interface it implements is also the key used to
    ''' register its schema and to resolve the concrete list type.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of SubscriptionArticleAuthor objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class SubscriptionArticleAuthors
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements API.SubscriptionInfo.ISubscriptionArticleAuthors

#Region "Constructors"
        Public Sub New()
            ' Parameterless form used where no organization or parent context is supplied.
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Organization and organization-unit identifiers go straight to the base collection
            ' without being checked here.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Builds the collection as a named child of ParentObject. InitializeClass keeps this
            ' name because it only assigns a default when the name is empty.
            MyBase.New(Name, ParentObject)
        End Sub

        ' Descendent class will need to implement the deserialization constructor
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Restores the collection from serialized data by handing both arguments to the base
            ' constructor.
            MyBase.New(info, context)
        End Sub
#End Region

        ''' <summary>
        ''' Sets the identity and type information that InitializeSchema and the shared lookups
        ''' depend on, so these fields must be filled before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name passed to the two-argument constructor
            ' survives.
            If Me.Name.Length = 0 Then Me.Name = "SubscriptionArticleAuthors"
            CALNENIXNamespace = Enumerations.NamespaceEnum.SubscriptionInfo
            _ListInterface = GetType(API.SubscriptionInfo.ISubscriptionArticleAuthors)
            ' The concrete list type is taken from App's mapping for the interface rather than
            ' fixed here, so whatever class is registered for the interface is used.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.SubscriptionInfo.ISubscriptionArticleAuthor)
            ' Same lookup for items; this is the type the base collection can use when it creates
            ' members.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#Region "Collection indexing"
        ''' <summary>
        ''' Returns Nothing for an index outside the range instead of throwing. With 3 items,
        ''' indexes 0 to 2 return items, while 3 or -1 return Nothing.
        ''' </summary>
        Public ReadOnly Property Item(nIndex As Integer) As API.SubscriptionInfo.ISubscriptionArticleAuthor Implements API.SubscriptionInfo.ISubscriptionArticleAuthors.Item
            Get
                ' Both comparisons are always evaluated because And does not short-circuit; the
                ' bounds check still gives the right answer.
                If (nIndex >= 0 And nIndex < MyBase.Items.Count) Then
                    Return DirectCast(MyBase.Item(nIndex), API.SubscriptionInfo.ISubscriptionArticleAuthor)
                End If
                Return Nothing
            End Get

        End Property
#End Region

#Region "Filling"

        ''' <summary>
        ''' Loads the authors whose SubArticleAuthorId matches. That column is the schema's key, so
        ''' the filter targets a single record id.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal SubArticleAuthorId As Long)
            ' Clearing the filter first stops earlier criteria from being combined with this id.
            Filter.Reset()
            Filter.Add("SubArticleAuthorId", SubArticleAuthorId)
            ' The parameterless Fill runs with the filter that was just built.
            Fill()
        End Sub

#End Region

#Region "Collection Maintenance"

        ''' <summary>
        ''' Returns Count - 1 once the base add has finished. For example, adding to a collection of
        ''' 3 gives a Count of 4 and returns 3, the last position.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As API.SubscriptionInfo.ISubscriptionArticleAuthor) As Integer Implements API.SubscriptionInfo.ISubscriptionArticleAuthors.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As API.SubscriptionInfo.ISubscriptionArticleAuthor Implements API.SubscriptionInfo.ISubscriptionArticleAuthors.AddNew
            ' Delegates entirely to the base AddNew and exposes the result through the item
            ' interface.
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Creates an item through the base factory and marks it as new. Unlike AddNew, this method
        ''' itself makes no call to add the item to the collection.
        ''' </summary>
        Public Shadows Function CreateNew() As API.SubscriptionInfo.ISubscriptionArticleAuthor Implements API.SubscriptionInfo.ISubscriptionArticleAuthors.CreateNew
            Dim oObject As IBusinessObject

            oObject = MyBase.BaseCreateNew()
            ' Setting the flag is what marks the object as new rather than loaded.
            oObject.IsNewObjectFlag = True
            ' The IBusinessObject returned by the base is converted implicitly to the item
            ' interface on return.
            Return oObject

        End Function

        Public Overloads Sub Remove(ByVal Item As API.SubscriptionInfo.ISubscriptionArticleAuthor) Implements API.SubscriptionInfo.ISubscriptionArticleAuthors.Remove
            MyBase.Remove(Item)
        End Sub
#End Region

#Region "Factory methods"
        ''' <summary>
        ''' Always throws in this class; it is Overridable so that a derived class can supply the
        ''' real implementation. The optional customer arguments default to Nothing and 0, which
        ''' matches the schema default for AuthorSubCustomer.
        ''' </summary>
        Overridable Function CreateArticleAuthor(SubArticleId As Long, AuthorName As String, AuthorParticipationCode As String, Optional AuthorMasterCustomer As String = Nothing, Optional AuthorSubCustomer As Integer = 0) As API.SubscriptionInfo.ISubscriptionArticleAuthor Implements API.SubscriptionInfo.ISubscriptionArticleAuthors.CreateArticleAuthor
            Throw New NotImplementedException(" CreateArticleAuthor is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds the single schema for this collection: eleven value and code properties mapped to
        ''' columns, then two aggregate links. The schema is registered only at the end, once all
        ''' its properties have been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As ISchema = New Schema
            Dim oProperty As PropertyInfo

            ' Uses _ListInterface, so InitializeClass must already have run; otherwise FullName
            ' would be read from Nothing.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Subscription Article Author"
            oSchema.TableName = "SUB_ARTICLE_AUTHOR"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key: KeyPosition 1, auto-numbered and required. Like the other id columns it
            ' ranges from 0 to twelve nines, so at most 12 digits.
            oProperty = New LongValuePropertyInfo
            With DirectCast(oProperty, LongValuePropertyInfo)
                .Name = "SubArticleAuthorId"
                .ColumnName = "SUB_ARTICLE_AUTHOR_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub Article Author ID"
                .Description = "This value property displays the subscription article author's ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oProperty)

            ' Links to the parent article. It is required, and the Article aggregate below matches
            ' on it.
            oProperty = New LongValuePropertyInfo
            With DirectCast(oProperty, LongValuePropertyInfo)
                .Name = "SubArticleId"
                .ColumnName = "SUB_ARTICLE_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Article ID"
                .Description = "This value property displays the subcription article's ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oProperty)

            ' Customer id taken as upper case, left-padded with "0". Its maximum length comes from
            ' a runtime parameter rather than a fixed number. It is not required, since an author
            ' may have no customer record.
            oProperty = New StringValuePropertyInfo
            With DirectCast(oProperty, StringValuePropertyInfo)
                .Name = "AuthorMasterCustomer"
                .ColumnName = "AUTHOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Author ID"
                .Description = "This value property displays the author's customer ID."
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oProperty)

            ' Sub-customer number from 0 to 999, defaulting to 0. It pairs with
            ' AuthorMasterCustomer to identify the author's customer.
            oProperty = New IntegerValuePropertyInfo
            With DirectCast(oProperty, IntegerValuePropertyInfo)
                .Name = "AuthorSubCustomer"
                .ColumnName = "AUTHOR_SUB_CUST"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the author's subcustomer ID."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oProperty)

            ' Free-text author name, required, at most 80 characters.
            oProperty = New StringValuePropertyInfo
            With DirectCast(oProperty, StringValuePropertyInfo)
                .Name = "AuthorName"
                .ColumnName = "AUTHOR_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Author"
                .Description = "This value property displays the author's name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oProperty)

            ' Audit columns follow. AddedBy is required and upper-cased, at most 20 characters;
            ' the item class exposes these audit fields read-only.
            oProperty = New StringValuePropertyInfo
            With DirectCast(oProperty, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oProperty)

            ' Date the record was added; no range or required flag is set.
            oProperty = New DateValuePropertyInfo
            With DirectCast(oProperty, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oProperty)

            ' Unlike AddedBy, ChangedBy is not required, since a record that has never been
            ' modified has no modifier.
            oProperty = New StringValuePropertyInfo
            With DirectCast(oProperty, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oProperty)

            ' Date of the last modification, mapped to MODDATE.
            oProperty = New DateValuePropertyInfo
            With DirectCast(oProperty, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oProperty)

            ' Concurrency value stored alongside the record and exposed read-only on the item.
            oProperty = New LongValuePropertyInfo
            With DirectCast(oProperty, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oProperty)

            ' Code property whose allowed values are chosen by the Subsystem "SUB" and Type
            ' "AUTHOR_PARTICIPATION" parameters. It is stored as AppCode and is required.
            oProperty = New CodePropertyInfo
            With DirectCast(oProperty, CodePropertyInfo)
                .Name = "AuthorParticipationCode"
                .ColumnName = "AUTHOR_PARTICIPATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Participation"
                .Description = "This code property displays the Author Participation code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicAccess
                .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
                .Parameters.Add(New CodeParameter("Type", "AUTHOR_PARTICIPATION", False))
            End With
            oSchema.Add(oProperty)

            ' Aggregate link to at most one customer (MinOccurs 0, MaxOccurs 1). It matches
            ' AuthorMasterCustomer to MasterCustomerId and AuthorSubCustomer to SubCustomerId,
            ' with values flowing from parent to child.
            oProperty = New ListPropertyInfo
            With DirectCast(oProperty, ListPropertyInfo)
                .Name = "AuthorCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.AggregateProperty
                .Caption = "Author Customer"
                .Description = "This list property displays the author."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Both pairs must be present for the customer link; with only the master id,
                ' sub-customers of the same master could not be told apart.
                .Relationship.Add(New RelationshipPair("AuthorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("AuthorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.Roll
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            oSchema.Add(oProperty)

            ' Aggregate link to at most one article, joined on SubArticleId in both objects.
            oProperty = New ListPropertyInfo
            With DirectCast(oProperty, ListPropertyInfo)
                .Name = "Article"
                .Type = GetType(API.SubscriptionInfo.ISubscriptionArticle)
                .PropertyType = PropertyTypeEnum.AggregateProperty
                .Caption = "Article"
                .Description = "This list property displays the article name."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.SubscriptionInfo.ISubscriptionArticles)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SubArticleId", "SubArticleId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.Roll
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            oSchema.Add(oProperty)

            ' Registers the finished schema with the collection.
            Schemas.Add(oSchema)

        End Sub
#End Region

#Region "Shared methods"
        ''' <summary>
        ''' Shared so that binding code can ask for descriptors without an instance. It resolves the
        ''' item type through App and, if that type or an ancestor has a public static
        ''' PropertyDescriptors, returns that method's result.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oType As Type
            Dim oMI As System.Reflection.MethodInfo

            ' If we are inheriting, then get the type and
            ' check to see whether it overrides the PropertyDescriptors
            ' If not, then use the base type's

            oType = App.GetAPITypeForInterface(GetType(API.SubscriptionInfo.ISubscriptionArticleAuthor))
            ' FlattenHierarchy lets a static method declared on a base class of the mapped type be
            ' found as well.
            oMI = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If oMI Is Nothing Then
                ' Fallback when no such method exists: the plain TypeDescriptor properties of the
                ' type, in TypeDescriptor's order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            End If
            ' Invoked with no target and no arguments because the method is shared and
            ' parameterless; the Object result is converted to the return type.
            Return oMI.Invoke(Nothing, Nothing)
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Single author record. Its values live in the base object and are read and written by schema
    ''' property name.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("Subscription Article Author")>
    Public Class SubscriptionArticleAuthor
        Inherits BusinessObject
        Implements API.SubscriptionInfo.ISubscriptionArticleAuthor

#Region "Constructors"
        Public Sub New()
            ' Creates an item with no container or row.
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Same as the two-argument form with no data row, giving an item tied to its container
            ' but not loaded from a row.
            MyBase.new(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' Builds the item from a DataRow belonging to the given container.
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            ' Builds the item directly from a schema, without a container.
            MyBase.New(Schema)
        End Sub

        ' Descendent class will need to implement the deserialization constructor
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Restores the item from serialized data through the base constructor.
            MyBase.New(info, context)
        End Sub
#End Region

        ''' <summary>
        ''' Tells the base which collection class holds this item, matching the item type the
        ''' collection registers.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(SubscriptionArticleAuthors)
            End Get
        End Property

#Region "Properties"

        ''' <summary>
        ''' Each property below is Shadows Overridable and delegates to Getter or Setter by name;
        ''' renaming a schema property without changing these strings would break the lookup.
        ''' </summary>
        Overridable Shadows Property SubArticleAuthorId As Long Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.SubArticleAuthorId
            Get
                Return Getter(Of Long)("SubArticleAuthorId")
            End Get
            Set(Value As Long)
                Setter("SubArticleAuthorId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Foreign key to the article, which drives the Article aggregate.
        ''' </summary>
        Overridable Shadows Property SubArticleId As Long Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.SubArticleId
            Get
                Return Getter(Of Long)("SubArticleId")
            End Get
            Set(Value As Long)
                Setter("SubArticleId", Value)
            End Set
        End Property

        ''' <summary>
        ''' With AuthorSubCustomer, this selects the AuthorCustomer aggregate.
        ''' </summary>
        Overridable Shadows Property AuthorMasterCustomer As String Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.AuthorMasterCustomer
            Get
                Return Getter(Of String)("AuthorMasterCustomer")
            End Get
            Set(Value As String)
                Setter("AuthorMasterCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' Sub-customer part of the author's customer key; the schema limits it to 0 to 999.
        ''' </summary>
        Overridable Shadows Property AuthorSubCustomer As Integer Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.AuthorSubCustomer
            Get
                Return Getter(Of Integer)("AuthorSubCustomer")
            End Get
            Set(Value As Integer)
                Setter("AuthorSubCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' Author's display name, stored in AUTHOR_NAME.
        ''' </summary>
        Overridable Shadows Property AuthorName As String Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.AuthorName
            Get
                Return Getter(Of String)("AuthorName")
            End Get
            Set(Value As String)
                Setter("AuthorName", Value)
            End Set
        End Property

        ''' <summary>
        ''' Typed access to the participation code as an ICode object.
        ''' </summary>
        Overridable Shadows Property AuthorParticipationCode As API.Core.ICode Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.AuthorParticipationCode
            Get
                Return Getter(Of API.Core.ICode)("AuthorParticipationCode")
            End Get
            Set(Value As API.Core.ICode)
                Setter("AuthorParticipationCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String view of the same participation code, for callers that work with raw code values.
        ''' </summary>
        Shadows Property AuthorParticipationCodeString As String Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.AuthorParticipationCodeString
            Get
                ' Reads the same schema property as AuthorParticipationCode, with the extra True
                ' argument to the base Getter.
                Return Getter(Of String)("AuthorParticipationCode", True)

            End Get
            Set(Value As String)
                ' Looks up Value in the list reached from the current code object, converts the
                ' match into a code object and stores it through the typed property. It therefore
                ' depends on the current AuthorParticipationCode to reach that list.
                AuthorParticipationCode = AuthorParticipationCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency properties have no setter and are not mapped to the interface,
        ''' so callers can read them only through this class.
        ''' </summary>
        Overridable Shadows ReadOnly Property AddedBy As String
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        ''' <summary>
        ''' Date the record was added, read from ADDDATE.
        ''' </summary>
        Overridable Shadows ReadOnly Property AddedOn As DateTime
            Get
                Return Getter(Of DateTime)("AddedOn")
            End Get
        End Property

        ''' <summary>
        ''' User who last modified the record, read from MODOPER.
        ''' </summary>
        Overridable Shadows ReadOnly Property ChangedBy As String
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        ''' <summary>
        ''' Date of the last modification, read from MODDATE.
        ''' </summary>
        Overridable Shadows ReadOnly Property ChangedOn As DateTime
            Get
                Return Getter(Of DateTime)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Concurrency value read from CONCURRENCY_ID; it has no setter here.
        ''' </summary>
        Overridable Shadows ReadOnly Property ConcurrencyId As Long
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ' Note: This property is read only for a list property
        Overridable Shadows ReadOnly Property AuthorCustomer As API.CustomerInfo.ICustomer Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.AuthorCustomer
            Get
                ' Resolved through the AuthorCustomer relationship defined in the schema rather
                ' than stored as a column.
                Return Getter(Of API.CustomerInfo.ICustomer)("AuthorCustomer")
            End Get
        End Property
        ' Note: This property is read only for a list property
        Overridable Shadows ReadOnly Property Article As API.SubscriptionInfo.ISubscriptionArticle Implements API.SubscriptionInfo.ISubscriptionArticleAuthor.Article
            Get
                ' Resolved through the Article relationship on SubArticleId.
                Return Getter(Of API.SubscriptionInfo.ISubscriptionArticle)("Article")
            End Get
        End Property
#End Region

#Region "Shared methods"

        ''' <summary>
        ''' Returns the bindable properties of the type mapped to the item interface, sorted into a
        ''' fixed display order.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Names listed here come first, in this order. PropertyDescriptorCollection.Sort puts
            ' any other returned properties after them in alphabetical order.
            Dim props() As String = {"SubArticleAuthorId", "SubArticleId", "AuthorMasterCustomer", "AuthorSubCustomer", "AuthorName", "AuthorParticipationCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            ' Single-element array: a VB upper bound of 0 means one slot.
            Dim attributes(0) As Attribute
            attributes(0) = New System.ComponentModel.BindableAttribute(True)

            ' Only properties that match the Bindable(True) attribute filter are requested from
            ' App.TypeCache for the mapped type.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.SubscriptionInfo.ISubscriptionArticleAuthor)), attributes)
            Return pdc.Sort(props)
        End Function

#End Region

    End Class

End Namespace
