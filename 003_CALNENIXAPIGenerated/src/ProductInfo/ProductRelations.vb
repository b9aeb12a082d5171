' Holds a list of product relation business objects and describes, through a schema, how each
' relation maps onto the PRODUCT_RELATION table and links to other collections. InitializeClass
' resolves the concrete list and item types from their interfaces through the application's
' interface-to-type lookup. InitializeSchema builds the schema from the list interface's full
' name, so it depends on InitializeClass having set _ListInterface first. The keyed Fill overload
' loads rows by the four key columns, and the typed Add, AddNew, CreateNew, Remove and Item
' members wrap the untyped base collection with IProductRelation casts. PropertyDescriptors hands
' binding metadata over to the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace ProductInfo

    ''' <summary>
    ''' These attributes mark the collection as serializable and expose it to designer data binding
    ''' as a bindable list, which is why PropertyDescriptors below supplies item-level property
    ''' metadata.
    ''' </summary>
    <System.Serializable()> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of ProductRelation objects.")> _
    <System.ComponentModel.ListBindable(True)> _
    Public Class ProductRelations
        Inherits BusinessObjectCollection
        Implements IProductRelations

#Region "New Operators"

        ''' <summary>
        ''' The parameterless constructor leaves every setting to the base collection, including the
        ''' Name that InitializeClass defaults when it is empty.
        ''' </summary>
        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organisation and organisational unit; the two ids are only
        ''' forwarded to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Create a ProductRelations collection within the specified parent object.
        ''' </summary>
        ''' <param name="Name">The Name of the ProductRelations Collection.  Since this collection is unique to the parent object, this can be any text.</param>
        ''' <param name="ParentObject">The parent object who will host this collection.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' A Name given here survives InitializeClass, because that method only fills in
            ' "ProductRelations" when the name is empty.
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This has the shape of the serialization constructor and only forwards the stored data
        ''' and context to the base, so any state restored must come from the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region


#Region "Class Initialization"
        ''' <summary>
        ''' Initializes the class information.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced, so a caller-supplied name, such as the one from the
            ' parent-object constructor, is kept.
            If Me.Name.Length = 0 Then Me.Name = "ProductRelations"

            ' Init Class Vars
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo

            ' The list interface set here is used again by InitializeSchema as the schema name, so
            ' the order of these two initialisers matters.
            Me._ListInterface = GetType(CALNENIX.API.ProductInfo.IProductRelations)

            ' The concrete list type is looked up from the interface at run time rather than named
            ' directly, so the type actually used depends on what the application maps
            ' IProductRelations to.
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)

            Me._ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductRelation)

            ' Same lookup for the item type; PropertyDescriptors repeats this mapping for
            ' IProductRelation to find its metadata.
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub
#End Region

#Region "Functional Methods"

        ''' <summary>
        ''' This indexer exposes the entities within the collection.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IProductRelation Implements CALNENIX.API.ProductInfo.IProductRelations.Item
            Get
                ' Any index outside 0 to Count - 1, including a negative one or one on an empty
                ' list, yields Nothing instead of raising, so callers must check the result; with
                ' three items, index 3 returns Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast to IProductRelation; an element of another type would
                    ' make this cast throw.
                    Return CType(MyBase.Item(nIndex), IProductRelation)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region


#Region "Collection Management"

#Region "Fill"

        ''' <summary>
        ''' Loads the relations matching one full key: ProductId, RelatedProductId, RelationTypeCode
        ''' and StartDate, the same four properties given key positions 1 to 4 in the schema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long, _
                                              ByVal RelatedProductId As Long, _
                                              ByVal RelationTypeCode As String, _
                                              ByVal StartDate As DateTime)

            ' Clearing the filter first means criteria left over from an earlier fill cannot
            ' narrow this query.
            Me.Filter.Reset()

            ' Filter values are strings, so numeric ids are converted; for example ProductId 42
            ' becomes "42".
            Me.Filter.Add("ProductId", CStr(ProductId))

            Me.Filter.Add("RelatedProductId", CStr(RelatedProductId))

            ' The relation type code is passed as it is, so a Nothing or empty code goes into the
            ' filter unchanged.
            Me.Filter.Add("RelationTypeCode", RelationTypeCode)

            ' CStr formats the date with the current culture's settings, so the text depends on
            ' the running culture.
            Me.Filter.Add("StartDate", CStr(StartDate))

            ' The parameterless base Fill runs with the four criteria just placed in the filter.
            Me.Fill()

        End Sub
#End Region

#Region "Add"

        ''' <summary>
        ''' Adds an <see cref="IProductRelation">ProductRelation</see> object to this collection.
        ''' </summary>
        ''' <param name="Item">The <see cref="IProductRelation">ProductRelation</see> object to add.</param>
        ''' <returns>The index of the newly added entity.</returns>
        Public Overloads Function Add(ByVal Item As IProductRelation) As Integer
            ' The typed item is cast to the core business object interface so the untyped base Add
            ' can store it.
            MyBase.Add(CType(Item, Core.IBusinessObject))
            ' The returned index is the last position after the add, for example 4 when the list
            ' grows from four to five items; it points at the new item only while the base Add
            ' appends at the end.
            Return Me.Count - 1
        End Function

#End Region

#Region "AddNew"

        ''' <summary>
        ''' This method adds a new <see cref="IProductRelation">ProductRelation</see> object to the collection.
        ''' </summary>
        ''' <returns>The newly created <see cref="IProductRelation">ProductRelation</see> object.</returns>
        Public Overloads Function AddNew() As IProductRelation

            ' The object comes from the base AddNew and is then cast to the item interface, so its
            ' creation and placement follow the base implementation.
            Return CType(MyBase.AddNew, IProductRelation)

        End Function

#End Region

#Region "CreateNew"

        ''' <summary>
        ''' This method creates a new <see cref="IProductRelation">ProductRelation</see> object.
        ''' </summary>
        ''' <returns>The newly created <see cref="IProductRelation">ProductRelation</see> object.</returns>
        Public Overloads Function CreateNew() As IProductRelation Implements IProductRelations.CreateNew
            ' CreateNew builds the object through BaseCreateNew instead of going through AddNew.
            Dim obj As Core.IBusinessObject
            obj = MyBase.BaseCreateNew()
            ' The object is flagged as new so later processing can tell it apart from a row that
            ' was loaded.
            obj.IsNewObjectFlag = True
            Return CType(obj, IProductRelation)
        End Function
#End Region

#Region "Remove"

        Public Overloads Sub Remove(ByVal Item As IProductRelation)
            ' Removal is passed to the base by reference to the core interface; the typed overload
            ' only adds the cast.
            MyBase.Remove(CType(Item, Core.IBusinessObject))
        End Sub


#End Region

#End Region

#Region "Schema Functions"

        ''' <summary>
        ''' Initialize the schema for this object.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As Core.ISchema


            ' A fresh schema is built on each call and registered at the end through Schemas.Add.
            oSchema = New Core.Schema
            ' The schema is named by the list interface's full name, which requires
            ' InitializeClass to have set _ListInterface; if it were still Nothing this line would
            ' throw.
            oSchema.Name = Me._ListInterface.FullName

            oSchema.ItemCaption = "Product Relation"
            oSchema.TableName = "PRODUCT_RELATION"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            '*** 
            '** add property infos for each 
            '*** 
            '   properties
            '*** 
            Dim oVal1 As Core.StringValuePropertyInfo
            ' Several of these locals are reused for more than one property below; each reuse
            ' assigns a new instance before its With block, so no settings carry over between
            ' properties.
            Dim oVal2 As Core.DateValuePropertyInfo
            Dim oVal3 As Core.StringValuePropertyInfo
            Dim oVal4 As Core.DateValuePropertyInfo
            Dim oVal5 As Core.LongValuePropertyInfo
            Dim oVal7 As Core.BooleanValuePropertyInfo
            Dim oVal8 As Core.BooleanValuePropertyInfo
            Dim oVal9 As Core.BooleanValuePropertyInfo
            Dim oVal10 As Core.BooleanValuePropertyInfo
            Dim oVal11 As Core.BooleanValuePropertyInfo
            Dim oVal12 As Core.BooleanValuePropertyInfo
            Dim oVal13 As Core.BooleanValuePropertyInfo

            Dim oList1 As Core.ListPropertyInfo
            Dim oList2 As Core.StringValuePropertyInfo
            Dim oList3 As Core.ListPropertyInfo


            '*** 
            '** range (properties) of the collection 
            '*** 
            oVal5 = New Core.LongValuePropertyInfo
            ' ProductId is key position 1, is required and accepts 0 through 999999999999, the
            ' twelve-digit bound shared by all the long id properties here.
            With oVal5
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                ' Unlike RelatedProductId below, ProductId is not marked read-only on update.
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With

            oSchema.Add(oVal5)

            oVal5 = New Core.LongValuePropertyInfo
            With oVal5
                .Name = "RelatedProductId"
                .ColumnName = "RELATED_PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Related Product ID"
                .Description = "This value property displays the related product ID."
                .IsValueType = True
                .IsRequired = True
                ' Being read-only on update, the related product id can be set when the row is
                ' created but not changed on later updates, as is the relation type code.
                .IsReadOnly.OnUpdate = True
                ' Key position 2 leaves 3 for RelationTypeCode, declared further down, and 4 for
                ' StartDate.
                .KeyPosition = 2
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With

            oSchema.Add(oVal5)

            oVal2 = New Core.DateValuePropertyInfo
            With oVal2
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Valid from"
                .Description = "This value property displays the start date of the product relationship."
                .IsValueType = True
                .IsRequired = True
                ' StartDate completes the four-part key, so two relations with the same products
                ' and type differ only by their start dates.
                .KeyPosition = 4
                ' The default is the server date with the time dropped, taken once when this
                ' schema is built, so it holds the date of schema construction and not the date
                ' each object is created.
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With

            oSchema.Add(oVal2)

            oVal4 = New Core.DateValuePropertyInfo
            With oVal4
                ' ExpirationDate is neither required nor a key and has no default here, so a
                ' relation may have no end date.
                .Name = "ExpirationDate"
                .ColumnName = "EXPIRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Valid thru"
                .Description = "This value property displays the end date of the product relationship."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With

            oSchema.Add(oVal4)

            oVal5 = New Core.LongValuePropertyInfo
            With oVal5
                ' TextId is optional and is the local side of the TextDefinition link declared
                ' below.
                .Name = "TextId"
                .ColumnName = "TEXT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Text"
                .Description = "This value property displays the text."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With

            oSchema.Add(oVal5)

            oVal1 = New Core.StringValuePropertyInfo
            With oVal1
                .Name = "AddedBy"
                ' The audit properties map onto the ADDOPER, ADDDATE, MODOPER and MODDATE columns;
                ' of these only AddedBy is required.
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                ' User ids are limited to 20 characters and held in upper case by the
                ' capitalisation rule.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With

            oSchema.Add(oVal1)

            oVal2 = New Core.DateValuePropertyInfo
            With oVal2
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With

            oSchema.Add(oVal2)

            oVal3 = New Core.StringValuePropertyInfo
            With oVal3
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With

            oSchema.Add(oVal3)

            oVal4 = New Core.DateValuePropertyInfo
            With oVal4
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With

            oSchema.Add(oVal4)

            oVal5 = New Core.LongValuePropertyInfo
            With oVal5
                ' ConcurrencyId uses its own CONCURRENCY_ID type reference and the same 0 to
                ' 999999999999 range as the other long ids.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With

            oSchema.Add(oVal5)

            '*** 
            '** code properties 
            '*** 
            Dim oVal102 As Core.CodePropertyInfo

            ' RelationTypeCode is a code property typed as AppCode rather than a plain string,
            ' though the Fill overload filters it with a string.
            oVal102 = New Core.CodePropertyInfo
            With oVal102
                .Name = "RelationTypeCode"
                .ColumnName = "RELATION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Relation Type"
                .Description = "This code property displays the Relation Type code."
                ' Key position 3 sits between RelatedProductId at 2 and StartDate at 4.
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.ReadWrite
                ' The Subsystem and Type parameters are passed along with the code property as
                ' fixed values.
                .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New Core.CodeParameter("Type", "RELATION_TYPE", False))
            End With

            oSchema.Add(oVal102)

            '*** 
            '** list properties 
            '*** 
            oList1 = New Core.ListPropertyInfo
            With oList1
                ' Despite its name, this link goes from this row's RelatedProductId to ProductId
                ' in the products collection, so it reaches the related product, not the owning
                ' one.
                .Name = "Product"
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Product"
                .Description = "The related product item linked to the related product id"
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IProducts)
                    ' MinOccurs 0 and MaxOccurs 1 allow at most one product for each relation,
                    ' matching the one-to-one type.
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    ' The pair is built with the PropogateAllChanges flag, as is every link in
                    ' this schema.
                    .Add(New Core.RelationshipPair("RelatedProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateAllChanges))
                    .RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
                End With
                .AccessModifier = AccessModifiers.ReadWrite
            End With

            oSchema.Add(oList1)

            Dim oDataProductList As Core.ListPropertyInfo
            oDataProductList = New Core.ListPropertyInfo
            With oDataProductList
                ' Uses the same RelatedProductId to ProductId pairing as Product, but against the
                ' product chooser view list, giving a second view of the same related product.
                .Name = "ProductChooserView"
                .Type = GetType(IProductChooserView)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Product Chooser View"
                .Description = "The related product chooser view item linked to the related product id"
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IProductChooserViewList)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New Core.RelationshipPair("RelatedProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateAllChanges))
                    .RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
                End With
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            oSchema.Add(oDataProductList)

            oList1 = New Core.ListPropertyInfo
            With oList1
                ' Parent pairs this row's ProductId with ProductId in the products collection, so
                ' it reaches the owning product, while Product above reaches the related one.
                .Name = "Parent"
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Parent"
                .Description = "Parent Product to which this product is related to."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IProducts)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateAllChanges))
                    .RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
                End With
                .AccessModifier = AccessModifiers.ReadWrite
            End With

            oSchema.Add(oList1)

            oList3 = New Core.ListPropertyInfo
            With oList3
                ' TextDefinition joins TextId to ProductTextId in the product text list; unlike
                ' the other links it sets MaxOccurs to 0.
                .Name = "TextDefinition"
                .Type = GetType(IProductTextList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Text Definition"
                .Description = "This list property displays the text definition."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IProductTextList)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New Core.RelationshipPair("TextId", "ProductTextId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateAllChanges))
                    .RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
                End With
                .AccessModifier = AccessModifiers.ReadWrite
            End With

            oSchema.Add(oList3)

            '*** 
            '** transient properties 
            '*** 

            oVal8 = New Core.BooleanValuePropertyInfo
            With oVal8
                ' The properties from here on set no ColumnName, unlike the stored properties
                ' above, and the descriptions call them transient.
                .Name = "SkipRelatedProductValidation"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Skip Related Product Validation"
                .Description = "When this property is true system will not validate Relatioship product . This is used when Sytem auto generates a relations ship to set up alternate media"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            oSchema.Add(oVal8)

            oVal9 = New Core.BooleanValuePropertyInfo
            With oVal9
                ' IsRelatedProductValid starts as True, while IsRelatedProductValidated and
                ' IsStartDateValid start as False; the remaining flags set no default here.
                .Name = "IsRelatedProductValid"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Related Product Valid"
                .Description = "This transient property is TRUE if the related product is valid."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .DefaultValue = True
            End With
            oSchema.Add(oVal9)

            oVal10 = New Core.BooleanValuePropertyInfo
            With oVal10
                .Name = "IsRelatedProductValidated"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Related Product Validated"
                .Description = "This transient property if set to TRUE will not validate the component product."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .DefaultValue = False
            End With
            oSchema.Add(oVal10)

            oVal11 = New Core.BooleanValuePropertyInfo
            With oVal11
                .Name = "IsStartDateValid"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Start Date Valid"
                .Description = "This transient property is TRUE if the start date has been validated."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .DefaultValue = False
            End With
            oSchema.Add(oVal11)

            oList2 = New Core.StringValuePropertyInfo
            With oList2
                ' ProductCode and ParentProduct are string properties with no column, held next to
                ' the linked products.
                .Name = "ProductCode"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Code"
                .Description = "This transient property displays the product code."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            oSchema.Add(oList2)

            oList2 = New Core.StringValuePropertyInfo
            With oList2
                .Name = "ParentProduct"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Parent Product"
                .Description = "This transient property displays the parent product."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            oSchema.Add(oList2)

            oVal3 = New Core.StringValuePropertyInfo
            With oVal3
                ' Reusing oVal3 is safe because a new StringValuePropertyInfo is created here,
                ' leaving the ChangedBy instance already added to the schema unchanged.
                .Name = "Description"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This transient property displays the description."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With

            oSchema.Add(oVal3)

            oVal12 = New Core.BooleanValuePropertyInfo
            With oVal12
                .Name = "IsEndDateValid"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is End Date Valid"
                .Description = "This transient property is TRUE if the end date has been validated."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            oSchema.Add(oVal12)

            oVal13 = New Core.BooleanValuePropertyInfo
            With oVal13
                .Name = "IsRelationTypeValid"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Relation Type Valid"
                .Description = "This transient property is TRUE if the relation type has been validated."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            oSchema.Add(oVal13)

            oVal7 = New Core.BooleanValuePropertyInfo
            With oVal7
                ' IsActive, like the other transient flags, has no column; its value comes from
                ' outside this schema.
                .Name = "IsActive"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Is Relationship Active"
                .Description = "This transient property returns true if the relationship is active as of the current date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            oSchema.Add(oVal7)

            ' Only after every property has been added is the finished schema registered with the
            ' collection.
            Schemas.Add(oSchema)
        End Sub

        ''' <summary>
        ''' Supplies binding metadata for the items, not for the collection, by looking up the
        ''' concrete type mapped to IProductRelation.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim aType As Type
            aType = [Global].App.GetAPITypeForInterface(GetType(IProductRelation))
            Dim oMethod As System.Reflection.MethodInfo
            ' The search covers public static members, and FlattenHierarchy also finds a static
            ' PropertyDescriptors method inherited from a base class of the item type; if more
            ' than one overload has that name, GetMethod raises an ambiguity error.
            oMethod = aType.GetMethod("PropertyDescriptors",
                                      System.Reflection.BindingFlags.Static Or
                                      System.Reflection.BindingFlags.Public Or
                                      System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, TypeDescriptor reads the type's properties by
            ' reflection instead.
            If oMethod Is Nothing Then

                Return System.ComponentModel.TypeDescriptor.GetProperties(aType)
            Else

                ' The method is static, so it is invoked with no target and no arguments, and its
                ' result is cast to a descriptor collection.
                Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If


        End Function

#End Region

    End Class

End Namespace
