' Defines a collection of product SEO records and the record type it holds, both built on the
' framework's business-object base classes. The list's InitializeClass resolves concrete types for
' the list and item interfaces. InitializeSchema then describes the PRODUCT_SEO table: column
' mapping, key, required fields, defaults and a composition link to a metadata child list keyed on
' ProductId. Item properties read and write values by name through the base Getter and Setter, so
' every name string must match a schema entry. Both classes expose PropertyDescriptors for data
' binding, and the list's version forwards to the item type's shared method when one exists.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo

''' Schema for collection with interface ProductSEOList
<Serializable(), _
 System.ComponentModel.ListBindable(True), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of Product SEO objects")> _
Public Class ProductSEOList
    Inherits BusinessObjectCollection
    Implements IProductSEOList

#Region "Contructors"

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Passes the organisation and organisation-unit identifiers straight to the base collection.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a name and an owning object to the base, for a list that sits under a parent business
    ''' object.
    ''' </summary>
    Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; hands the stored state to the base so a serialized list can be
    ''' rebuilt.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced by the default, so a name set earlier is kept; Name must
        ' not be Nothing here, since reading Length on Nothing throws.
        If Name.Length = 0 Then
            Name = "ProductSEOList"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
        _ListInterface = GetType(IProductSEOList)
        _ListType = GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IProductSEO)
        _ItemType = GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region "Type Specific Properties"

    ''' <summary>
    ''' Typed indexer that hides the base one so callers get IProductSEO without a cast.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(nIndex As Integer) As IProductSEO
        Get
            ' An out-of-range index returns Nothing instead of throwing: with three items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

    Public Overridable Overloads Sub Fill(ByVal ProductId As Long)
        ' Clears any earlier filter conditions first, so the load is restricted by ProductId
        ' alone; Fill(42) runs the parameterless Fill with only ProductId = 42 in the filter.
        [Filter].Reset()
        Filter.Add("ProductId", ProductId)
        Fill()
    End Sub

#Region "Type Specific Methods"

    Public Overloads Function Add(ByVal Item As IProductSEO) As Integer Implements IProductSEOList.Add
        MyBase.Add(Item)
        ' Returns Count - 1, the last index after the add; a list holding four items before the
        ' call returns 4.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Hides the base AddNew to return the typed interface, and satisfies
    ''' IProductSEOCollection.AddNew.
    ''' </summary>
    Public Shadows Function AddNew() As IProductSEO Implements IProductSEOCollection.AddNew
       Return MyBase.AddNew()
    End Function

    Public Overloads Function CreateNew() As IProductSEO
        Dim obj As IBusinessObject
        obj = MyBase.BaseCreateNew()
        ' Sets IsNewObjectFlag on the object from BaseCreateNew before it is handed back, marking
        ' it as a new record.
        obj.IsNewObjectFlag = True
        Return obj
    End Function

    Public Overloads Sub Remove(ByVal Item As IProductSEO) Implements IProductSEOCollection.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

    ''' <summary>
    ''' Builds the single schema for PRODUCT_SEO and registers it in Schemas; each property info
    ''' pairs a property name used by ProductSEO's Getter and Setter with a table column.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim objSchema As ISchema
        objSchema = New Schema
        ' Uses _ListInterface, so InitializeClass must already have set it, or this line fails on
        ' Nothing.
        objSchema.Name = _ListInterface.FullName
        objSchema.ItemCaption = "Product SEO"
        objSchema.TableName = "PRODUCT_SEO"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim PropIdxProductId As New LongValuePropertyInfo
        With PropIdxProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = True
           
            .IsRequired = True
            
            ' ProductId is the only property given a KeyPosition, so it alone forms the key in
            ' this schema.
            .KeyPosition = 1
            .AccessModifier = AccessModifiers.Published
            ' TypeRef is the named data type for the column, here NUMERIC_ID; the string columns
            ' below use varchar.
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(PropIdxProductId)

        Dim PropIdxPageUrlMask As New StringValuePropertyInfo
        With PropIdxPageUrlMask
            .Name = "PageUrlMask"
            .ColumnName = "PAGE_URL_MASK"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Page Url Mask"
            .Description = "Page Url Mask"
            .IsValueType = True
           
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "varchar"
        End With
        objSchema.Add(PropIdxPageUrlMask)

        Dim PropIdxTitleContent As New StringValuePropertyInfo
        With PropIdxTitleContent
            .Name = "TitleContent"
            .ColumnName = "TITLE_CONTENT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Title Content"
            .Description = "Title Content"
            .IsValueType = True
           
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "varchar"
        End With
        objSchema.Add(PropIdxTitleContent)

        Dim PropIdxDescriptionContent As New StringValuePropertyInfo
        With PropIdxDescriptionContent
            .Name = "DescriptionContent"
            .ColumnName = "DESCRIPTION_CONTENT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Description Content"
            .Description = "Description Content"
            .IsValueType = True
           
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "varchar"
        End With
        objSchema.Add(PropIdxDescriptionContent)

        Dim PropIdxKeywordsContent As New StringValuePropertyInfo
        With PropIdxKeywordsContent
            .Name = "KeywordsContent"
            .ColumnName = "KEYWORDS_CONTENT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Keywords Content"
            .Description = "Keywords Content"
            .IsValueType = True
           
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "varchar"
        End With
        objSchema.Add(PropIdxKeywordsContent)

        Dim PropIdxTwitterUsername As New StringValuePropertyInfo
        With PropIdxTwitterUsername
            .Name = "TwitterUsername"
            .ColumnName = "TWITTER_USERNAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Twitter @Username"
            .Description = "Twitter @Username"
            .IsValueType = True
           
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "varchar"
        End With
        objSchema.Add(PropIdxTwitterUsername)

        Dim PropIdxAddedBy As New StringValuePropertyInfo
        With PropIdxAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
           
            .IsRequired = True
            
            ' AddedBy is required, limited to 20 characters and marked for PascalCase
            ' capitalization, with this default value.
            .DefaultValue = "user_name"
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.PascalCase
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(PropIdxAddedBy)

        Dim PropIdxAddedOn As New DateValuePropertyInfo
        With PropIdxAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
           
            .IsRequired = True
            
            ' Date.Today is evaluated once, when this schema is built, so the default holds the
            ' day InitializeSchema ran, with no time part, and not the day a record is created.
            .DefaultValue = Date.Today.Date ' take only date element from date time
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "datetime"
        End With
        objSchema.Add(PropIdxAddedOn)

        Dim PropIdxChangedBy As New StringValuePropertyInfo
        With PropIdxChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
           
            ' ChangedBy has the same length and capitalization rules as AddedBy but is not
            ' required and has no default.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.PascalCase
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(PropIdxChangedBy)

        Dim PropIdxChangedOn As New DateValuePropertyInfo
        With PropIdxChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
           
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "datetime"
        End With
        objSchema.Add(PropIdxChangedOn)

        Dim PropIdxConcurrencyId As New StringValuePropertyInfo
        With PropIdxConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
           
            .IsRequired = True
            
            ' ConcurrencyId is kept as a string of at most 9 characters and starts at "0" when not
            ' supplied.
            .DefaultValue = "0"
            .MaxLength = 9
            .AccessModifier = AccessModifiers.Published
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(PropIdxConcurrencyId)

        ' Metadata is a list property with no ColumnName; it maps to a child collection, not to a
        ' column of PRODUCT_SEO.
        Dim PropIdxMetadata As New ListPropertyInfo
        With PropIdxMetadata
            .Name = "Metadata"
            .Type = GetType(IProductSEOMetadataList)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Metadata"
            .Description = "Metadata"
            .IsValueType = False
           
            .Relationship.TargetCollectionInterface = GetType(IProductSEOMetadataList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Links the parent's ProductId to the child's ProductId and flags values to propagate
            ' from parent to child, so metadata rows follow their product's id.
            .Relationship.Add(New RelationshipPair("ProductId","ProductId",True, ValuePropogationFlags.ParentToChild))
            ' Composition marks the metadata list as owned by its ProductSEO parent.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = AccessModifiers.Published
        End With
        objSchema.Add(PropIdxMetadata)

        Schemas.Add(objSchema)

    End Sub

#Region "Shared Methods"

    ''' <summary>
    ''' Shared so that binding code can get the item columns without a list instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim typ As Type = GetAPITypeForInterface(GetType(IProductSEO))
        Dim method As System.Reflection.MethodInfo
        ' Looks for a public static PropertyDescriptors method on the concrete item type,
        ' including inherited ones through FlattenHierarchy, such as
        ' ProductSEO.PropertyDescriptors below.
        method = typ.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' With no such method, it falls back to the standard TypeDescriptor properties of the
            ' item type, unfiltered and unsorted.
            Return System.ComponentModel.TypeDescriptor.GetProperties(typ)
        Else
            ' Invokes the static method with no instance and no arguments and returns its result.
            Return method.Invoke(Nothing, Nothing)
        End If
    End Function

#End Region

End Class

''' Schema for IProductSEO
<System.Serializable(), _
 System.ComponentModel.Description("Product SEO")> _
Public Class ProductSEO
    Inherits BusinessObject
    Implements IProductSEO

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    '''	<summary>
    '''	Non-default constructor
    '''	</summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    '''	<summary>
    '''	Non-default constructor
    '''	</summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    '''	<summary>
    '''	Non-default constructor
    '''	</summary>
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

     Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Type Overrides "

        ''' <summary>
        ''' Points each item back to ProductSEOList as the collection type that holds it.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(ProductSEOList)
            End Get
        End Property
#End Region

#Region " Properties "

        '''	<summary>
        '''	Numeric identifier for this product
        '''	</summary>
        Public Overridable Property [ProductId] As Long Implements IProductSEO.ProductId
            Get
                ' Reads by property name, so the string must equal the Name given in
                ' InitializeSchema; a misspelt name would not match any schema entry.
                Return Getter("ProductId")
            End Get
            Set(Value As Long)
                ' Writes through the base Setter under the same schema name used by the getter.
                Setter("ProductId", Value)
            End Set
        End Property

    
        '''	<summary>
        '''	Custom url for this product
        '''	</summary>
        Public Overridable Property [PageUrlMask] As String Implements IProductSEO.PageUrlMask
            Get
                Return Getter("PageUrlMask")
            End Get
            Set(Value As String)
                Setter("PageUrlMask", Value)
            End Set
        End Property

    
        '''	<summary>
        '''	SEO content for Title
        '''	</summary>
        Public Overridable Property [TitleContent] As String Implements IProductSEO.TitleContent
            Get
                Return Getter("TitleContent")
            End Get
            Set(Value As String)
                Setter("TitleContent", Value)
            End Set
        End Property

    
        '''	<summary>
        '''	SEO content for Description
        '''	</summary>
        Public Overridable Property [DescriptionContent] As String Implements IProductSEO.DescriptionContent
            Get
                Return Getter("DescriptionContent")
            End Get
            Set(Value As String)
                Setter("DescriptionContent", Value)
            End Set
        End Property

    
        '''	<summary>
        '''	SEO content for Keywords
        '''	</summary>
        Public Overridable Property [KeywordsContent] As String Implements IProductSEO.KeywordsContent
            Get
                Return Getter("KeywordsContent")
            End Get
            Set(Value As String)
                Setter("KeywordsContent", Value)
            End Set
        End Property

    
        '''	<summary>
        '''	Author's Twitter @Username
        '''	</summary>
        Public Overridable Property [TwitterUsername] As String Implements IProductSEO.TwitterUsername
            Get
                Return Getter("TwitterUsername")
            End Get
            Set(Value As String)
                Setter("TwitterUsername", Value)
            End Set
        End Property

    
        '''	<summary>
        '''	The login ID of the user who created this record
        '''	</summary>
        Public Overridable ReadOnly Property [AddedBy] As String Implements IProductSEO.AddedBy
            Get
                ' The audit fields from here to ConcurrencyId have no setter, so callers can only
                ' read them; their required flags and defaults are set in the schema.
                Return Getter("AddedBy")
            End Get
        End Property

    
        '''	<summary>
        '''	The Date/Time this record was created
        '''	</summary>
        Public Overridable ReadOnly Property [AddedOn] As DateTime Implements IProductSEO.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

    
        '''	<summary>
        '''	The login ID of the most recent user to update this record
        '''	</summary>
        Public Overridable ReadOnly Property [ChangedBy] As String Implements IProductSEO.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

    
        '''	<summary>
        '''	The Date/Time of the most recent update to this record
        '''	</summary>
        Public Overridable ReadOnly Property [ChangedOn] As DateTime Implements IProductSEO.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

    
        '''	<summary>
        '''	ID that customers can use to help deal with concurrency
        '''	</summary>
        Public Overridable ReadOnly Property [ConcurrencyId] As String Implements IProductSEO.ConcurrencyId
            Get
                ' Exposed read-only, like the audit fields, so callers cannot set it through this
                ' class.
                Return Getter("ConcurrencyId")
            End Get
        End Property

    
        ''' <summary>
        ''' Returns the child metadata list held under the schema's Metadata list property; unlike
        ''' the other properties it is not Overridable.
        ''' </summary>
        Public ReadOnly Property [Metadata] As IProductSEOMetadataList Implements IProductSEO.Metadata
            Get
                Return Getter("Metadata")
            End Get
        End Property

#End Region

#Region "Shared Methods"

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Gives the column order for binding; Metadata is not named here.
        Dim propertyNames As String() = {"ProductId", "PageUrlMask", "TitleContent","DescriptionContent","KeywordsContent","TwitterUsername","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId"}
        Dim props As System.ComponentModel.PropertyDescriptorCollection
        Dim attrib(0) As System.Attribute
        attrib(0) = New System.ComponentModel.BindableAttribute(True)
        ' Keeps only properties marked Bindable(True), taken from the concrete item type through
        ' App.TypeCache.
        props = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IProductSEO)), attrib)
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection with the
        ' named properties first, in this order, and any others after them alphabetically.
        Return props.Sort(propertyNames)
    End Function

#End Region

End Class

End Namespace
