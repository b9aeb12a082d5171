' Exposes a typed list of customer product business objects on top of BusinessObjectCollection and
' describes how each item maps onto the CUS_PRODUCT table. InitializeClass sets the default name
' and namespace, then resolves the concrete list and item classes from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema reads the list interface stored by InitializeClass,
' so it needs InitializeClass to have run first. It builds one schema of value, code and
' relationship property infos and adds it to Schemas. The typed Item, Add, AddNew, CreateNew and
' Remove members delegate to the base collection and cast to or from ICustomerProduct. Fill
' narrows the base filter to one product ID before loading.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    ''' <summary>
    ''' A collection of CustomerProduct objects.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    <Serializable()>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of CustomerProduct objects.")>
    <System.ComponentModel.ListBindable(True)>
    Public Class CustomerProducts
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements ICustomerProducts


#Region " Private Variables and Objects "

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Initializes a new instance of the <see cref="CustomerProducts" /> class.
        ''' </summary>
        Public Sub New()
            ' Creates an empty collection; all setup is left to the base constructor.
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit identifiers to the base constructor
        ''' unchanged.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes the name and owning business object to the base constructor; InitializeClass
        ''' replaces the name only when it is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        ''' <summary>
        ''' Initializes a new instance of the <see cref="CustomerProducts" /> class.
        ''' </summary>
        ''' <param name="info">The information.</param>
        ''' <param name="context">The context.</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Deserialization constructor; the base type restores the collection's state from the
            ' serialized data.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Business Methods "

        ''' <summary>
        ''' Initializes the class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A zero-length name is replaced by the default "CustomerProducts"; any non-empty name
            ' is kept as it is.
            If Name.Length = 0 Then
                Name = "CustomerProducts"
            End If

            ' Tags the collection as belonging to the CustomerInfo namespace of the API.
            Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo

            ' Only the interfaces are fixed here; the concrete list and item classes come from the
            ' App lookup at run time, so _ListType and _ItemType are whatever classes App maps to
            ' these interfaces.
            _ListInterface = GetType(ICustomerProducts)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerProduct)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Gets the object at the specified index.
        ''' </summary>
        ''' <value>
        ''' The object.
        ''' </value>
        ''' <param name="nIndex">Index of the object.</param>
        Default Public ReadOnly Property Item(nIndex As Integer) As ICustomerProduct Implements ICustomerProducts.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items, index
                ' 3 or -1 both yield Nothing. Because this uses And rather than AndAlso, both
                ' comparisons are always evaluated, which is harmless for plain integer tests.
                If 0 <= nIndex And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), ICustomerProduct)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Fill with CustomerProducts filtered by specified criteria.
        ''' </summary>
        Public Overridable Overloads Sub Fill(CustomerProductId As Long)
            ' Reset clears any earlier criteria so that only the product ID restricts the
            ' parameterless Fill that follows. For example, an ID of 42 becomes the filter value
            ' "42".
            Filter.Reset()
            Filter.Add("CustomerProductId", CStr(CustomerProductId))
            Fill()
        End Sub

        ''' <summary>
        ''' Adds the specified object to the collection.
        ''' </summary>
        ''' <param name="Item">The object to add.</param>
        ''' <returns>the index of the added object</returns>
        Public Overloads Function Add(Item As ICustomerProduct) As Integer Implements ICustomerProducts.Add
            ' The returned index is computed as Count - 1 after the base add, so it reports the
            ' last position; adding to a list of two items returns 2.
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' AddNew
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' For internal use only.  Adds a new CustomerProduct object to the collection. Used for databinding.
        ''' </remarks>
        Public Shadows Function AddNew() As ICustomerProduct Implements ICustomerProducts.AddNew
            ' Shadows hides the base AddNew so data binding gets a typed result; CType throws
            ' InvalidCastException if the base returns an object that does not implement
            ' ICustomerProduct.
            Return CType(MyBase.AddNew(), ICustomerProduct)
        End Function
        ''' <summary>
        ''' Unlike AddNew, this marks the object from BaseCreateNew as new by setting
        ''' IsNewObjectFlag before handing it back as ICustomerProduct.
        ''' </summary>
        Public Function CreateNew() As ICustomerProduct Implements ICustomerProducts.CreateNew
            Dim newBusinessObject As IBusinessObject = MyBase.BaseCreateNew()
            newBusinessObject.IsNewObjectFlag = True
            Return CType(newBusinessObject, ICustomerProduct)
        End Function


        ''' <summary>
        ''' Removes the specified object from the collection.
        ''' </summary>
        ''' <param name="Item">The object to remove.</param>
        Public Shadows Sub Remove(Item As ICustomerProduct) Implements ICustomerProducts.Remove
            ' Shadows the base Remove so that only ICustomerProduct items are accepted; the
            ' removal itself is done by the base collection.
            MyBase.Remove(Item)
        End Sub


        ''' <summary>
        ''' Describes each item's properties: their column names, types, captions, limits and
        ''' defaults, their code lookups and the relationship to booth products. Every property is
        ''' registered with read-only access.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is named after the list interface's full name, which is Nothing until
            ' InitializeClass has run. In that case, reading FullName throws.
            Dim mySchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
            mySchema.Name = _ListInterface.FullName
            mySchema.ItemCaption = "Customer Product"
            mySchema.TableName = "CUS_PRODUCT"
            mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' add remaining PropertyInfos to Schema
            Dim vspi As ValuePropertyInfo

            ' Primary key: auto-numbered, required, key position 1, and limited to 0 through
            ' 999999999999 (twelve nines).
            vspi = New LongValuePropertyInfo()
            With vspi
                .Name = "CustomerProductId"
                .ColumnName = "CUS_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                ' vspi is declared as the base ValuePropertyInfo, so the casts are needed to reach
                ' members that exist only on the typed subclasses.
                CType(vspi, LongValuePropertyInfo).MinValue = 0
                CType(vspi, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "NUMERIC_ID"

            End With
            mySchema.Add(vspi)

            ' Owning customer ID: its maximum length comes from the runtime parameter
            ' CustomerIDLength, it is stored in absolute uppercase, and it is padded on the prefix
            ' side with "0" using an empty padding prefix.
            vspi = New StringValuePropertyInfo()
            With vspi
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Exhibitor ID"
                .Description = "This value property displays the exhibitor ID."
                .IsValueType = True
                .IsRequired = True
                CType(vspi, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                CType(vspi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.AbsoluteUppercase
                CType(vspi, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.PadPrefix
                CType(vspi, StringValuePropertyInfo).PaddingCharacter = "0"c
                CType(vspi, StringValuePropertyInfo).PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CUSTOMER_ID"

            End With
            mySchema.Add(vspi)

            ' Sub-customer number: required, defaults to 0, and limited to the range 0 through
            ' 999.
            vspi = New IntegerValuePropertyInfo()
            With vspi
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the sub ID."
                .IsValueType = True
                .IsRequired = True
                CType(vspi, IntegerValuePropertyInfo).DefaultValue = 0
                CType(vspi, IntegerValuePropertyInfo).MinValue = 0
                CType(vspi, IntegerValuePropertyInfo).MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "SUB_SEQUENCE"

            End With
            mySchema.Add(vspi)

            ' Brand name is required and capped at 200 characters.
            vspi = New StringValuePropertyInfo()
            With vspi
                .Name = "ProductBrandName"
                .ColumnName = "PRODUCT_BRAND_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Brand Name"
                .Description = "This value property displays the product's brand name."
                .IsValueType = True
                .IsRequired = True
                CType(vspi, StringValuePropertyInfo).MaxLength = 200
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"

            End With
            mySchema.Add(vspi)

            ' Directory description is optional and capped at 2000 characters, ten times the brand
            ' name limit.
            vspi = New StringValuePropertyInfo()
            With vspi
                .Name = "DirectoryDescription"
                .ColumnName = "DIRECTORY_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Directory Description"
                .Description = "This value property displays the directory description."
                .IsValueType = True
                CType(vspi, StringValuePropertyInfo).MaxLength = 2000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "COMMENTS_LONG"

            End With
            mySchema.Add(vspi)

            ' Defaults to False, whereas the advertising flag declared further down defaults to
            ' True.
            vspi = New BooleanValuePropertyInfo()
            With vspi
                .Name = "DefaultToShowsFlag"
                .ColumnName = "DEFAULT_TO_SHOWS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Default to Shows"
                .Description = "This value property allows setting the Default to Shows flag."
                .IsValueType = True
                CType(vspi, BooleanValuePropertyInfo).DefaultValue = False
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "YES_NO"

            End With
            mySchema.Add(vspi)

            ' The creating user is required and uppercased with a 20-character limit; the
            ' modifying user below has the same limits but is optional.
            vspi = New StringValuePropertyInfo()
            With vspi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                CType(vspi, StringValuePropertyInfo).MaxLength = 20
                CType(vspi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.AbsoluteUppercase
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "USER_ID"

            End With
            mySchema.Add(vspi)

            ' The date properties set no default and no range, only their column and type.
            vspi = New DateValuePropertyInfo()
            With vspi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"

            End With
            mySchema.Add(vspi)

            vspi = New StringValuePropertyInfo()
            With vspi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                CType(vspi, StringValuePropertyInfo).MaxLength = 20
                CType(vspi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.AbsoluteUppercase
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "USER_ID"

            End With
            mySchema.Add(vspi)

            vspi = New DateValuePropertyInfo()
            With vspi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"

            End With
            mySchema.Add(vspi)

            ' Concurrency ID: defaults to 0 and shares the primary key's range of 0 through
            ' 999999999999, but it is not auto-numbered and is not a key.
            vspi = New LongValuePropertyInfo()
            With vspi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                CType(vspi, LongValuePropertyInfo).DefaultValue = 0
                CType(vspi, LongValuePropertyInfo).MinValue = 0
                CType(vspi, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CONCURRENCY_ID"

            End With
            mySchema.Add(vspi)

            ' The advertising flag defaults to True, the opposite of the shows flag.
            vspi = New BooleanValuePropertyInfo()
            With vspi
                .Name = "DefaultToAdvFlag"
                .ColumnName = "DEFAULT_TO_ADV_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Default To Advertising"
                .Description = "This value property displays wether to default this product to advertising."
                .IsValueType = True
                CType(vspi, BooleanValuePropertyInfo).DefaultValue = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "YES_NO"

            End With
            mySchema.Add(vspi)

            ' Category code: typed as AppCode and resolved through code parameters with the fixed
            ' values "PRODUCT_CATEGORY" and "CUS", each added with a False flag.
            Dim cpi As CodePropertyInfo
            cpi = New CodePropertyInfo()
            With cpi
                .Name = "ProductCategoryCode"
                .ColumnName = "PRODUCT_CATEGORY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeRef
                .Type = GetType(AppCode)
                .Caption = "Product Category"
                .Description = "This code property displays the Product Category code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_CATEGORY", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))

            End With
            mySchema.Add(cpi)

            ' Subcode: typed as AppSubcode, optional, and given the same Type and Subsystem
            ' parameters. Its third parameter, "Code", carries the column name
            ' PRODUCT_CATEGORY_CODE and is the only parameter added with a True flag.
            cpi = New CodePropertyInfo()
            With cpi
                .Name = "ProductCategorySubCode"
                .ColumnName = "PRODUCT_CATEGORY_SUBCODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeRef
                .Type = GetType(AppSubcode)
                .Caption = "Sub-Category"
                .Description = "This code property displays the Product Category subcode."
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_CATEGORY", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Code", "PRODUCT_CATEGORY_CODE", True))

            End With
            mySchema.Add(cpi)

            ' cpi and lpi are separate variables because code and list property infos are distinct
            ' types from ValuePropertyInfo.
            Dim lpi As ListPropertyInfo
            '  Relationships
            lpi = New ListPropertyInfo()
            ' Declares an OwnsMany link to order exhibition booth products, with MinOccurs and
            ' MaxOccurs both set to 0.
            With lpi
                .Name = "OrderExhibitionBoothProducts"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderExhibitionBoothProducts)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays Order Exhibition Booth Products based on the Customer Product Id"
                .IsValueType = False
                '  RelationShip
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderExhibitionBoothProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0

                ' The five pairs map this item's ID, category code, brand name, description and
                ' subcode to the target properties. Each pair is flagged True and as a
                ' KeyProperty.
                .Relationship.Add(New RelationshipPair("CustomerProductId", "CustomerProductId", True, ValuePropogationFlags.KeyProperty))
                .Relationship.Add(New RelationshipPair("ProductCategoryCode", "ProductCategoryCode", True, ValuePropogationFlags.KeyProperty))
                .Relationship.Add(New RelationshipPair("ProductBrandName", "ProductBrandName", True, ValuePropogationFlags.KeyProperty))
                .Relationship.Add(New RelationshipPair("DirectoryDescription", "DirectoryDescription", True, ValuePropogationFlags.KeyProperty))
                .Relationship.Add(New RelationshipPair("ProductCategorySubCode", "ProductCategorySubcode", True, ValuePropogationFlags.KeyProperty))
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnsMany
                .AccessModifier = AccessModifiers.ReadOnlyAccess
            End With
            ' The relationship is the last property added before the finished schema goes into
            ' Schemas.
            mySchema.Add(lpi)


            '  add Schema to collection
            Schemas.Add(mySchema)

        End Sub


        ''' <summary>
        ''' Resolves the item class through App, as InitializeClass does. If that class has a public
        ''' static PropertyDescriptors method, the method is called; otherwise the descriptors come
        ''' from TypeDescriptor.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type = App.GetAPITypeForInterface(GetType(ICustomerProduct))
            Dim m As Reflection.MethodInfo

            ' The flags Static, Public and FlattenHierarchy let the lookup also find a public
            ' static PropertyDescriptors declared on a base class of the item type.
            m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static _
                         Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            ' With no such method, TypeDescriptor.GetProperties reflects over the item type to
            ' build the descriptors.
            If m Is Nothing Then

                '  Use the method defined in the type descriptor
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)

            Else

                ' The method is static, so it is invoked with no target and no arguments.
                ' DirectCast throws InvalidCastException if the result is not a
                ' PropertyDescriptorCollection.
                Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If

        End Function

#End Region

#Region " Data Access "

#End Region

    End Class

End Namespace
