' Defines a list and an item type for SEO metadata rows stored in the PRODUCT_SEO_METADATA table,
' keyed by product id and name. The list's InitializeClass resolves the concrete list and item
' types from their interfaces through App.GetAPITypeForInterface, and InitializeSchema maps each
' property to a column, marking the two key columns and the audit and concurrency fields.
' Fill(ProductId, Name) loads the filter with both key values and then runs the base Fill. The
' item reads and writes every value through Getter and Setter, using the same property names
' declared in the schema. The audit and concurrency properties have no setter on the item.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations


Namespace ProductInfo

' **********************************************
' ProductSEOMetadataList Class (Container Class) 
' **********************************************
<Serializable(),
     ListBindable(True),
     Bindable(true),
     System.ComponentModel.Description("A collection of Product SEO Metadata objects")> _
Public Class ProductSEOMetadataList
		Inherits BusinessObjectCollection
        Implements API.ProductInfo.IProductSEOMetadataList


#Region " Constructors "

    ' Default Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ' Filter constructor
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Hands both identifiers unchanged to the base collection constructor.
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ' Custom constructor
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ' Deserialization constructor
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    'Initialize information about the collection and its members
    Protected Overrides Sub InitializeClass()

        ' A name supplied through the custom constructor is kept, and only an empty name is
        ' replaced with the default.
        If Me.Name.Length = 0 Then _
         Me.Name = "ProductSEOMetadataList"
        Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
        ' InitializeSchema reads _ListInterface.FullName, so it relies on this field already being
        ' set.
        _ListInterface = GetType(API.ProductInfo.IProductSEOMetadataList)
        ' The concrete list class is looked up from the interface rather than named here, so
        ' whichever class App maps to the interface is the one used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.ProductInfo.IProductSEOMetadata)
        ' The item type is resolved the same way, which lets the list create items without naming
        ' ProductSEOMetadata directly.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Methods "

		'Custom Item Property allows client code to use friendly Interface types
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.ProductInfo.IProductSEOMetadata Implements API.ProductInfo.IProductSEOMetadataList.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes
                ' 0 to 2 return items, while -1 or 3 return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), API.ProductInfo.IProductSEOMetadata)
                End If
                Return Nothing
            End Get
        End Property

        ' Filter for a particular product and name
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal Name As String) Implements API.ProductInfo.IProductSEOMetadataList.Fill
            ' Load the Filter with appropriate values
            Filter.Reset()
            ' Filter values are strings, so the Long id goes through CStr, e.g. 1025 becomes
            ' "1025". The keys ProductId and Name are the schema's key positions 1 and 2, so the
            ' filter covers the whole composite key.
            Filter.Add("ProductId", CStr(ProductId))
            Filter.Add("Name", Name)

            ' Fill the collection
            Fill()
        End Sub

        'Custom Add Method that exposes specific interface
        Public Function Add(ByVal Item As API.ProductInfo.IProductSEOMetadata) As Integer Implements API.ProductInfo.IProductSEOMetadataList.Add
            MyBase.Add(Item)
            ' Returns Count after the add minus one, which is the last position. A list holding 4
            ' items before the call returns 4.
            Return Count - 1
        End Function

        'Add a new object
        Public Function AddNew() As API.ProductInfo.IProductSEOMetadata Implements API.ProductInfo.IProductSEOMetadataList.AddNew
            ' Goes through BindingList(Of IBusinessObject).AddNew, which both creates the item and
            ' appends it to this list, then casts the result to the specific interface.
            Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), API.ProductInfo.IProductSEOMetadata)
        End Function

        'Create a new Object
        Public Function CreateNew() As API.ProductInfo.IProductSEOMetadata Implements API.ProductInfo.IProductSEOMetadataList.CreateNew
            ' Unlike AddNew, this path does not call BindingList.AddNew, and the new item is
            ' flagged before it is returned to the caller.
            Dim item As IBusinessObject = MyBase.BaseCreateNew()
            item.IsNewObjectFlag = True
            Return DirectCast(item, API.ProductInfo.IProductSEOMetadata)
        End Function


        'Custom Remove Method that exposes specific interface
        Public Overloads Sub Remove(ByVal Item As API.ProductInfo.IProductSEOMetadata) Implements API.ProductInfo.IProductSEOMetadataList.Remove
            ' Accepts only the specific interface type, then removes through the base collection.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

    ' Description of Collection and Item Objects
    Protected Overrides Sub InitializeSchema()

        Dim oSchema As ISchema = New Schema
        ' The schema is named after the list interface's full name rather than the concrete class.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Product SEO Metadata"
        oSchema.TableName = "PRODUCT_SEO_METADATA"
        ' Marks the schema's source as a table, matching TableName above.
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
		' Property Definitions

        oSchema.Add(New LongValuePropertyInfo With _
            {.Name = "ProductId", _
             .ColumnName = "PRODUCT_ID", _
             .Type = GetType(Long), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Product Id", _
             .Description = "Product Id", _
             .IsValueType = True, _
             .IsRequired = True, _
             .KeyPosition = 1, _
             .AccessModifier = AccessModifiers.Public,
             .TypeRef = "NUMERIC_ID"})

        ' Name is key position 2 after ProductId, which is position 1, and is limited to 120
        ' characters.
        oSchema.Add(New StringValuePropertyInfo With _
            {.Name = "Name", _
             .ColumnName = "NAME", _
             .Type = GetType(String), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Name", _
             .Description = "Name", _
             .IsValueType = True, _
             .IsRequired = True, _
             .KeyPosition = 2, _
             .MaxLength = 120, _
             .AccessModifier = AccessModifiers.Public,
             .TypeRef = "varchar"})

        ' Content is required but has no MaxLength, unlike the other string fields.
        oSchema.Add(New StringValuePropertyInfo With _
            {.Name = "Content", _
             .ColumnName = "CONTENT", _
             .Type = GetType(String), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Content", _
             .Description = "Content", _
             .IsValueType = True, _
             .IsRequired = True, _
             .AccessModifier = AccessModifiers.Public,
             .TypeRef = "varchar"})

		'******************************************************************************
		' System Fields
		'******************************************************************************

        oSchema.Add(New StringValuePropertyInfo With _
            {.Name = "AddedBy", _
             .ColumnName = "ADDOPER", _
             .Type = GetType(String), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Added By", _
             .Description = "Added By", _
             .IsValueType = True, _
             .IsRequired = True, _
             .DefaultValue = "user_name", _
             .MaxLength = 20, _
             .Capitalization = CapitalizationRuleEnum.ToUpper, _
             .AccessModifier = AccessModifiers.Public, _
             .TypeRef = "USER_ID"})

        ' The default is DateTime.Today, evaluated when this schema is built rather than when each
        ' item is created.
        oSchema.Add(New DateValuePropertyInfo With _
            {.Name = "AddedOn", _
             .ColumnName = "ADDDATE", _
             .Type = GetType(Date), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Added On", _
             .Description = "Added On", _
             .IsValueType = True, _
             .IsRequired = True, _
             .DefaultValue = System.DateTime.Today.Date, _
             .AccessModifier = AccessModifiers.Public, _
             .TypeRef = "datetime"})

        ' ChangedBy is not required and has no default. Like AddedBy, it is capped at 20
        ' characters and upper-cased.
        oSchema.Add(New StringValuePropertyInfo With _
            {.Name = "ChangedBy", _
             .ColumnName = "MODOPER", _
             .Type = GetType(String), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Changed By", _
             .Description = "Changed By", _
             .IsValueType = True, _
             .MaxLength = 20, _
             .Capitalization = CapitalizationRuleEnum.ToUpper, _
             .AccessModifier = AccessModifiers.Public, _
             .TypeRef = "USER_ID"})

        ' GetType(DateTime) is the same type as GetType(Date) used for AddedOn. This field has no
        ' default and is not required.
        oSchema.Add(New DateValuePropertyInfo With _
            {.Name = "ChangedOn", _
             .ColumnName = "MODDATE", _
             .Type = GetType(DateTime), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Changed On", _
             .Description = "Changed On", _
             .IsValueType = True, _
             .AccessModifier = AccessModifiers.Public, _
             .TypeRef = "datetime"})

        ' The concurrency value is kept as a string of at most 9 characters and starts at "0".
        oSchema.Add(New StringValuePropertyInfo With _
            {.Name = "ConcurrencyId", _
             .ColumnName = "CONCURRENCY_ID", _
             .Type = GetType(String), _
             .PropertyType = PropertyTypeEnum.DataProperty, _
             .Caption = "Concurrency Id", _
             .Description = "Concurrency Id", _
             .IsValueType = True, _
             .IsRequired = True, _
             .DefaultValue = "0", _
             .MaxLength = 9, _
             .AccessModifier = AccessModifiers.Public, _
             .TypeRef = "CONCURRENCY_ID"})

        ' The schema only takes effect once it is added to the Schemas collection.
        Schemas.Add(oSchema)
		
    End Sub

#End Region

#Region " Public Properties / Methods "

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Resolves the concrete item type so that the descriptors come from that class rather than
        ' from this list.
        Dim type As Type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductSEOMetadata))
        ' The flags find a public static PropertyDescriptors method, including one inherited
        ' through the class hierarchy.
        Dim method As MethodInfo = type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If Not method Is Nothing Then
            ' Invokes the static method with no target and no arguments. For ProductSEOMetadata
            ' this yields its sorted, bindable set of descriptors.
            Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        Else
            ' If the item type has no such method, this falls back to every property the
            ' TypeDescriptor reports, unsorted and unfiltered.
            Return System.ComponentModel.TypeDescriptor.GetProperties(type)
        End If
    End Function

#End Region

End Class

' **************************************
' ProductSEOMetadata Class (Object Type) 
' **************************************
<Serializable(), _
Global.System.ComponentModel.Description("Product SEO Metadata")> _
Public Class ProductSEOMetadata
    Inherits BusinessObject
    Implements API.ProductInfo.IProductSEOMetadata

#Region " Base Method Overloads "

    'Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    'ADO.NET Constructor
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing as the row builds an item attached to the container but without row
        ' data.
        MyBase.New(Container, Nothing)
    End Sub

    'Datarow Constructor
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    'Schema Object Constructor
    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub

    'Deserialization constructor
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ' Expose ContainerType
    Public Overrides ReadOnly Property ContainerType As [Type]
        Get
            ' Points back to the list class, so an item can name the collection type it belongs
            ' to.
            Return GetType(ProductSEOMetadataList)
        End Get
    End Property

#End Region

#Region " Public Properties/Methods "

    ' Expose Properties
    Public Overridable Property ProductId As Long Implements API.ProductInfo.IProductSEOMetadata.ProductId
        Get
            ' If Getter returns Nothing, CType yields 0 here. The Date properties below would get
            ' Date.MinValue in the same case.
            Return CType(Getter("ProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            ' The string key must match the schema name "ProductId" exactly for the value to reach
            ' the PRODUCT_ID column.
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable Property Name As String Implements API.ProductInfo.IProductSEOMetadata.Name
        Get
            Return CType(Getter("Name"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Name", Value)
        End Set
    End Property

    Public Overridable Property Content As String Implements API.ProductInfo.IProductSEOMetadata.Content
        Get
            Return CType(Getter("Content"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Content", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields below expose only getters, so client code cannot set them through this
    ''' class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements API.ProductInfo.IProductSEOMetadata.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements API.ProductInfo.IProductSEOMetadata.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements API.ProductInfo.IProductSEOMetadata.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements API.ProductInfo.IProductSEOMetadata.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' There is no setter for the concurrency value, so it is only read through the interface.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As String Implements API.ProductInfo.IProductSEOMetadata.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), String)
        End Get
    End Property

    'Public Shared Method to expose type descriptors of interface properties
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB array bounds are inclusive, so (7) gives the 8 slots needed for the 8 properties
        ' listed below.
        Dim sortProperties(7) As String

        Dim attributes(0) As Attribute
        sortProperties(0) = "ProductId"
        sortProperties(1) = "Name"
        sortProperties(2) = "Content"
        sortProperties(3) = "AddedBy"
        sortProperties(4) = "AddedOn"
        sortProperties(5) = "ChangedBy"
        sortProperties(6) = "ChangedOn"
        sortProperties(7) = "ConcurrencyId"
        ' This single attribute is passed as the filter, limiting the result to properties marked
        ' Bindable(True).
        attributes(0) = New BindableAttribute(True)

        Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductSEOMetadata)), attributes)
        ' Sort places the named properties first, in the order listed, and orders any remaining
        ' descriptors alphabetically after them.
        Return props.Sort(sortProperties)
    End Function

#End Region

End Class

End Namespace
