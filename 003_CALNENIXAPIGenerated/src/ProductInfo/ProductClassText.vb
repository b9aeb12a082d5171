#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Reflection

#End Region

#Region " ProductClassTextList "

Namespace ProductInfo
''' <summary>
''' A collection of <see cref="ProductClassText"></see> objects.
''' </summary>
<Serializable(), _
 Description("A collection of ProductClassText objects."), _
 Bindable(True), _
 ListBindable(True)> _
Public Class ProductClassTextList
    Inherits BusinessObjectCollection
    Implements API.ProductInfo.IProductClassTextList

#Region " Constructors "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ProductClassTextList"></see> collection.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ProductClassTextList"></see> collection for the specified organization and organization unit.
    ''' </summary>
    ''' <param name="OrgId">The organization identifier.</param>
    ''' <param name="OrgUnitId">The organization unit identifier.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ProductClassTextList"></see> collection with the specified name. The collection is uniquely differentiated from other list objects by type and context.
    ''' </summary>
    ''' <param name="Name">The text string which identifies the list, and is used for in-code references and debugging.</param>
    ''' <param name="ParentObject">The business object parenting the collection.  Usually a reference to <c>Me</c> within the business object where you are exposing the list.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new collection and populates it with values as per the serialization parameters.
    ''' </summary>
    ''' <param name="info">The serialization info.</param>
    ''' <param name="context">The serialization context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' The name is defaulted only when none was given, so the name passed to the named
        ' constructor is kept.
        If Name.Length = 0 Then Name = "ProductClassTextList"
        CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
        _ListInterface = GetType(API.ProductInfo.IProductClassTextList)
        ' The list and item types are resolved from their interfaces, so the concrete types in use
        ' are those returned by GetAPITypeForInterface, not necessarily the classes in this file.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.ProductInfo.IProductClassText)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Default List Property "

    ''' <summary>
    ''' Provides access to individual items within the collection using an indexer.
    ''' </summary>
    <Browsable(False)> _
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As API.ProductInfo.IProductClassText
        Get
            ' An index below zero or at or past Count returns Nothing instead of throwing, so
            ' callers must test the result.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), API.ProductInfo.IProductClassText)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Loads the collection with a list of items matching the specified filter as held by the Filter object.
    ''' </summary>
    ''' <param name="Subsystem">A <c>String</c> which contains the subsystem.</param>
    ''' <param name="ProductClassCode">A <c>String</c> which contains the product class code.</param>
    Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal ProductClassCode As String)
        ' Reset comes before the two Add calls so that criteria left over from an earlier Fill are
        ' not combined with this call's values.
        Filter.Reset()
        ' add the filter items to the collection, which are to be used when the Fill method is called
        Filter.Add("Subsystem", Subsystem)
        ' These keys are the schema property names, not the column names, and match the properties
        ' at KeyPosition 1 and 2, so the filter covers the whole two-part key.
        Filter.Add("ProductClassCode", ProductClassCode)
        ' Load the items into the collection
        Fill()
    End Sub

    ''' <summary>
    ''' Adds a <see cref="ProductClassText"></see> object to the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="ProductClassText"></see> object to be added to the collection.</param>
    ''' <returns>The index of the added object.</returns>
    Public Overloads Function Add(ByVal Item As API.ProductInfo.IProductClassText) As Integer Implements API.ProductInfo.IProductClassTextList.Add
        MyBase.Add(CType(Item, IBusinessObject))
        ' Count - 1 is the new item's index only when MyBase.Add appends to the end of the list.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new <see cref="ProductClassText"></see> object to the collection.
    ''' </summary>
    ''' <returns>A reference to the newly added object.</returns>
    Public Overloads Function AddNew() As API.ProductInfo.IProductClassText Implements API.ProductInfo.IProductClassTextList.AddNew
        Return CType(MyBase.AddNew, API.ProductInfo.IProductClassText)
    End Function

    ''' <summary>
    ''' Creates a new <see cref="ProductClassText"></see> object and adds it to this collection. This method does not add it to the underlying database.
    ''' </summary>
    ''' <returns>A reference to the new object.</returns>
    Public Overloads Function CreateNew() As API.ProductInfo.IProductClassText Implements API.ProductInfo.IProductClassTextList.CreateNew
        Dim value As IBusinessObject
        value = MyBase.BaseCreateNew ' this is necessary to make sure the object is set up and linked to the list
        ' The flag is set on the object after BaseCreateNew has linked it to the list. It marks an
        ' object with no row in the database yet, because CreateNew writes nothing there.
        value.IsNewObjectFlag = True
        Return CType(value, API.ProductInfo.IProductClassText)
    End Function

    ''' <summary>
    ''' Removes the specified <see cref="ProductClassText"></see> object from the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="ProductClassText"></see> object to be removed from the collection.</param>
    Public Overloads Sub Remove(ByVal Item As API.ProductInfo.IProductClassText) Implements API.ProductInfo.IProductClassTextList.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    Protected Overrides Sub InitializeSchema()
        Dim addedByInfo As StringValuePropertyInfo
        Dim addedOnInfo As DateValuePropertyInfo
        Dim changedByInfo As StringValuePropertyInfo
        Dim changedOnInfo As DateValuePropertyInfo
        Dim concurrencyIdInfo As LongValuePropertyInfo
        Dim orderConfirmationTextInfo As StringValuePropertyInfo
        Dim productClassCodeInfo As CodePropertyInfo
        Dim subsystemInfo As CodePropertyInfo
        Dim schemaInfo As ISchema = New Schema
        ' This reads _ListInterface, which InitializeClass sets, so InitializeClass must run
        ' before this method or FullName is read from Nothing.
        schemaInfo.Name = _ListInterface.FullName
        schemaInfo.ItemCaption = "Product Class Text"
        schemaInfo.TableName = "PRODUCT_CLASS_TEXT"
        ' CBool("False") evaluates to False.
        schemaInfo.UsePrimarySearchGroup = CBool("False")
        schemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        orderConfirmationTextInfo = New StringValuePropertyInfo
        With orderConfirmationTextInfo
            .Name = "OrderConfirmationText"
            .ColumnName = "ORDER_CONFIRMATION_TEXT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Order Confirmation Text"
            .Description = "This property contains the HTML to be appended to the notification e-mail."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "nvarchar"
        End With
        schemaInfo.Add(orderConfirmationTextInfo)

        addedByInfo = New StringValuePropertyInfo
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' AddedBy can be written when the record is added but not on update; AddedOn below has
            ' the same rule.
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        schemaInfo.Add(addedByInfo)

        addedOnInfo = New DateValuePropertyInfo
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        schemaInfo.Add(addedOnInfo)

        changedByInfo = New StringValuePropertyInfo
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        schemaInfo.Add(changedByInfo)

        changedOnInfo = New DateValuePropertyInfo
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        schemaInfo.Add(changedOnInfo)

        concurrencyIdInfo = New LongValuePropertyInfo
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
            .MinValue = 0
            ' 999,999,999,999 is larger than Integer.MaxValue (2,147,483,647), so this property
            ' must stay Long.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "CONCURRENCY_ID"
        End With
        schemaInfo.Add(concurrencyIdInfo)

        subsystemInfo = New CodePropertyInfo
        With subsystemInfo
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(Core.AppSubsystem)
            .Caption = "Subsystem"
            .Description = "This property contains the Subsystem code."
            ' Subsystem is the first key part and ProductClassCode the second, so the key is the
            ' pair of both codes.
            .KeyPosition = 1
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            ' This is a fixed parameter for the subsystem code lookup and does not depend on other
            ' columns of the row.
            .Parameters.Add(New CodeParameter("product_flag", "Y", False))
        End With
        schemaInfo.Add(subsystemInfo)

        productClassCodeInfo = New CodePropertyInfo
        With productClassCodeInfo
            .Name = "ProductClassCode"
            .ColumnName = "PRODUCT_CLASS_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(Core.ProductClassCode)
            .Caption = "Product Class"
            .Description = "This property contains the Product Class Code."
            .KeyPosition = 2
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            ' This parameter names this schema's SUBSYSTEM column, so the product class lookup is
            ' tied to the row's subsystem value.
            .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
        End With
        schemaInfo.Add(productClassCodeInfo)

        ' The schema is registered only after all eight properties have been added to it.
        Schemas.Add(schemaInfo)
    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Returns a collection of bindable property descriptors for the <see cref="ProductClassText"></see> object.
    ''' </summary>
    ''' <returns>A <see cref="PropertyDescriptorCollection"></see> containing property descriptors for the <see cref="ProductClassText"></see> object.</returns>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim propertyExtender As MethodInfo
        Dim ObjectType As Type = [Global].App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductClassText))
        ' determine if there is a property extender defined
        propertyExtender = ObjectType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' GetMethod uses FlattenHierarchy, so an inherited public static PropertyDescriptors also
        ' counts; TypeDescriptor is used only when no type in the hierarchy defines one. Overloads
        ' named PropertyDescriptors would make GetMethod throw AmbiguousMatchException.
        If propertyExtender Is Nothing Then
            Return TypeDescriptor.GetProperties(ObjectType)
        End If
        ' Invoke passes no target and no arguments, so the extender found above must be a
        ' parameterless static method returning a PropertyDescriptorCollection, or the invoke or
        ' the cast throws.
        Return CType(propertyExtender.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region

End Class

#End Region

#Region " ProductClassText "

''' <summary>
''' One row of PRODUCT_CLASS_TEXT. Every Getter and Setter key below must match a Name in
''' ProductClassTextList.InitializeSchema, and the type returned by ContainerType points there.
''' </summary>
<Serializable(), _
 Description("")> _
Public Class ProductClassText
    Inherits BusinessObject
    Implements API.ProductInfo.IProductClassText

#Region " Constructors "

    ''' <summary>
    ''' Creates a new instance of the object. For use with dynamic object identification.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the object. Must be supplied the container object.
    ''' </summary>
    ''' <param name="Container">The business object collection which contains the object.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' No data row is passed, so the object starts linked to its container but without loaded
        ' values.
        MyBase.New(Container, Nothing) ' force the container
    End Sub

    ''' <summary>
    ''' Creates a new instance of the object. Must be suppled the container object and a data row.
    ''' </summary>
    ''' <param name="Container">The business object collection which contains the object.</param>
    ''' <param name="Row">The data row which contains the object's data.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates a new instance of an item which can be used to create generic objects within the system.
    ''' </summary>
    ''' <param name="Schema">The schema describing the object.</param>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Creates a new object and populates it with values as per the serialization parameters.
    ''' </summary>
    ''' <param name="info">The serialization info.</param>
    ''' <param name="context">The serialization context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' This links the item back to the list class whose schema describes its properties.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(ProductClassTextList)
        End Get
    End Property

#End Region

#Region " Properties and Methods "

    ''' <summary>
    ''' This property gets or sets the value of the Subsystem property, which is to be used as a code object.
    ''' </summary>
    ''' <value>A reference to the <c>Value</c> object.</value>
    ''' <returns>A reference to the <c>Value</c> object.</returns>
    Public Overridable Overloads Property Subsystem() As ICode Implements API.ProductInfo.IProductClassText.Subsystem
        Get
            Return DirectCast(Getter("Subsystem"), Core.ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("Subsystem", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property gets or sets the string value of Subsystem.
    ''' </summary>
    ''' <value>The value of Subsystem as a string.</value>
    ''' <returns>The value of Subsystem as a string.</returns>
    Public Overloads Property SubsystemString() As String Implements API.ProductInfo.IProductClassText.SubsystemString
        Get
            Return CStr(Getter("Subsystem", True)) ' this forces the property to return the string version of the property
        End Get
        Set(ByVal Value As String)
            ' The lookup goes through the current Subsystem code object, so Subsystem must already
            ' hold a code; if the getter returns Nothing, the member call throws
            ' NullReferenceException before any list lookup happens.
            Subsystem = Subsystem.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' This property gets or sets the value of the ProductClassCode property, which is to be used as a code object.
    ''' </summary>
    ''' <value>A reference to the <c>Value</c> object.</value>
    ''' <returns>A reference to the <c>Value</c> object.</returns>
    Public Overridable Overloads Property ProductClassCode() As ICode Implements API.ProductInfo.IProductClassText.ProductClassCode
        Get
            Return DirectCast(Getter("ProductClassCode"), Core.ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ProductClassCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property gets or sets the string value of ProductClassCode.
    ''' </summary>
    ''' <value>The value of ProductClassCode as a string.</value>
    ''' <returns>The value of ProductClassCode as a string.</returns>
    Public Overloads Property ProductClassCodeString() As String Implements API.ProductInfo.IProductClassText.ProductClassCodeString
        Get
            Return CStr(Getter("ProductClassCode", True)) ' this forces the property to return the string version of the property
        End Get
        Set(ByVal Value As String)
            ' The same applies here: ProductClassCode must already hold a code object, or this
            ' line throws NullReferenceException instead of converting the string.
            ProductClassCode = ProductClassCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' This property gets or sets the value of the OrderConfirmationText property.
    ''' </summary>
    ''' <value>A <c>Value</c> object.</value>
    ''' <returns>A <c>Value</c> object.</returns>
    ''' <remarks>This property contains the HTML to be appended to the notification e-mail.</remarks>
    Public Overridable Property OrderConfirmationText() As String Implements API.ProductInfo.IProductClassText.OrderConfirmationText
        Get
            Return CStr(Getter("OrderConfirmationText"))
        End Get
        Set(ByVal Value As String)
            Setter("OrderConfirmationText", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property gets or sets the value of the AddedBy property.
    ''' </summary>
    ''' <value>A <c>String</c> value.</value>
    ''' <returns>A <c>String</c> value.</returns>
    ''' <remarks>This value property displays the name of the person who added the record.</remarks>
    Public Overridable Property AddedBy() As String Implements API.ProductInfo.IProductClassText.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
        Set(ByVal Value As String)
            Setter("AddedBy", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property gets or sets the value of the AddedOn property.
    ''' </summary>
    ''' <value>A <c>Date</c> value.</value>
    ''' <returns>A <c>Date</c> value.</returns>
    ''' <remarks>This value property displays the date the record was added.</remarks>
    Public Overridable Property AddedOn() As Date Implements API.ProductInfo.IProductClassText.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
        Set(ByVal Value As Date)
            Setter("AddedOn", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property gets the value of the ChangedBy property.
    ''' </summary>
    ''' <value>A <c>String</c> value.</value>
    ''' <returns>A <c>String</c> value.</returns>
    ''' <remarks>This value property displays the name of the person who last modified the record.</remarks>
    Public Overridable ReadOnly Property ChangedBy() As String Implements API.ProductInfo.IProductClassText.ChangedBy
        Get
            ' There is no setter, so ChangedBy and ChangedOn change only through the stored data,
            ' not through this class.
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' This property gets the value of the ChangedOn property.
    ''' </summary>
    ''' <value>A <c>Date</c> value.</value>
    ''' <returns>A <c>Date</c> value.</returns>
    ''' <remarks>This value property displays the date the record was last modified.</remarks>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.ProductInfo.IProductClassText.ChangedOn
        Get
            ' ChangedOn is not required in the schema, so it may be unset. CDate turns Nothing
            ' into 1/1/0001, but it throws InvalidCastException if the stored value is
            ' DBNull.Value.
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' This property gets or sets the value of the ConcurrencyId property.
    ''' </summary>
    ''' <value>A <c>Long</c> value.</value>
    ''' <returns>A <c>Long</c> value.</returns>
    ''' <remarks>This value property displays the concurrency ID.</remarks>
    Public Overridable Property ConcurrencyId() As Long Implements API.ProductInfo.IProductClassText.ConcurrencyId
        Get
            ' CLng turns Nothing into 0. The schema limits the value to the range 0 through
            ' 999,999,999,999.
            Return CLng(Getter("ConcurrencyId"))
        End Get
        Set(ByVal Value As Long)
            Setter("ConcurrencyId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns a collection of bindable property descriptors for the <see cref="ProductClassText"></see> object.
    ''' </summary>
    ''' <returns>A <see cref="PropertyDescriptorCollection"></see> containing property descriptors for the <see cref="ProductClassText"></see> object.</returns>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' With an upper bound of 7, this array holds 8 names, one for each property added in
        ' InitializeSchema. Adding a property means raising the bound and adding a name.
        Dim propertyNames(7) As String
        Dim attributes(0) As Attribute
        propertyNames(0) = "Subsystem"
        propertyNames(1) = "ProductClassCode"
        propertyNames(2) = "OrderConfirmationText"
        propertyNames(3) = "AddedBy"
        propertyNames(4) = "AddedOn"
        propertyNames(5) = "ChangedBy"
        propertyNames(6) = "ChangedOn"
        propertyNames(7) = "ConcurrencyId"
        ' This is passed as the attribute filter, so only properties marked Bindable(True) are
        ' intended to be returned.
        attributes(0) = New BindableAttribute(True)
        With [Global].App.TypeCache.GetProperties(([Global].App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductClassText))), attributes)
            ' Sort places the named properties first, in the order of the array (the key fields
            ' first), and any properties not named follow after them. Sort returns a new
            ' collection.
            Return .Sort(propertyNames)
        End With
    End Function

#End Region

End Class

#End Region

End Namespace
