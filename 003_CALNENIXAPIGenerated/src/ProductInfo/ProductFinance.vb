' Defines two data-binding business types over a shared base that stores values by property name:
' a cancel-fee schedule record and a typed collection of product categories. The schedule record
' keeps no fields of its own; each property reads and writes through the base Getter and Setter
' under a name string, so the name used in a property must match the name listed in
' PropertyDescriptors. The collection first resolves its list and item types from interfaces in
' InitializeClass, then builds table, column, key, code and relationship metadata for
' PRODUCT_CATEGORY in InitializeSchema. Fill narrows the collection's Filter to one key before
' loading, and the typed Add, AddNew, CreateNew and Remove members wrap base calls and cast to the
' category interface. Both types expose a shared PropertyDescriptors function for binding, and the
' collection's version forwards to the item type's version by reflection.
Imports System.Collections
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo

  '====================================================================
  ' Class ProductCancelFeeSchedule
  '====================================================================
  <Serializable(), ComponentModel.Description("Product Cancel Fee Schedule")> Public Class ProductCancelFeeSchedule
    Inherits BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule

#Region " Construction "
    '----------------------------------------------------
    ' Constructor when created standalone
    '----------------------------------------------------
    Public Sub New()
      ' Standalone creation with no container and no data row, which leaves every value to be
      ' assigned through the property setters.
      MyBase.New()
    End Sub

    '----------------------------------------------------
    ' Constructor when created within a collection
    '----------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object joins the container but starts without loaded
      ' column values.
      MyBase.New(Container, Nothing)
    End Sub

    '----------------------------------------------------
    ' Constructor when populated from a DB row 
    '----------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Same as the container constructor except that the base receives a DataRow whose columns
      ' supply the initial values.
      MyBase.New(Container, Row)
    End Sub

    '----------------------------------------------------
    ' Constructor when loading a clone of itself from serialized state
    '   Notes: required to keep schema intact
    '----------------------------------------------------
    Public Sub New(ByVal Schema As ISchema)
      ' Hands the given schema straight to the base, so a clone shares the property metadata of
      ' the object it was taken from.
      MyBase.New(Schema)
    End Sub

    '----------------------------------------------------
    ' Constructor used during deserialization
    '----------------------------------------------------
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Standard serialization constructor signature; the base restores state from info, which is
      ' why the class carries the Serializable attribute.
      MyBase.New(info, context)
    End Sub
#End Region

#Region " ContainerType "
    '----------------------------------------------------
    ' Return the name of the collection type for this object
    '----------------------------------------------------
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Names the collection type that holds these objects; it is a fixed type, not one resolved
        ' through App.GetAPITypeForInterface as the collection below does.
        Return GetType(CALNENIX.API.Generated.ProductInfo.ProductCancelFeeSchedules)
      End Get
    End Property
#End Region

#Region " Business Properties "
#Region " OrganizationId "
    '----------------------------------------------------
    ' Declaration for Getter/Setter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.OrganizationId
      Get
        ' The string key must match the property name exactly, because Getter looks the value up
        ' by this name and PropertyDescriptors sorts by the same names.
        Return CStr(Getter("OrganizationId"))
      End Get
      Set
        ' Stores the value under the same key the getter reads, so a renamed key here would split
        ' reads and writes onto different entries.
        Setter("OrganizationId", Value)
      End Set
    End Property
#End Region

#Region " OrganizationUnitId "
    '----------------------------------------------------
    ' Declaration for Getter/Setter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
      Set
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
#End Region

#Region " ScheduleId "
    '----------------------------------------------------
    ' Declaration for Getter/Setter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable Property ScheduleId() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.ScheduleId
      Get
        Return CStr(Getter("ScheduleId"))
      End Get
      Set
        Setter("ScheduleId", Value)
      End Set
    End Property
#End Region

#Region " ActiveFlag "
    '----------------------------------------------------
    ' Declaration for Getter/Setter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.ActiveFlag
      Get
        ' CBool turns Nothing into False, so an unset flag reads as inactive; a value that cannot
        ' convert to Boolean raises InvalidCastException.
        Return CBool(Getter("ActiveFlag"))
      End Get
      Set
        Setter("ActiveFlag", Value)
      End Set
    End Property
#End Region

#Region " Description "
    '----------------------------------------------------
    ' Declaration for Getter/Setter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable Property Description() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.Description
      Get
        Return CStr(Getter("Description"))
      End Get
      Set
        Setter("Description", Value)
      End Set
    End Property
#End Region

#Region " CancelFeeBasisCode "
    '----------------------------------------------------
    ' Declaration for Codes (depending on CodeDisplayMode)
    '----------------------------------------------------
    Public Overridable Property CancelFeeBasisCode() As ICode Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.CancelFeeBasisCode
      Get
        ' Returns the code object itself, while CancelFeeBasisCodeString reads the same stored key
        ' in string form.
        Return CType(Getter("CancelFeeBasisCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CancelFeeBasisCode", Value)
      End Set
    End Property
    '----------------------------------------------------
    ' Declaration for Code Handling (depending on CodeDisplayMode)
    '----------------------------------------------------
    Public Property CancelFeeBasisCodeString() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.CancelFeeBasisCodeString
      Get
        ' Reads the same key as CancelFeeBasisCode but passes True as Getter's second argument,
        ' and then converts the result to a String.
        Return CStr(Getter("CancelFeeBasisCode", True))
      End Get
      Set(ByVal Value As String)
        ' Looks up Value in the list that belongs to the current code object and stores the
        ' matching entry as a new code object, so a code must already be present before this
        ' setter can run.
        Me.CancelFeeBasisCode = Me.CancelFeeBasisCode.List.Item(Value).ToCodeObject()
      End Set
    End Property
#End Region

#Region " CancelFeeBasisUnitCode "
    '----------------------------------------------------
    ' Declaration for Codes (depending on CodeDisplayMode)
    '----------------------------------------------------
    Public Overridable Property CancelFeeBasisUnitCode() As ICode Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.CancelFeeBasisUnitCode
      Get
        Return CType(Getter("CancelFeeBasisUnitCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CancelFeeBasisUnitCode", Value)
      End Set
    End Property
    '----------------------------------------------------
    ' Declaration for Code Handling (depending on CodeDisplayMode)
    '----------------------------------------------------
    Public Property CancelFeeBasisUnitCodeString() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.CancelFeeBasisUnitCodeString
      Get
        ' Same pattern as CancelFeeBasisCodeString: the same stored key is read with True as
        ' Getter's second argument.
        Return CStr(Getter("CancelFeeBasisUnitCode", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the string through the current unit code's list, so this setter also needs an
        ' existing CancelFeeBasisUnitCode to reach that list.
        Me.CancelFeeBasisUnitCode = Me.CancelFeeBasisUnitCode.List.Item(Value).ToCodeObject()
      End Set
    End Property
#End Region

#Region " AddedBy "
    '----------------------------------------------------
    ' Declaration for Getter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.AddedBy
      Get
        ' Read-only here; the class offers no setter for the audit fields, so any value comes from
        ' loaded data or from the base class.
        Return CStr(Getter("AddedBy"))
      End Get
    End Property
#End Region

#Region " AddedOn "
    '----------------------------------------------------
    ' Declaration for Getter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.AddedOn
      Get
        ' CDate turns Nothing into the default Date value, so an unset AddedOn reads as that
        ' default rather than failing.
        Return CDate(Getter("AddedOn"))
      End Get
    End Property
#End Region

#Region " ChangedBy "
    '----------------------------------------------------
    ' Declaration for Getter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property
#End Region

#Region " ChangedOn "
    '----------------------------------------------------
    ' Declaration for Getter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property
#End Region

#Region " ConcurrencyId "
    '----------------------------------------------------
    ' Declaration for Getter (dimension and conversion for return type may vary)
    '----------------------------------------------------
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.ConcurrencyId
      Get
        ' CLng turns Nothing into 0; for example, an object that has never been loaded reports a
        ' ConcurrencyId of 0.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property
#End Region

#Region " ScheduleDetail "
    '----------------------------------------------------
    ' Declaration for Getter/Setter having one Lists
    '----------------------------------------------------
    Public Overridable ReadOnly Property ScheduleDetail() As CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetails Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.ScheduleDetail
      Get
        ' Child list exposed read-only; callers change its contents through the returned
        ' collection, not by replacing the list.
        Return CType(Getter("ScheduleDetail"), CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetails)
      End Get
    End Property
#End Region

#Region " ProductScheduleInfo "
    '----------------------------------------------------
    ' Declaration for Getter/Setter having one Lists
    '----------------------------------------------------
    Public Overridable ReadOnly Property ProductScheduleInfo() As CALNENIX.API.ProductInfo.IProductCancelFees Implements CALNENIX.API.ProductInfo.IProductCancelFeeSchedule.ProductScheduleInfo
      Get
        ' Second child list; like ScheduleDetail it is left out of the PropertyDescriptors sort
        ' order.
        Return CType(Getter("ProductScheduleInfo"), CALNENIX.API.ProductInfo.IProductCancelFees)
      End Get
    End Property
#End Region


#End Region

#Region " PropertyDescriptors "
    '----------------------------------------------------
    ' Return a collection of Property Descriptors (depending of defined sort order)
    '----------------------------------------------------
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim oProperties As ComponentModel.PropertyDescriptorCollection
      ' A single-element array, index 0 only, holding the attribute filter passed to the type
      ' cache.
      Dim Attribs(0) As Attribute
      ' VB array bounds are upper indices, so (11) gives twelve slots, 0 through 11, one per
      ' scalar property named below.
      Dim oDescriptors(11) As String

      ' The order of these names sets the display order of the bound columns; names must match the
      ' property names exactly to take effect.
      oDescriptors(0) = "OrganizationId"
        oDescriptors(1) = "OrganizationUnitId"
        oDescriptors(2) = "ScheduleId"
        oDescriptors(3) = "ActiveFlag"
        oDescriptors(4) = "Description"
        oDescriptors(5) = "CancelFeeBasisCode"
        oDescriptors(6) = "CancelFeeBasisUnitCode"
        oDescriptors(7) = "AddedBy"
        oDescriptors(8) = "AddedOn"
        oDescriptors(9) = "ChangedBy"
        oDescriptors(10) = "ChangedOn"
        oDescriptors(11) = "ConcurrencyId"
      ' Marks the filter as Bindable(True), which App.TypeCache.GetProperties receives as the
      ' attribute set to select properties.
      Attribs(0) = New ComponentModel.BindableAttribute(True)
      ' Properties are taken from the type that App resolves for the interface, not from this
      ' class directly, so a different registered type would supply them.
      oProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductCancelFeeSchedule)), Attribs)

      ' PropertyDescriptorCollection.Sort places the named descriptors first in array order and
      ' sorts any remaining ones by the default order, so ScheduleDetail and ProductScheduleInfo,
      ' if returned, follow ConcurrencyId.
      Return oProperties.Sort(oDescriptors)
    End Function
#End Region

  End Class

  '====================================================================
  ' Collection class handling ProductCategory objects
  '====================================================================
  <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of ProductCategory objects.")> _
  Public Class ProductCategories
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProductCategories

#Region " Construction "
    '----------------------------------------------------
    ' Constructor when created standalone 
    '----------------------------------------------------
    Public Sub New()
      MyBase.New()
    End Sub

    '----------------------------------------------------
    ' Constructor used during standalone creation and deserialization
    '----------------------------------------------------
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Keys the collection to an organization and organization unit pair, passed unchanged to the
      ' base.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    '----------------------------------------------------
    ' Constructor when created as part of a parent/child relationship 
    '----------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' Used when the collection is a child list of ParentObject; Name is the list name, which
      ' InitializeClass keeps if it is not empty.
      MyBase.New(Name, ParentObject)
    End Sub

    '----------------------------------------------------
    ' Constructor used during deserialization
    '----------------------------------------------------
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " InitializeClass "
    '----------------------------------------------------
    ' Initialize class-specific values
    '----------------------------------------------------
    Protected Overrides Sub InitializeClass()
      ' Only fills in a default name when none was given, so a name supplied by the parent/child
      ' constructor survives.
      If Name.Length = 0 Then Name = "ProductCategories"
      CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
      _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductCategories)
      ' The concrete list type is looked up from the interface instead of being named, so
      ' _ListInterface must be set before this call.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductCategory)
      ' Same lookup for the item type; AddNew, CreateNew and PropertyDescriptors all work with
      ' instances of the type resolved here.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Items "
    '----------------------------------------------------
    ' Make items available as a standard IList
    '----------------------------------------------------
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductCategory Implements CALNENIX.API.ProductInfo.IProductCategories.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing; with three items, 3 and -1 both
        ' give Nothing, and 2 gives the last item. And evaluates both comparisons, which is
        ' harmless here because neither has side effects.
        If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductCategory)
        Return Nothing
      End Get
    End Property
#End Region

#Region " Fill/Load "
    '----------------------------------------------------
    ' Load method with all primary keys as arguments.
    '----------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal ProductCategoryId As Long)
      ' Clears earlier criteria first so that a repeated Fill does not combine the previous key
      ' with the new one.
      Filter.Reset()
      Filter.Add("ProductCategoryId", ProductCategoryId)
      ' Calls the parameterless base Fill, which runs with the single ProductCategoryId criterion
      ' just set.
      Fill()
    End Sub

#End Region

#Region " Add "
    '----------------------------------------------------
    ' Add new or existing entity to collection (Bubble up to make strongly typed collection)
    '----------------------------------------------------
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductCategory) As Integer Implements CALNENIX.API.ProductInfo.IProductCategories.Add
      MyBase.Add(Item)
      ' Returns Count - 1 as the item's index, which is its true position only if MyBase.Add put
      ' the item at the end; for example, adding to three items returns 3.
      Return Count - 1
    End Function
#End Region

#Region " AddNew "
    '----------------------------------------------------
    ' Add new entity to collection (Bubble up to make strongly typed collection)
    '----------------------------------------------------
    Public Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductCategory Implements CALNENIX.API.ProductInfo.IProductCategories.AddNew
      ' Casts the base result to the category interface; an item type that did not implement it
      ' would raise InvalidCastException here.
      Return CType(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductCategory)
    End Function
#End Region

#Region " CreateNew "
    '----------------------------------------------------
    ' Create a new entity initialized to prepare it for adding to this collection
    '----------------------------------------------------
    Public Overloads Function CreateNew() As CALNENIX.API.ProductInfo.IProductCategory Implements CALNENIX.API.ProductInfo.IProductCategories.CreateNew
      ' Builds the object through the base helper, which owns the item type resolved in
      ' InitializeClass.
      Dim oResult As IBusinessObject = MyBase.BaseCreateNew()
      ' The object is flagged as new before it is returned; how the base treats that flag when
      ' saving is decided outside this method.
      oResult.IsNewObjectFlag = True
      Return CType(oResult, CALNENIX.API.ProductInfo.IProductCategory)
    End Function
#End Region

#Region " Remove "
    '----------------------------------------------------
    ' Mark an entity object such that it is removed when saving
    '----------------------------------------------------
    Public Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductCategory) Implements CALNENIX.API.ProductInfo.IProductCategories.Remove
      ' Casts to IBusinessObject so the call binds to the base Remove rather than recursing into
      ' this overload.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region

#Region " InitializeSchema "
    '----------------------------------------------------
    ' Initialize the metadata for this collection/class
    '----------------------------------------------------
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema
      Dim oResourceId As Core.LongValuePropertyInfo
      Dim oConcurrencyProperty As Core.LongValuePropertyInfo
      Dim oAddedBy As Core.StringValuePropertyInfo
      Dim oAddedOn As Core.DateValuePropertyInfo
      Dim oChangedBy As Core.StringValuePropertyInfo
      Dim oChangedOn As Core.DateValuePropertyInfo
      Dim oCategory As Core.CodePropertyInfo
      Dim oProductId As Core.LongValuePropertyInfo
        Dim oSubCategories As Core.ListPropertyInfo

      ' Every piece of metadata below is attached to this one schema, which is registered only at
      ' the end through Schemas.Add.
      oSchema = New Schema()
      ' Uses _ListInterface from InitializeClass; if that method has not run yet, FullName is read
      ' from Nothing and fails.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Product Category"
      oSchema.TableName = "PRODUCT_CATEGORY"
        oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      'Property: ProductCategoryId
      Dim oProductCategoryId As New Core.LongValuePropertyInfo()
        With oProductCategoryId
            .Name = "ProductCategoryId"
            .ColumnName = "PRODUCT_CATEGORY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.State
            .Caption = "Product Category ID"
            .Description = "This value property displays the product category ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            ' Writable on insert but read-only on update, so a saved category keeps its ID; the
            ' auto-number flags above set how the ID is generated.
            .IsReadOnly.OnUpdate = True
            ' KeyPosition 1 makes this the first key column, and Fill(ProductCategoryId) filters
            ' on this same property.
            .KeyPosition = 1
            .MinValue = 0
            ' Allows up to twelve decimal digits; for example, 999999999999 is accepted and
            ' 1000000000000 exceeds MaxValue.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Friend
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oProductCategoryId)

        'Property: ProductId
        oProductId = New Core.LongValuePropertyInfo()
        With oProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.State
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            ' Required, and it is also the local side of the Product relationship defined below,
            ' which pairs ProductId with ProductId.
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Friend
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oProductId)

        'Property: AddedBy
        oAddedBy = New Core.StringValuePropertyInfo()
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.State
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' Unlike ChangedBy, AddedBy is marked required, so a category needs an AddedBy value
            ' while ChangedBy may stay empty.
            .IsRequired = True
            ' Twenty characters at most, held in uppercase under the Capitalization rule;
            ' ChangedBy uses the same limits.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Friend
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oAddedBy)

        'Property: AddedOn
        oAddedOn = New Core.DateValuePropertyInfo
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.State
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Friend
            .TypeRef = "datetime"
        End With
        oSchema.Add(oAddedOn)

        'Property: ChangedBy
        oChangedBy = New Core.StringValuePropertyInfo()
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.State
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Friend
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oChangedBy)

        'Property: ChangedOn
        oChangedOn = New Core.DateValuePropertyInfo
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.State
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Friend
            .TypeRef = "datetime"
        End With
        oSchema.Add(oChangedOn)

        'Property: ConcurrencyId
        oConcurrencyProperty = New Core.LongValuePropertyInfo
        With oConcurrencyProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.State
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Friend
            ' CONCURRENCY_ID type reference with the same 0 to 999999999999 range as the numeric
            ' IDs.
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oConcurrencyProperty)

        'Property: ResourceId
        oResourceId = New Core.LongValuePropertyInfo
        With oResourceId
            .Name = "ResourceId"
            .ColumnName = "RESOURCE_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.State
            .Caption = "Resource Id"
            .Description = "This value gives the Resource Id of the Image"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Friend
            ' Not marked required, so a category may have no resource; ResourceInfo relates
            ' through this column.
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oResourceId)

        'Property: Category
        oCategory = New Core.CodePropertyInfo
        With oCategory
            .Name = "Category"
            .ColumnName = "CATEGORY"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            ' Stored as an AppCode; the two CodeParameters below choose the code list with
            ' Subsystem ORD and Type PRODUCT_CATEGORY.
            .Type = GetType(AppCode)
            .Caption = "Category"
            .Description = "This code property displays the Category."
            .IsRequired = True
            ' Like the ID, the category code is fixed once the row exists and can be set only when
            ' the row is created.
            .IsReadOnly.OnUpdate = True
            .AccessModifier = Enumerations.AccessModifiers.Friend
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_CATEGORY", False))
        End With
        oSchema.Add(oCategory)

        'Property: SubCategories
        oSubCategories = New Core.ListPropertyInfo
        With oSubCategories
            .Name = "SubCategories"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductSubCategories)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the different sub-categories."
            .IsValueType = False
            ' Child rows are loaded through the IProductSubCategories collection, matched on
            ' ProductCategoryId on both sides.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductSubCategories)
            .Relationship.MinOccurs = 0
            ' Zero here, unlike the MaxOccurs = 1 on Product and ResourceInfo; the base decides
            ' how zero is read.
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("ProductCategoryId", "ProductCategoryId", True))
            ' Owned, unlike the Associated links to Product and ResourceInfo below, so
            ' sub-categories are tied to this category.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.Friend
        End With
        oSchema.Add(oSubCategories)

        'Property: Product
        Dim oProduct As New Core.ListPropertyInfo
        With oProduct
            .Name = "Product"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Product"
            .Description = "This list property displays the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            ' At most one product per category, reached through ProductId on both sides.
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New Core.RelationshipPair("ProductId", "ProductId", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Associated
            .AccessModifier = Enumerations.AccessModifiers.Friend
        End With
        oSchema.Add(oProduct)

        'Property: ResourceInfo
        Dim oResources As New Core.ListPropertyInfo
        With oResources
            .Name = "ResourceInfo"
            .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationResource)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Resource"
            .Description = "This is the Resource Information for the Image"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationResources)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Links ResourceId to the application resources collection; at most one resource row
            ' is expected.
            .Relationship.Add(New Core.RelationshipPair("ResourceId", "ResourceId", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Associated
            .AccessModifier = Enumerations.AccessModifiers.Friend
        End With
        oSchema.Add(oResources)

        'Property: Subsystem
        Dim oSubsystemCode As New Core.StringValuePropertyInfo
        With oSubsystemCode
            .Name = "Subsystem"
            ' No ColumnName is set, so, unlike every other value property here, Subsystem is
            ' mapped to no table column.
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.State
            .Caption = "Subsystem"
            .Description = "This transient property displays the subsystem."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Friend
        End With
        oSchema.Add(oSubsystemCode)

      ' Registers the finished schema; any property added to oSchema after this line would be
      ' outside the registered metadata.
      Schemas.Add(oSchema)
    End Sub
#End Region

#Region " PropertyDescriptors "
    '----------------------------------------------------
    ' Return a collection of Property Descriptors (depending of defined sort order)
    '----------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Resolves the item type, not the list type, so binding columns describe a single category.
      Dim oType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductCategory))
      ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class be
      ' found; looking up by name alone raises AmbiguousMatchException if several such overloads
      ' exist.
      Dim oInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

      If oInfo Is Nothing Then
        ' Fallback when the item type has no such method: standard TypeDescriptor properties, with
        ' no Bindable filter and no custom sort order.
        Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' A static method is invoked with no instance and no arguments, so only a parameterless
        ' PropertyDescriptors like the one on ProductCancelFeeSchedule fits this call.
        Return CType(oInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class

End Namespace
