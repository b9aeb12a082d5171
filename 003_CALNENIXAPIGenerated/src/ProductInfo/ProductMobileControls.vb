' Holds a typed list of product mobile control records for one product and describes the
' PRODUCT_MOBILE_CONTROL table they map to. InitializeClass names the collection and resolves the
' list and item interfaces to the concrete types the application registers for them. The typed
' Item, Add, AddNew, CreateNew and Remove members cast between the interfaces and IBusinessObject
' and pass each call to the BusinessObjectCollection base. Fill(ProductId) rewrites the shared
' Filter and then runs the base Fill. InitializeSchema builds the column and relationship
' metadata, and the shared PropertyDescriptors supplies the item type's property descriptors for
' data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ProductInfo
''' <summary>
''' A collection of Product Mobile Control objects
''' </summary>
<Serializable(),
ListBindable(True),
Bindable(True),
Description("A collection of Product Mobile Control objects")>
Public Class ProductMobileControls

    Inherits BusinessObjectCollection
    Implements API.ProductInfo.IProductMobileControls

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation unit identifiers straight to the base collection;
    ''' this class stores nothing of its own.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection is created as a named child of a parent business object; both
    ''' values go to the base unchanged.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; it hands the serialized state to the base so a collection
    ''' marked Serializable can be rebuilt.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Initialization"

    Protected Overrides Sub InitializeClass()
        ' A default name is assigned only when Name is still empty, so a name supplied through the
        ' (Name, ParentObject) constructor is kept.
        If Name.Length = 0 Then
            Name = "ProductMobileControls"
        End If

        ' Each interface field must be set before its matching GetAPITypeForInterface call reads
        ' it. InitializeSchema later reads _ListInterface.FullName, so it relies on this method
        ' having already run.
        CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ProductInfo
        _ListInterface = GetType(API.ProductInfo.IProductMobileControls)
        ' The concrete list and item types come from the application's interface-to-type mapping,
        ' so they may be any registered implementation rather than this class.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.ProductInfo.IProductMobileControl)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub
#End Region
    ''' <summary>
    ''' Default indexer for the Product Mobile Control collection
    ''' </summary>
    <Description("Default indexer for the Product Mobile Control collection")>
    Default Public ReadOnly Property Item(nIndex As Integer) As API.ProductInfo.IProductMobileControl _
                            Implements API.ProductInfo.IProductMobileControls.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing. With three items, index 2
            ' returns the last item, while 3 or -1 returns Nothing. Callers must therefore check
            ' for Nothing. VB's And evaluates both comparisons, which does no harm here.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), API.ProductInfo.IProductMobileControl)
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Fills the collection based on the filter values assigned.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ProductId As Long) _
                            Implements API.ProductInfo.IProductMobileControls.Fill

        ' Reset clears any earlier criteria, so the fill is restricted by ProductId alone. Without
        ' it, conditions from a previous Fill would be combined with the new one.
        Filter.Reset()
        ' The Long is passed as text, so ProductId 42 is stored in the filter as "42".
        Filter.Add("ProductId", CStr(ProductId))
        ' The parameterless base Fill reads the Filter set up above to load the items.
        Fill()

    End Sub
    ''' <summary>
    ''' Add an existing Product Mobile Control object to this collection
    ''' </summary>
    ''' <param name="Item">The Product Mobile Control object to be added.</param>
    ''' <returns>Count -1</returns>
    Public Function Add(Item As API.ProductInfo.IProductMobileControl) As Integer Implements API.ProductInfo.IProductMobileControls.Add
        ' Add casts the item to IBusinessObject, and CType throws InvalidCastException if the
        ' object does not implement it.
        MyBase.Add(CType(Item, IBusinessObject))
        ' The returned index assumes the item was appended at the end. For example, adding to a
        ' collection of two items gives Count 3 and returns 2.
        Return Count - 1
    End Function
    ''' <summary>
    ''' Creates a New Product Mobile Control object as a member of this collection.
    ''' </summary>
    ''' <returns>A new Product Mobile Control object.</returns>
    Public Function AddNew() As API.ProductInfo.IProductMobileControl Implements API.ProductInfo.IProductMobileControls.AddNew
        ' The base AddNew creates the item and adds it; this method only narrows the result to the
        ' item interface.
        Return CType(MyBase.AddNew, API.ProductInfo.IProductMobileControl)
    End Function
    ''' <summary>
    ''' Creates a New Product Mobile Control object as a member of this collection.
    ''' </summary>
    Public Overloads Function CreateNew() As API.ProductInfo.IProductMobileControl Implements API.ProductInfo.IProductMobileControls.CreateNew
        ' BaseCreateNew builds the object, and IsNewObjectFlag is then set explicitly so the
        ' object is treated as a new, unsaved record.
        Dim NewItem As IBusinessObject = BaseCreateNew()
        NewItem.IsNewObjectFlag = True
        Return CType(NewItem, API.ProductInfo.IProductMobileControl)
    End Function
    ''' <summary>
    ''' Remove a Product Mobile Control object from the collection.
    ''' </summary>
    ''' <param name="Item">The Product Mobile Control object to be removed.</param>
    Public Overloads Sub Remove(Item As API.ProductInfo.IProductMobileControl) Implements API.ProductInfo.IProductMobileControls.Remove
        ' The cast to IBusinessObject throws InvalidCastException if the item does not implement
        ' it.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#Region "Schemas"

    ''' <summary>
    ''' Initialize a business object schema based on the this object
    ''' </summary>
    ''' <remarks>Used to define the object at design time.  Loads the schema collection with the
    '''	defined classes.</remarks>
    Protected Overrides Sub InitializeSchema()

        ' The schema is keyed by the list interface's full name and describes a database table
        ' rather than a view or other object type.
        Dim oSchema As Core.ISchema
        oSchema = New Core.Schema()
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Product Mobile Control"
        oSchema.TableName = "PRODUCT_MOBILE_CONTROL"
        oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        ' Add the Property Information objects to the schema
        With oSchema
            ' ProductId is the only property with a KeyPosition, and it is required. Values are
            ' limited to ±999,999,999,999 (twelve digits).
            .Add(New Core.LongValuePropertyInfo With {
                 .Name = "ProductId",
                 .ColumnName = "PRODUCT_ID",
                 .Type = GetType(System.Int64),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Product Id",
                 .Description = "Product Id",
                 .IsValueType = True,
                 .IsRequired = True,
                 .KeyPosition = 1,
                 .MinValue = -999999999999,
                 .MaxValue = 999999999999,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "NUMERIC_ID"
                }
            )
            ' MobileBeginDate is required, but MobileEndDate below is not, so a control may have
            ' no end date.
            .Add(New Core.DateValuePropertyInfo With {
                 .Name = "MobileBeginDate",
                 .ColumnName = "MOBILE_BEGIN_DATE",
                 .Type = GetType(System.DateTime),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Begin Date",
                 .Description = "Mobile Begin Date",
                 .IsValueType = True,
                 .IsRequired = True,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "datetime"
                }
            )
            .Add(New Core.DateValuePropertyInfo With {
                 .Name = "MobileEndDate",
                 .ColumnName = "MOBILE_END_DATE",
                 .Type = GetType(System.DateTime),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "End Date",
                 .Description = "Mobile End Date",
                 .IsValueType = True,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "datetime"
                }
            )
            ' Neither text column sets MaxLength, unlike the URL and flag columns, so no length
            ' limit is declared for them here.
            .Add(New Core.StringValuePropertyInfo With {
                 .Name = "MobileLongText",
                 .ColumnName = "MOBILE_LONG_TEXT",
                 .Type = GetType(System.String),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Long Description",
                 .Description = "Mobile Long Text",
                 .IsValueType = True,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "varchar"
                }
            )
            .Add(New Core.StringValuePropertyInfo With {
                 .Name = "MobileShortText",
                 .ColumnName = "MOBILE_SHORT_TEXT",
                 .Type = GetType(System.String),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Short Description",
                 .Description = "Mobile Short Text",
                 .IsValueType = True,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "varchar"
                }
            )
            ' ProductUrl is limited to 150 characters.
            .Add(New Core.StringValuePropertyInfo With {
                 .Name = "ProductUrl",
                 .ColumnName = "PRODUCT_URL",
                 .Type = GetType(System.String),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Product Url",
                 .Description = "Product Url",
                 .IsValueType = True,
                 .MaxLength = 150,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "URL"
                }
            )
            ' ActiveFlag holds a single character.
            .Add(New Core.StringValuePropertyInfo With {
                 .Name = "ActiveFlag",
                 .ColumnName = "ACTIVE_FLAG",
                 .Type = GetType(System.String),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Active",
                 .Description = "Active",
                 .IsValueType = True,
                 .MaxLength = 1,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "varchar"
                }
            )
            ' AddedBy is required, limited to 20 characters and marked for all capitals. ChangedBy
            ' below has the same length and casing rule but is optional.
            .Add(New Core.StringValuePropertyInfo With {
                 .Name = "AddedBy",
                 .ColumnName = "ADDOPER",
                 .Type = GetType(System.String),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Added By",
                 .Description = "Added By",
                 .IsValueType = True,
                 .IsRequired = True,
                 .MaxLength = 20,
                 .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "USER_ID"
                }
            )
            ' The default date is computed when InitializeSchema runs. It is therefore the date on
            ' which this schema was built, not the date a record is added.
            .Add(New Core.DateValuePropertyInfo With {
                 .Name = "AddedOn",
                 .ColumnName = "ADDDATE",
                 .Type = GetType(System.DateTime),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Added On",
                 .Description = "Added On",
                 .IsValueType = True,
                 .IsRequired = True,
                 .DefaultValue = System.DateTime.Today.Date,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "datetime"
                }
            )
            ' ChangedBy and ChangedOn are optional, because a record that has never been modified
            ' has no values for them.
            .Add(New Core.StringValuePropertyInfo With {
                 .Name = "ChangedBy",
                 .ColumnName = "MODOPER",
                 .Type = GetType(System.String),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Changed By",
                 .Description = "Changed By",
                 .IsValueType = True,
                 .MaxLength = 20,
                 .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "USER_ID"
                }
            )
            .Add(New Core.DateValuePropertyInfo With {
                 .Name = "ChangedOn",
                 .ColumnName = "MODDATE",
                 .Type = GetType(System.DateTime),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Changed On",
                 .Description = "Changed On",
                 .IsValueType = True,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "datetime"
                }
            )
            ' ConcurrencyId is required and uses the same twelve-digit range as ProductId.
            .Add(New Core.LongValuePropertyInfo With {
                 .Name = "ConcurrencyId",
                 .ColumnName = "CONCURRENCY_ID",
                 .Type = GetType(System.Int64),
                 .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                 .Caption = "Concurrency Id",
                 .Description = "Concurrency Id",
                 .IsValueType = True,
                 .IsRequired = True,
                 .MinValue = -999999999999,
                 .MaxValue = 999999999999,
                 .AccessModifier = Enumerations.AccessModifiers.ReadWrite,
                 .TypeRef = "CONCURRENCY_ID"
                }
            )

            ' The list properties below set no ColumnName, so they describe related objects rather
            ' than columns of this table.
            Dim oMobileImage As New Core.ListPropertyInfo With {
                 .Name = "MobileImage",
                 .Type = GetType(API.ProductInfo.IProductMobileImage),
                 .PropertyType = Enumerations.PropertyTypeEnum.ListProperty,
                 .Caption = "Mobile Images",
                 .Description = "",
                 .IsValueType = False
                }
            ' Each product mobile control links to its images through ProductId, so the images are
            ' matched on the same ProductId. ParentToChild means the value flows from this record
            ' into its images.
            With oMobileImage.Relationship
                .TargetCollectionInterface = GetType(API.ProductInfo.IProductMobileImages)
                .MinOccurs = 0
                .MaxOccurs = 0
                .Add(New Core.RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
            End With
            oMobileImage.AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .Add(oMobileImage)

            ' Product is the reverse link. Many controls share one product, at most one product is
            ' related (MaxOccurs 1), and the link is made through ProductId.
            Dim oProduct As New Core.ListPropertyInfo With {
                    .Name = "Product",
                    .Type = GetType(API.ProductInfo.IProduct),
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty,
                    .Caption = "Product",
                    .Description = "",
                    .IsValueType = False
                }
            With oProduct.Relationship
                .TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
                .MinOccurs = 0
                .MaxOccurs = 1
                .Add(New Core.RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .RelationshipType = Enumerations.RelationshipTypeEnum.ManyToOne
            End With
            oProduct.AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .Add(oProduct)

            ' The four image-size properties are integer data properties with no ColumnName, so
            ' they are not mapped to columns of PRODUCT_MOBILE_CONTROL.
            .Add(New Core.IntegerValuePropertyInfo With {
                            .Name = "SmallImageHeight",
                            .Type = GetType(Integer),
                            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                            .Caption = "Small Image Height",
                            .Description = "",
                            .IsValueType = True,
                            .AccessModifier = Enumerations.AccessModifiers.ReadWrite}
            )
            .Add(New Core.IntegerValuePropertyInfo With {
                                       .Name = "SmallImageWidth",
                                       .Type = GetType(Integer),
                                       .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                                       .Caption = "Small Image Width",
                                       .Description = "",
                                       .IsValueType = True,
                                       .AccessModifier = Enumerations.AccessModifiers.ReadWrite}
           )
            .Add(New Core.IntegerValuePropertyInfo With {
                            .Name = "LargeImageHeight",
                            .Type = GetType(Integer),
                            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                            .Caption = "Large Image Height",
                            .Description = "",
                            .IsValueType = True,
                            .AccessModifier = Enumerations.AccessModifiers.ReadWrite}
            )
            .Add(New Core.IntegerValuePropertyInfo With {
                                       .Name = "LargeImageWidth",
                                       .Type = GetType(Integer),
                                       .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                                       .Caption = "Large Image Width",
                                       .Description = "",
                                       .IsValueType = True,
                                       .AccessModifier = Enumerations.AccessModifiers.ReadWrite}
           )
        End With
        ' The schema is used only after it is added to Schemas, and the properties must already be
        ' added to it by this point.
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Builds and retrieves a set of property descriptor objects describing the interface of this object.
    ''' </summary>
    ''' <remarks>Called by the collection PropertyDescriptors method to build a collection of property
    '''	descriptors representing this object.  The property descriptors present a dynamic type 
    '''	descriptor to the .Net framework at runtime.  
    '''	</remarks>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        ' The item interface is resolved to its registered concrete type, so the descriptors come
        ' from whatever item class the application uses.
        Dim oType As System.Type = Global.App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductMobileControl))
        ' FlattenHierarchy lets the search find a public static PropertyDescriptors method that is
        ' declared on a base class of the item type.
        Dim method As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors",
                System.Reflection.BindingFlags.FlattenHierarchy Or
                System.Reflection.BindingFlags.Static Or
                System.Reflection.BindingFlags.Public)
        ' If the item type has no such method, reflection over its own properties supplies the
        ' descriptors instead.
        If method Is Nothing Then
            Return TypeDescriptor.GetProperties(oType)
        Else
            ' Invoke is given no target because the method is static, and no arguments because it
            ' takes none. The result is cast back to PropertyDescriptorCollection.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class
End Namespace
