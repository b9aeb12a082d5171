Option Explicit On
Option Strict On
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core

Namespace OrderInfo

''' <summary>
''' A collection of OrderExhibitionBoothProduct objects.
''' </summary>
<Serializable, ComponentModel.Description("A collection of OrderExhibitionBoothProduct objects."), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)>
Public Class OrderExhibitionBoothProducts
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderExhibitionBoothProducts

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This lets the base class rebuild the collection from serialized data, which the Serializable
    ''' attribute on the class depends on. Keep it if other constructors change.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' A default name is set only when none was given, so a name passed to New(Name,
        ' ParentObject) is kept.
        If Name.Length = 0 Then Name = "OrderExhibitionBoothProducts"
        CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
        _ListInterface = GetType(API.OrderInfo.IOrderExhibitionBoothProducts)
        ' The concrete list and item types are whatever App maps to each interface at run time.
        ' Item and AddNew cast to the interfaces rather than to these classes.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.OrderInfo.IOrderExhibitionBoothProduct)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region " Base Class Overrides "

    ''' <summary>
    ''' Returns the item at the specified index.
    ''' </summary>
    ''' <param name="nIndex">The specified index</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Browsable(False)>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderExhibitionBoothProduct Implements API.OrderInfo.IOrderExhibitionBoothProducts.Item
        Get
            ' An index out of range, including a negative one, returns Nothing instead of
            ' throwing, so callers must test the result. Both comparisons are always evaluated
            ' because And does not short-circuit, but neither has a side effect.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Loads zero or more OrderExhibitionBoothProduct objects into the collection utilizing the specified filter criteria.
    ''' </summary>
    ''' <param name="OrderExhibitionBoothProductId">The value used to filter the OrderExhibitionBoothProduct objects returned from the database.</param>
    ''' <remarks>
    ''' The value of any properties you've set prior to calling this method is cleared. If you don't want to reset 
    ''' the properties each time you execute this method, set the object's Filter property directly instead.  See
    ''' the code example below.</remarks>
    ''' <example><code>
    ''' Dim obj As OrderExhibitionBoothProducts
    ''' 
    ''' 'Fill the collection with data.
    ''' obj.Fill()
    ''' 
    ''' 'Show the results.
    ''' MessageBox.Show("The record count is " & obj.Count.ToString())</code></example>
    Public Overridable Overloads Sub Fill(ByVal OrderExhibitionBoothProductId As Long) Implements API.OrderInfo.IOrderExhibitionBoothProducts.Fill
        ' Reset comes first so that criteria from an earlier fill, or set by the caller, are
        ' dropped. This overload always loads by the id alone.
        Filter.Reset()
        ' Filter values are strings, so the Long id is passed as its decimal text; for example, 42
        ' becomes "42".
        Filter.Add("OrderExhibitionBoothProductId", CStr(OrderExhibitionBoothProductId))
        Fill()
    End Sub

#End Region

#Region " Hide Base Class Methods "

    ''' <summary>
    ''' Adds a new member to the collection.
    ''' </summary>
    ''' <returns>The index of the new member.</returns>
    ''' <remarks>Overloaded to return type Integer instead of Object.</remarks>
    <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1061:DoNotHideBaseClassMethods")>
    Public Shadows Function Add(ByVal Item As API.OrderInfo.IOrderExhibitionBoothProduct) As Integer Implements API.OrderInfo.IOrderExhibitionBoothProducts.Add
        MyBase.Add(Item)
        ' This assumes MyBase.Add appends at the end. For example, adding to a list of three items
        ' makes Count 4, and 3 is returned as the new index.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new member to the collection.
    ''' </summary>
    ''' <returns>A reference to the new object created.</returns>
    ''' <remarks>Overloaded to return type OrderExhibitionBoothProduct instead of type Object.</remarks>
    <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1061:DoNotHideBaseClassMethods")>
    Public Shadows Function AddNew() As API.OrderInfo.IOrderExhibitionBoothProduct Implements API.OrderInfo.IOrderExhibitionBoothProducts.AddNew
        ' Unlike CreateNew, this returns an object that the base AddNew has already put in the
        ' collection.
        Return CType(MyBase.AddNew(), Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct)
    End Function

    ''' <summary>
    ''' Creates a new member of the collection.
    ''' </summary>
    ''' <returns>A new OrderExhibitionBoothProduct object.</returns>
    ''' <remarks>Identical to the AddNew() method except that it doesn't automatically add the object to the collection.
    ''' Any data-bound control bound to the collection will not see this item.</remarks>
    <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1061:DoNotHideBaseClassMethods")>
    Public Shadows Function CreateNew() As API.OrderInfo.IOrderExhibitionBoothProduct Implements API.OrderInfo.IOrderExhibitionBoothProducts.CreateNew
        Dim obj As IBusinessObject = BaseCreateNew()
        ' The object is flagged as new but is not placed in the collection. Bound controls do not
        ' see it until it is passed to Add.
        obj.IsNewObjectFlag = True
        Return CType(obj, Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct)
    End Function

    ''' <summary>
    ''' Removes a member from the collection.
    ''' </summary>
    ''' <param name="Item">The Item.</param>
    ''' <remarks>Overloaded to accept type OrderExhibitionBoothProduct instead of type Object.</remarks>
    <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1061:DoNotHideBaseClassMethods")>
    Public Shadows Sub Remove(ByVal Item As API.OrderInfo.IOrderExhibitionBoothProduct) Implements API.OrderInfo.IOrderExhibitionBoothProducts.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema Definition "

    ''' <summary>
    ''' Initializes the schema table associated with this class.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()
        Dim sch As ISchema = New Core.Schema
        ' This uses _ListInterface, which InitializeClass assigns. If it were still Nothing here,
        ' reading FullName would throw a NullReferenceException.
        sch.Name = _ListInterface.FullName
        sch.ItemCaption = "Order Exhibition Booth Product"
        ' All column names below belong to ORDER_XBT_BOOTH_PRODUCT, which is mapped as a table
        ' rather than another kind of database object.
        sch.TableName = "ORDER_XBT_BOOTH_PRODUCT"
        sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        Dim boothProductIdInfo As New LongValuePropertyInfo
        With boothProductIdInfo
            .Name = "OrderExhibitionBoothProductId"
            .ColumnName = "ORDER_XBT_BOOTH_PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Booth Product ID"
            .Description = "This value property displays the booth product ID."
            .IsValueType = True
            ' The id is auto-numbered and is the only key column (position 1), so by itself it
            ' identifies a row of the table.
            .IsAutoNumbered = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            ' The value 999999999999 (twelve nines) is beyond Integer range, so the literal is a
            ' Long. CustomerProductId uses the same upper limit.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        CType(sch, IPropertyInfoList).Add(boothProductIdInfo)
        Dim orderNumberInfo As New StringValuePropertyInfo
        With orderNumberInfo
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            ' Order numbers are at most 10 characters. The padding direction, character and prefix
            ' below work as one set, so change them together.
            .MaxLength = 10
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORDER_NO"
        End With
        CType(sch, IPropertyInfoList).Add(orderNumberInfo)
        Dim orderLineNumberInfo As New IntegerValuePropertyInfo
        With orderLineNumberInfo
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            ' The line number may be negative; the allowed range is -999 to 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        CType(sch, IPropertyInfoList).Add(orderLineNumberInfo)
        Dim customerProductIdInfo As New LongValuePropertyInfo
        With customerProductIdInfo
            .Name = "CustomerProductId"
            .ColumnName = "CUS_PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Cus Product ID"
            .Description = "This value property displays the customer product ID."
            .IsValueType = True
            ' CustomerProductId is not marked required, unlike the id, order number and line
            ' number.
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        CType(sch, IPropertyInfoList).Add(customerProductIdInfo)
        Dim productBrandNameInfo As New StringValuePropertyInfo
        With productBrandNameInfo
            .Name = "ProductBrandName"
            .ColumnName = "PRODUCT_BRAND_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Brand Name"
            .Description = "This value property displays the product brand name."
            .IsValueType = True
            .MaxLength = 200
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        CType(sch, IPropertyInfoList).Add(productBrandNameInfo)
        Dim directoryDescriptionInfo As New StringValuePropertyInfo
        With directoryDescriptionInfo
            .Name = "DirectoryDescription"
            .ColumnName = "DIRECTORY_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Directory Description"
            .Description = "This value property displays the directory description."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With
        CType(sch, IPropertyInfoList).Add(directoryDescriptionInfo)
        Dim addedByInfo As New StringValuePropertyInfo
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' User ids are kept in upper case, and ChangedBy follows the same rule.
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        CType(sch, IPropertyInfoList).Add(addedByInfo)
        Dim addedOnInfo As New DateValuePropertyInfo
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        CType(sch, IPropertyInfoList).Add(addedOnInfo)
        Dim changedByInfo As New StringValuePropertyInfo
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        CType(sch, IPropertyInfoList).Add(changedByInfo)
        Dim changedOnInfo As New DateValuePropertyInfo
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        CType(sch, IPropertyInfoList).Add(changedOnInfo)
        Dim concurrencyIdInfo As New LongValuePropertyInfo
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' A new record starts with a concurrency id of 0. The range also allows negative
            ' values, down to -999999999999.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        CType(sch, IPropertyInfoList).Add(concurrencyIdInfo)
        ' Create the 'ProductCategoryCode' code property.
        Dim productCategoryCodeInfo As New CodePropertyInfo
        With productCategoryCodeInfo
            ' Set CodeProperty-specific properties.
            .Name = "ProductCategoryCode"
            .ColumnName = "PRODUCT_CATEGORY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            ' The category maps to AppCode and the subcode to AppSubcode, and both are
            ' AppCodeProperty rather than DataProperty.
            .Type = GetType(AppCode)
            ' Set PropertyInfoBase-specific properties.
            .Caption = "Product Category"
            .Description = "This code property displays the Product Category code."
            ' Only the category is required; the subcode may be left empty.
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            ' Add the code parameters.
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_CATEGORY", False))
        End With
        CType(sch, IPropertyInfoList).Add(productCategoryCodeInfo)
        ' Create the 'ProductCategorySubcode' code property.
        Dim productCategorySubcodeInfo As New CodePropertyInfo
        With productCategorySubcodeInfo
            ' Set CodeProperty-specific properties.
            .Name = "ProductCategorySubcode"
            .ColumnName = "PRODUCT_CATEGORY_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            .Type = GetType(AppSubcode)
            ' Set PropertyInfoBase-specific properties.
            .Caption = "Sub-Category"
            .Description = "This code property displays the Product Category subcode."
            .AccessModifier = AccessModifiers.Public
            ' Add the code parameters.
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_CATEGORY", False))
            ' Unlike the two parameters above, this one names the PRODUCT_CATEGORY_CODE column and
            ' is flagged True, so the subcode list is tied to the category code stored on the same
            ' row. Keep Subsystem and Type equal to the values given to ProductCategoryCode.
            .Parameters.Add(New CodeParameter("Code", "PRODUCT_CATEGORY_CODE", True))
        End With
        CType(sch, IPropertyInfoList).Add(productCategorySubcodeInfo)
        ' The schema is registered only after every property has been added to it.
        Schemas.Add(sch)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the property descriptors for the item class of this collection.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderExhibitionBoothProduct))
        ' FlattenHierarchy lets a public shared PropertyDescriptors method declared on a base
        ' class be found as well.
        Dim mi As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' If there is no such method, the descriptors come straight from TypeDescriptor. They
            ' are then in its default order and are not filtered on Bindable the way the item
            ' class filters them.
            Return ComponentModel.TypeDescriptor.GetProperties(itemType)
        End If
        ' The method is invoked with no instance and no arguments, so the method found must be
        ' shared and parameterless.
        Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
    End Function

End Class


''' <summary>
''' Order Exhibition Booth Product
''' </summary>
<Serializable, ComponentModel.Description("Order Exhibition Booth Product")>
Public Class OrderExhibitionBoothProduct
    Inherits BusinessObject
    Implements API.OrderInfo.IOrderExhibitionBoothProduct

    ''' <summary>
    ''' Initializes a new instance of the OrderExhibitionBoothProduct class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the OrderExhibitionBoothProduct class.
    ''' </summary>
    ''' <param name="Container">Specifies the parent collection containing the object.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing is passed for the row, so the object starts with no initial data.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Initializes a new, populated instance of the OrderExhibitionBoothProduct class.
    ''' </summary>
    ''' <param name="Container">Specifies the parent collection containing the object.</param>
    ''' <param name="Row">Specifies the initial data.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' The row supplies the initial values; the container links the item to its collection.
        MyBase.New(Container, Row)
    End Sub


    ''' <summary>
    ''' Initializes a new, populated instance of the OrderExhibitionBoothProduct class.
    ''' </summary>
    ''' <param name="Schema">Specifies the schema object to the used.</param>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Initializes a new, deserialized instance of the OrderExhibitionBoothProduct class.
    ''' </summary>
    ''' <param name="info">Specifies the serialized object data.</param>
    ''' <param name="context">Specifies the source and receipient of the serialized data.</param>
    ''' <remarks>Implement this method if your object is to support serialization and deserialization.</remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' This is the item's counterpart to the collection's deserialization constructor, and is
        ' needed for the same reason.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' This property returns the class Type of the container collection.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' This links the item back to OrderExhibitionBoothProducts, whose InitializeSchema
            ' defines this item's table and column mappings.
            Return GetType(OrderExhibitionBoothProducts)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the booth product ID.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Booth Product ID"),
   ComponentModel.Description("This value property displays the booth product ID."),
   ComponentModel.ReadOnly(True)>
    Public Overridable Property OrderExhibitionBoothProductId() As Long Implements API.OrderInfo.IOrderExhibitionBoothProduct.OrderExhibitionBoothProductId
        Get
            ' If Getter yields Nothing, CType turns it into 0 instead of throwing. The same holds
            ' for the other Long and Integer properties, and the Date properties get Date's
            ' default value.
            Return CType(Getter("OrderExhibitionBoothProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            ' The ReadOnly attribute above only affects designers and property grids, so code can
            ' still assign the id through this setter. The schema marks this column as
            ' auto-numbered.
            Setter("OrderExhibitionBoothProductId", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the order number.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Order Number"),
   ComponentModel.Description("This value property displays the order number.")>
    Public Overridable Property OrderNumber() As String Implements API.OrderInfo.IOrderExhibitionBoothProduct.OrderNumber
        Get
            Return CType(Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the order line number.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Line"),
   ComponentModel.Description("This value property displays the order line number.")>
    Public Overridable Property OrderLineNumber() As Integer Implements API.OrderInfo.IOrderExhibitionBoothProduct.OrderLineNumber
        Get
            Return CType(Getter("OrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the customer product ID.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Cus Product ID"),
   ComponentModel.Description("This value property displays the customer product ID.")>
    Public Overridable Property CustomerProductId() As Long Implements API.OrderInfo.IOrderExhibitionBoothProduct.CustomerProductId
        Get
            Return CType(Getter("CustomerProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("CustomerProductId", Value)
        End Set
    End Property

    ''' <summary>
    ''' This code object displays the Product Category code.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Product Category"),
   ComponentModel.Description("This code property displays the Product Category code."),
   ComponentModel.TypeConverter(GetType(CodeConverter))>
    Public Overridable Property ProductCategoryCode() As ICode Implements API.OrderInfo.IOrderExhibitionBoothProduct.ProductCategoryCode
        Get
            Return CType(Getter("ProductCategoryCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ProductCategoryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' ProductCategoryCodeString
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Product Category"),
       ComponentModel.Description("This code property displays the Product Category code.")>
    Public Property ProductCategoryCodeString() As String 
        Get
            ' The True argument makes Getter return a String form of the code rather than the
            ' ICode object, so binding can work with plain text.
            Return CType(Getter("ProductCategoryCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The text is resolved through the List of the current ProductCategoryCode object, so
            ' that property must return an object before this setter runs. The resolved code
            ' object is then stored through the ICode setter, so both setters reach the same
            ' Setter call.
            Me.ProductCategoryCode = Me.ProductCategoryCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' This code object displays the Product Category subcode.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Sub-Category"),
   ComponentModel.Description("This code property displays the Product Category subcode."),
   ComponentModel.TypeConverter(GetType(CodeConverter))>
    Public Overridable Property ProductCategorySubcode() As ICode Implements API.OrderInfo.IOrderExhibitionBoothProduct.ProductCategorySubcode
        Get
            Return CType(Getter("ProductCategorySubcode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ProductCategorySubcode", Value)
        End Set
    End Property

    ''' <summary>
    ''' ProductCategorySubcodeString
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Sub-Category"),
       ComponentModel.Description("This code property displays the Product Category subcode.")>
    Public Property ProductCategorySubcodeString() As String 
        Get
            Return CType(Getter("ProductCategorySubcode", True), String)
        End Get
        Set(ByVal Value As String)
            ' This follows the same pattern as ProductCategoryCodeString. The text is resolved
            ' against the current subcode object's list, so ProductCategorySubcode must return an
            ' object first.
            Me.ProductCategorySubcode = Me.ProductCategorySubcode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the product brand name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Brand Name"),
   ComponentModel.Description("This value property displays the product brand name.")>
    Public Overridable Property ProductBrandName() As String Implements API.OrderInfo.IOrderExhibitionBoothProduct.ProductBrandName
        Get
            Return CType(Getter("ProductBrandName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ProductBrandName", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the directory description.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Directory Description"),
   ComponentModel.Description("This value property displays the directory description.")>
    Public Overridable Property DirectoryDescription() As String Implements API.OrderInfo.IOrderExhibitionBoothProduct.DirectoryDescription
        Get
            Return CType(Getter("DirectoryDescription"), String)
        End Get
        Set(ByVal Value As String)
            Setter("DirectoryDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the name of the person who created the record.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Added by"),
   ComponentModel.Description("This value property displays the name of the person who created the record."),
   ComponentModel.ReadOnly(True)>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.OrderInfo.IOrderExhibitionBoothProduct.AddedBy
        Get
            ' This class has no setter for AddedBy, AddedOn, ChangedBy, ChangedOn or
            ' ConcurrencyId, so they can only be read through these properties.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the date the record was created.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Added on"),
   ComponentModel.Description("This value property displays the date the record was created."),
   ComponentModel.ReadOnly(True)>
    Public Overridable ReadOnly Property AddedOn() As Date Implements API.OrderInfo.IOrderExhibitionBoothProduct.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the name of the person who last modified the record.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Modified by"),
   ComponentModel.Description("This value property displays the name of the person who last modified the record."),
   ComponentModel.ReadOnly(True)>
    Public Overridable ReadOnly Property ChangedBy() As String Implements API.OrderInfo.IOrderExhibitionBoothProduct.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the date the record was last modified.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Modified on"),
   ComponentModel.Description("This value property displays the date the record was last modified."),
   ComponentModel.ReadOnly(True)>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.OrderInfo.IOrderExhibitionBoothProduct.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the concurrency ID.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.DisplayName("Concurrency ID"),
   ComponentModel.Description("This value property displays the concurrency ID."),
   ComponentModel.ReadOnly(True)>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.OrderInfo.IOrderExhibitionBoothProduct.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property


    ''' <summary>
    ''' Returns the property descriptors for this class.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' Define the property names in the order you want them.
        Dim propertyNames As String() = {
             "OrderExhibitionBoothProductId", _
             "OrderNumber", _
             "OrderLineNumber", _
             "CustomerProductId", _
             "ProductCategoryCode", _
             "ProductCategorySubcode", _
             "ProductBrandName", _
             "DirectoryDescription", _
             "AddedBy", _
             "AddedOn", _
             "ChangedBy", _
             "ChangedOn", _
             "ConcurrencyId"
        }
        ' Get the list of all attributes you need to filter on.
        Dim attr() As Attribute = {
            New ComponentModel.BindableAttribute(True)
        }

        ' Get a list of properties for this class that match the filter.
        Dim props As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderExhibitionBoothProduct)), attr)

        ' Sort the properties in the above order and return the result.
        Return props.Sort(propertyNames)
    End Function

End Class

End Namespace
