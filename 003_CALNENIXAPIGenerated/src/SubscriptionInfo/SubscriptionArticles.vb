' Provides a typed collection of subscription articles on top of BusinessObjectCollection, backed
' by the SUB_ARTICLE table. InitializeClass records the list and item interfaces and resolves
' their concrete types through App.GetAPITypeForInterface. InitializeSchema then uses the list
' interface's full name to build one schema that maps table columns to properties and declares a
' code property and three relationships. The typed members (Item, Fill, Add, AddNew, CreateNew,
' Remove) cast between ISubscriptionArticle and IBusinessObject and delegate to the base class.
' CreateArticle always throws, and the shared PropertyDescriptors finds the concrete item type by
' reflection.
#Region " Imports "

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.SubscriptionInfo
#End Region

Namespace SubscriptionInfo
    ''' <summary>A collection of SubscriptionArticle objects.</summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of SubscriptionArticle objects.")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class SubscriptionArticles
        Inherits BusinessObjectCollection
        Implements ISubscriptionArticles



#Region " Constructors "

        ''' <summary>The standard constructor for a collection.</summary>
        Public Sub New()

        End Sub

        ''' <summary>The standard constructor for a collection.</summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organisation and unit identifiers straight to the base constructor;
            ' nothing specific to articles is set here.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>The standard constructor for a collection.</summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Passes the collection name and owning object to the base; InitializeClass keeps a
            ' non-empty Name rather than overwriting it.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>The standard (de)serialisation constructor</summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Hands the serialization data to the base constructor; the class declares no fields
            ' of its own, so nothing else needs restoring.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets up the collection's type metadata; each type lookup below reads an interface field
        ''' assigned just before it, so the pairs must stay in this order.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name applies only when Name is empty, so a name already supplied through
            ' a constructor is kept.
            If Me.Name.Length = 0 Then Me.Name = "SubscriptionArticles"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.SubscriptionInfo

            ' Must be assigned before the next line, which resolves the concrete list type from
            ' it, and before InitializeSchema, which reads its FullName.
            MyBase._ListInterface = GetType(ISubscriptionArticles)

            ' The concrete collection type comes from the App registry rather than being
            ' hard-coded, so whatever type App maps to ISubscriptionArticles is used.
            MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)

            ' The item interface is set first so the concrete item type on the next line can be
            ' looked up from it.
            MyBase._ItemInterface = GetType(ISubscriptionArticle)
            MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)
        End Sub

#End Region

#Region "Default Item"

        ''' <summary>Accesses the object at the specified index from the collection.</summary>
        ''' <param name="nIndex">Specifies the index of the object to be returned.</param>
        ''' <value>A ISubscriptionArticle reference</value>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As ISubscriptionArticle Implements ISubscriptionArticles.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. For example, with 3
                ' items, indexes 0 to 2 return articles, while -1 or 3 return Nothing. Both sides
                ' of And are evaluated, which is harmless here because neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The cast fails with InvalidCastException if the base holds an item that does
                    ' not implement ISubscriptionArticle.
                    Return CType(MyBase.Item(nIndex), ISubscriptionArticle)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region "Fill Overloading"

        ''' <summary>Fills the Collection</summary>
        ''' <param name="SubArticleId">Identifies specific SUB_ARTICLE record to be returned</param>
        ''' <remarks> PRIMARY KEY: SUB_ARTICLE_ID </remarks>
        Public Overridable Overloads Sub Fill(ByVal SubArticleId As Long) Implements ISubscriptionArticles.Fill
            ' Clearing the filter first stops conditions from earlier fills from narrowing this
            ' lookup by key.
            Me.Filter.Reset()

            ' The key is stored as text under the property name, not the column name. For example,
            ' Fill(42) adds SubArticleId = "42".
            Me.Filter.Add("SubArticleId", CStr(SubArticleId))

            ' Hands off to the parameterless Fill overload, with the primary-key condition as the
            ' only entry left on Filter.
            Me.Fill()
        End Sub

#End Region

#Region "Add Methods"

        ''' <summary>Adds an object to the collection.</summary>
        ''' <param name="Item">The object to be added</param>
        ''' <returns>An integer indicating the index of the item in the collection.</returns>
        Public Overloads Function Add(ByVal Item As ISubscriptionArticle) As Integer Implements ISubscriptionArticles.Add
            ' The typed item is widened to IBusinessObject so the base Add receives it.
            MyBase.Add(CType(Item, IBusinessObject))

            ' The index is derived after the add as Count - 1. For example, with 2 items already
            ' present, Count becomes 3 and 2 is returned, which assumes the base appended the item
            ' at the end.
            Return (Me.Count - 1)
        End Function

        ''' <summary>Adds a new object to the collection.</summary>
        ''' <returns>An ISubscriptionArticle reference.</returns>
        Public Overloads Function AddNew() As ISubscriptionArticle Implements ISubscriptionArticles.AddNew
            ' Narrows whatever the base AddNew creates; a result that does not implement
            ' ISubscriptionArticle raises InvalidCastException.
            Return CType(MyBase.AddNew(), ISubscriptionArticle)
        End Function


        ''' <summary>Creates a new SubscriptionArticle object.</summary>
        ''' <returns>A ISubscriptionArticle reference to the newly created object.</returns>
        ''' <remarks>If an error occurs during creation, an exception will be thrown.</remarks>
        Public Overloads Function CreateNew() As ISubscriptionArticle Implements ISubscriptionArticles.CreateNew

            ' Add the object into this collection.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()

            ' Must specify that this is a New object
            obj.IsNewObjectFlag = True

            ' Unlike AddNew, this path sets IsNewObjectFlag explicitly before handing the object
            ' back.
            Return CType(obj, ISubscriptionArticle)
        End Function

#End Region

#Region "Remove"

        ''' <summary>Removes an object from the collection, and marks it for deletion.</summary>
        ''' <param name="Item">An ISubscriptionArticle reference</param>
        Public Overloads Sub Remove(ByVal Item As ISubscriptionArticle) Implements ISubscriptionArticles.Remove
            ' Deletion marking, as described in the summary, is left to the base Remove; this
            ' overload only narrows the argument type.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Custom API Methods"

        ''' <summary>Creates a new Article object.</summary>
        ''' <param name="ProductId">The product ID.</param>
        ''' <param name="IssueSeq">The issue sequence number.</param>
        ''' <param name="SupplementSeq">The supplement sequence number.</param>
        ''' <param name="Title">The article title.</param>
        ''' <param name="Description">The article description.</param>
        ''' <param name="ArticalClassCode">The Article class code.</param>
        ''' <param name="PageNumber">The page number.</param>
        ''' <returns>A CALNENIX.API.Subscription.Article object.</returns>
        ''' <remarks>If an error occurs during creation, an exception will be thrown.</remarks>
        Public Overridable Overloads Function CreateArticle(ByVal ProductId As Long, ByVal IssueSeq As Long, _
        ByVal SupplementSeq As Long, ByVal Title As String, ByVal Description As String, _
        ByVal ArticalClassCode As String, Optional ByVal PageNumber As Integer = 0) As ISubscriptionArticle Implements ISubscriptionArticles.CreateArticle

            ' Every call throws, whatever the arguments. Because the method is Overridable, a
            ' derived class can replace it.
            Throw New NotImplementedException(" CreateArticle is not implemeted in the generated layer.  Please use the base layer method.")

        End Function

#End Region

#Region " Property Definitions "

        ''' <summary>
        ''' Builds the single schema for SUB_ARTICLE: value properties first, then the article class
        ''' code, then the Authors, Issue and Product relationships. The schema is registered only
        ''' at the very end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' The Name assignment below reads _ListInterface, so InitializeClass must already have
            ' set it, or FullName would throw on Nothing.
            Dim Schema As ISchema = New Schema

            ' Set the Name of the Schema
            Schema.Name = Me._ListInterface.FullName

            ' Must always set this to the Collection Class' Name so that Filters will work off the same base table.
            Schema.ItemCaption = "Subscription Article"

            ' Set the Database Table for this collection
            ' Remember to set the PrimaryKeyPosition attribute of the property info which derives from the Keys below.
            Schema.TableName = "SUB_ARTICLE"

            ' Only the Database-defined object types should be Database Objects
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table ' Can be either Table or View

            ' One variable is reused for every value property, but each property gets a fresh
            ' instance before it is configured, so settings never carry over between properties.
            Dim propInfo As Core.PropertyInfo = Nothing
            Dim strPropertyName As String
            strPropertyName = "SubArticleId"
            ' SubArticleId is the primary key (KeyPosition 1). It is auto-numbered and required,
            ' and ranges from 0 to 999999999999, which fits easily in a Long.
            propInfo = New LongValuePropertyInfo
            With CType(propInfo, LongValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "SUB_ARTICLE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Article ID"
                .Description = "This value property displays the sub article ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "NUMERIC_ID"
            End With

            Schema.Add(propInfo)

            ' ProductId starts at 0 like the key, but unlike the key it is searchable in advanced
            ' search and is not auto-numbered.
            strPropertyName = "ProductId"
            propInfo = New LongValuePropertyInfo
            With CType(propInfo, LongValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With

            Schema.Add(propInfo)
            ' IssueSeq and SupplementSeq accept negative values down to -999999999999, unlike the
            ' two identifiers above, which start at 0.
            strPropertyName = "IssueSeq"
            propInfo = New LongValuePropertyInfo
            With CType(propInfo, LongValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "ISSUE_SEQ"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Issue Sequence"
                .Description = "This value property displays the issue sequence."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With

            Schema.Add(propInfo)
            strPropertyName = "SupplementSeq"
            propInfo = New LongValuePropertyInfo
            With CType(propInfo, LongValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "SUPPLEMENT_SEQ"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Supp Sequence"
                .Description = "This value property displays the supplement sequence."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With

            Schema.Add(propInfo)
            strPropertyName = "Title"
            ' The title is required and limited to 500 characters, twice the length allowed for
            ' Description.
            propInfo = New StringValuePropertyInfo
            With CType(propInfo, StringValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Article Title"
                .Description = "This value property displays the article title."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 500
                .AccessModifier = AccessModifiers.All
                .TypeRef = "varchar"
            End With

            Schema.Add(propInfo)
            strPropertyName = "PageNumber"
            ' PageNumber is the only Integer property and is not required. Its range is -99999 to
            ' 99999, which includes CreateArticle's default page number of 0.
            propInfo = New IntegerValuePropertyInfo
            With CType(propInfo, IntegerValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "PAGE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Page Number"
                .Description = "This value property displays the page number."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "numeric"
            End With

            Schema.Add(propInfo)
            strPropertyName = "Description"
            ' Description is optional, limited to 255 characters, and available in advanced
            ' search.
            propInfo = New StringValuePropertyInfo
            With CType(propInfo, StringValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.All
                .TypeRef = "LONG_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With

            Schema.Add(propInfo)

            ' AddedBy is required and capped at 20 characters. NoCapitalization means the user
            ' identifier is stored exactly as given.
            strPropertyName = "AddedBy"
            propInfo = New StringValuePropertyInfo
            With CType(propInfo, StringValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.NoCapitalization
                .AccessModifier = AccessModifiers.All
                .TypeRef = "USER_ID"
            End With

            Schema.Add(propInfo)
            strPropertyName = "AddedOn"
            ' AddedOn is not marked required, even though AddedBy is.
            propInfo = New DateValuePropertyInfo
            With CType(propInfo, DateValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.All
                .TypeRef = "datetime"
            End With

            Schema.Add(propInfo)
            ' ChangedBy and ChangedOn are both optional and mirror the Added pair, apart from
            ' AddedBy's required flag.
            strPropertyName = "ChangedBy"
            propInfo = New StringValuePropertyInfo
            With CType(propInfo, StringValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.NoCapitalization
                .AccessModifier = AccessModifiers.All
                .TypeRef = "USER_ID"
            End With

            Schema.Add(propInfo)
            strPropertyName = "ChangedOn"
            propInfo = New DateValuePropertyInfo
            With CType(propInfo, DateValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.All
                .TypeRef = "datetime"
            End With

            Schema.Add(propInfo)
            strPropertyName = "ConcurrencyId"
            ' ConcurrencyId is optional, non-negative, and the only property with the
            ' CONCURRENCY_ID type reference.
            propInfo = New LongValuePropertyInfo
            With CType(propInfo, LongValuePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "CONCURRENCY_ID"
            End With

            Schema.Add(propInfo)
            ' A code property gets its own variable because its value type is AppCode rather than
            ' a primitive.
            Dim objCodeInfo As CodePropertyInfo
            strPropertyName = "ArticleClassCode"
            objCodeInfo = New CodePropertyInfo
            With CType(objCodeInfo, CodePropertyInfo)
                .Name = strPropertyName
                .ColumnName = "ARTICLE_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Article Class"
                .Description = "This code property displays the Article Class code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.All
                ' The two parameters, Subsystem SUB and Type ARTICLE_CLASS, together identify
                ' which code list the ARTICLE_CLASS_CODE value is drawn from.
                .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
                .Parameters.Add(New CodeParameter("Type", "ARTICLE_CLASS", False))
            End With
            Schema.Add(objCodeInfo)
            ' List properties describe related objects rather than columns, so none of them sets a
            ' ColumnName.
            Dim objListInfo As ListPropertyInfo
            ' A reference to the collection of Authors objects
            strPropertyName = "Authors"
            objListInfo = New ListPropertyInfo
            With objListInfo
                ' The Base Schema for this Authors Collection
                .Name = strPropertyName
                ' Authors declares the collection interface as its Type, whereas Issue and Product
                ' declare an item interface there and give the collection interface only as the
                ' relationship target.
                .Type = GetType(ISubscriptionArticleAuthors)
                .PropertyType = PropertyTypeEnum.List
                ' Authors is the only list property with an empty caption.
                .Caption = ""
                .Description = "This list property displays the authors of the article."
                .IsValueType = False

                ' The Authors Relationship
                .Relationship.TargetCollectionInterface = GetType(ISubscriptionArticleAuthors)
                ' MinOccurs and MaxOccurs are both 0 here, whereas Issue and Product set MaxOccurs
                ' to 1.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Authors are matched on SubArticleId, and the key value propagates from the
                ' article to its authors.
                .Relationship.Add(New RelationshipPair("SubArticleId", "SubArticleId", True, ValuePropogationFlags.ParentToChild))
                ' Child is used only for Authors; the other two relationships are Refers.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.All
            End With
            Schema.Add(objListInfo)

            strPropertyName = "Issue"
            objListInfo = New ListPropertyInfo
            With objListInfo
                ' The Base Schema for this Issue Collection
                .Name = strPropertyName
                .Type = GetType(ISubscriptionIssue)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Issue"
                .Description = "This list property displays the issue the article appears in."
                .IsValueType = False
                ' The Issue Relationship
                .Relationship.TargetCollectionInterface = GetType(ISubscriptionIssues)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Issue is matched on a three-part key, so all three pairs are needed. For
                ' example, an article with ProductId 7, IssueSeq 3 and SupplementSeq 0 refers to
                ' the issue with those same three values.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("IssueSeq", "IssueSeq", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("SupplementSeq", "SupplementSeq", True, ValuePropogationFlags.ParentToChild))
                ' Refers marks the issue as a referenced object rather than an owned child, unlike
                ' Authors.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Refers
                .AccessModifier = AccessModifiers.All
            End With
            Schema.Add(objListInfo)

            strPropertyName = "Product"
            objListInfo = New ListPropertyInfo
            With objListInfo
                ' The Base Schema for this Product Collection
                .Name = strPropertyName
                ' Product uses interfaces from the ProductInfo namespace, so this relationship
                ' crosses namespaces.
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Product"
                .Description = "This list property displays the product."
                .IsValueType = False
                ' The Product Relationship
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Only ProductId links an article to its product, and the value propagates from
                ' the article.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Refers
                .AccessModifier = AccessModifiers.All
            End With
            Schema.Add(objListInfo)
            ' The schema is added to Schemas only after every property is in place, so nothing
            ' observes a partly built definition.
            Me.Schemas.Add(Schema)
        End Sub


        ''' <summary>Returns a collection of PropertyDescriptor objects exposed by the object.</summary>
        ''' <returns>A PropertyDescriptorCollection object.</returns>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' The concrete item type comes from the same App registry InitializeClass uses, so
            ' both agree on which type represents an article.
            Dim _type As Type = App.GetAPITypeForInterface(GetType(ISubscriptionArticle))
            ' The lookup is for a public static method, including those inherited from base types
            ' through FlattenHierarchy. If more than one public static overload has this name,
            ' GetMethod throws AmbiguousMatchException.
            Dim _method As System.Reflection.MethodInfo = _type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If _method Is Nothing Then
                ' Without a static PropertyDescriptors method, the standard TypeDescriptor
                ' reflection over the concrete type is used instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(_type)
            Else
                ' The method is static, so it is invoked with no target and no arguments. Its
                ' result must be a PropertyDescriptorCollection, or the cast fails.
                Return CType(_method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
