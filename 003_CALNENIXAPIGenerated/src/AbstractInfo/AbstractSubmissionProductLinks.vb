' Implements a typed collection of links between abstract submissions and products on top of the
' core BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete types through [Global].App. InitializeSchema then describes the backing table,
' its columns and keys, related collections and a transient value, and registers the result in
' Schemas. InitializeSchema reads _ListInterface, so it depends on InitializeClass having run
' first. The typed members wrap base calls and cast results to IAbstractSubmissionProductLink, and
' Fill(AbstractSubmissionId, ProductId) turns the two key values into Filter entries before
' reusing the base Fill.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo
''' <summary>
''' Serializable pairs with the SerializationInfo constructor below, and ListBindable and Bindable
''' mark the collection as a bindable list for data-binding consumers.
''' </summary>
<Serializable()>
<System.ComponentModel.Description("A collection of Abstract Submission Product Link objects")>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
Public Class AbstractSubmissionProductLinks
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements IAbstractSubmissionProductLinks

#Region "Constructors"

    ''' <summary>
    ''' Standard no parameter constructor.  If this constructor is used the object will not be functional until the OrgId and OrgUnitId objects are set.  You must also call Validate to get the default values.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Standard constructor for collection with a parent.  The collection will not be functional until the OrgId and OrgUnitId objects are set.  You must also call Validate to get the default values.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Standard contstructor for non root collection.
    ''' </summary>
    ''' <param name="Name">The name of this collection.</param>
    ''' <param name="ParentObject">The parent object reference.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' InitializeClass only assigns a default name when Name is empty, so a name passed here is
        ' kept.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This constructor is used for serialization support
    ''' </summary>
    ''' <param name="info">The serialization info stream.</param>
    ''' <param name="context">The serialization context.</param>
    ''' <remarks>This constructor is used for serialization.</remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' All state restoration is left to the base class, and this class adds no fields of its
        ' own to serialize.
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Property Declarations"

#End Region

#Region "ControlShadowProperties"

#End Region

#Region "States"

#End Region

#Region "Initialize class"
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when no name was supplied, so a collection built with
        ' the (Name, ParentObject) constructor keeps its given name.
        If Name.Length = 0 Then
            MyBase.Name = "AbstractSubmissionProductLinks"
        End If
        MyBase.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
        ' _ListInterface must be set before the next line, because the type lookup reads it, and
        ' InitializeSchema later uses its FullName as the schema name.
        MyBase._ListInterface = GetType(IAbstractSubmissionProductLinks)
        ' The concrete list type comes from the application's interface-to-type mapping rather
        ' than from a direct reference to a class.
        MyBase._ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        MyBase._ItemInterface = GetType(IAbstractSubmissionProductLink)
        ' _ItemType is resolved the same way as _ListType, from _ItemInterface just set above;
        ' PropertyDescriptors repeats this lookup on its own because it is Shared.
        MyBase._ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "Indexers"
    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing; for example, with 3 items,
    ''' indexes 0 to 2 return items, while 3 or -1 return Nothing, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAbstractSubmissionProductLink Implements IAbstractSubmissionProductLinks.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                ' DirectCast throws InvalidCastException if the stored object does not implement
                ' IAbstractSubmissionProductLink, rather than returning Nothing.
                Return DirectCast(MyBase.Item(nIndex), IAbstractSubmissionProductLink)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "CustomCode"

#End Region

#Region "Fill"
    ''' <summary>
    ''' This method fills the collection by passing parameter values for the key fields.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionId As Long, ByVal ProductId As Long)
        ' Resetting first discards criteria from any earlier Fill, so the two key filters below
        ' are the only ones applied.
        Filter.Reset()
        ' The key values become strings for the filter, so 12345 is added as "12345"; the filter
        ' names match the schema property names with KeyPosition 1 and 2.
        Filter.Add("AbstractSubmissionId", CStr(AbstractSubmissionId))
        Filter.Add("ProductId", CStr(ProductId))
        ' The parameterless base Fill does the actual loading, using the Filter just built, so
        ' this overload selects by the composite key.
        Fill()
    End Sub

#End Region

#Region "Add"
    ''' <summary>
    ''' The Add method allows you to add an item into the collection.
    ''' </summary>
    ''' <param name="Item">The business object being added.</param>
    ''' <returns>The zero based index value of the element being added.</returns>
    Public Overloads Function Add(ByVal Item As IAbstractSubmissionProductLink) As Integer Implements IAbstractSubmissionProductLinks.Add
        MyBase.Add(Item)
        ' The returned index assumes the base Add appends at the end; with 3 items before the
        ' call, Count becomes 4 and 3 is returned.
        Return Count - 1
    End Function

#End Region

#Region "AddNew"
    ''' <summary>
    ''' AddNew adds a new item into the collection.
    ''' </summary>
    Public Overloads Function AddNew() As IAbstractSubmissionProductLink Implements IAbstractSubmissionProductLinks.AddNew
        ' The base AddNew returns an untyped object, and the cast exposes it through the item
        ' interface, throwing if the configured item type does not implement it.
        Return DirectCast(MyBase.AddNew(), IAbstractSubmissionProductLink)
    End Function
#End Region

#Region "CreateNew"
    ''' <summary>
    ''' Unlike AddNew, this builds the item through BaseCreateNew and explicitly marks it as new
    ''' before returning it.
    ''' </summary>
    Public Overloads Function CreateNew() As IAbstractSubmissionProductLink Implements IAbstractSubmissionProductLinks.CreateNew
        Dim oItem As IBusinessObject
        'call generic routine
        oItem = MyBase.BaseCreateNew()
        'IsNewObjectFlag must be set to True on all created objects
        oItem.IsNewObjectFlag = True
        'now use typesafe cast and return item
        Return DirectCast(oItem, IAbstractSubmissionProductLink)
    End Function
#End Region

#Region "Remove"
    ''' <summary>
    ''' Removes a specified item from the collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IAbstractSubmissionProductLink) Implements IAbstractSubmissionProductLinks.Remove
        ' The base Remove receives the same reference, so the item passed must be the instance
        ' held by the collection.
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema Creation"
    ''' <summary>
    ''' Builds one schema describing the table, its typed columns, related lists and a transient
    ''' value, in that order, then adds it to Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema

        'Create a new schema object
        Schema = New CALNENIX.API.Core.Schema
        ' Uses the list interface's full name, which is only available after InitializeClass has
        ' set _ListInterface; otherwise this line throws NullReferenceException.
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Abstract Submission Product Link"
        Schema.TableName = "ABS_SUBMISSION_PRODUCT_LINK"
        ' Marks the source as a table, and each value property below maps to one of its columns
        ' through ColumnName.
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' Create properties 

#Region "AbstractSubmissionId Property Initialization "
        ' Property public AbstractSubmissionId as Long[]
        Dim AbstractSubmissionIdProp As New CALNENIX.API.Core.LongValuePropertyInfo
        ' First part of the composite key, with KeyPosition 1, required and limited to 0 through
        ' 999999999999, which is twelve nines.
        With AbstractSubmissionIdProp
            .Name = "AbstractSubmissionId"
            .ColumnName = "ABS_SUBMISSION_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Abstract Submission Id"
            .Description = "This value property displays the submission ID of the submission for which the product link is being created."
            .IsValueType = True
            .IsRequired = True
            ' Read-only on update, so the submission part of the key is fixed once the row exists,
            ' while ProductId has no such setting.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AbstractSubmissionIdProp)
#End Region
#Region "ProductId Property Initialization "
        ' Property public ProductId as Long[]
        Dim ProductIdProp As New CALNENIX.API.Core.LongValuePropertyInfo
        ' Second part of the composite key, with KeyPosition 2 and the same 0 to 999999999999
        ' range as AbstractSubmissionId, but not read-only on update.
        With ProductIdProp
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Product Id"
            .Description = "This value property displays the product ID of the product for which the submission authors wish their submission to be considered for either presentation or publication.  "
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ProductIdProp)
#End Region
#Region "ParentProduct Property Initialization "
        ' Property public ParentProduct as String[]
        Dim ParentProductProp As New CALNENIX.API.Core.StringValuePropertyInfo
        ' Required text of at most 24 characters, sharing the PRODUCT_CODE type reference with
        ' ProductCode below.
        With ParentProductProp
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Parent Product"
            .Description = "This value property displays the parent product of the product selected for the submission."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        Schema.Add(ParentProductProp)
#End Region
#Region "ProductCode Property Initialization "
        ' Property public ProductCode as String[]
        Dim ProductCodeProp As New CALNENIX.API.Core.StringValuePropertyInfo
        With ProductCodeProp
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Product Code"
            .Description = "This value property displays the product code of the product selected for the submissoin.  "
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        Schema.Add(ProductCodeProp)
#End Region
#Region "Subsystem Property Initialization "
        ' Property public Subsystem as String[]
        Dim SubsystemProp As New CALNENIX.API.Core.StringValuePropertyInfo
        ' Required code of at most 4 characters, and the Upper capitalization rule is set so its
        ' value is stored in upper case.
        With SubsystemProp
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Subsystem"
            .Description = "This value property displays the  subsystem of the product selected for the submission.  "
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 4
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        Schema.Add(SubsystemProp)
#End Region
#Region "AddedOn Property Initialization "
        ' Property public AddedOn as DateTime[]
        Dim AddedOnProp As New CALNENIX.API.Core.DateValuePropertyInfo
        ' AddedOn and AddedBy are required, while ChangedOn and ChangedBy below are not, so a row
        ' can exist with no change columns filled.
        With AddedOnProp
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOnProp)
#End Region
#Region "AddedBy Property Initialization "
        ' Property public AddedBy as String[]
        Dim AddedByProp As New CALNENIX.API.Core.StringValuePropertyInfo
        ' User ID of at most 20 characters with an upper-case rule; ChangedBy uses the same limits
        ' but is optional.
        With AddedByProp
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the user ID of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedByProp)
#End Region
#Region "ChangedOn Property Initialization "
        ' Property public ChangedOn as DateTime[]
        Dim ChangedOnProp As New CALNENIX.API.Core.DateValuePropertyInfo
        ' Same date type and "datetime" type reference as AddedOn, but IsRequired is not set.
        With ChangedOnProp
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOnProp)
#End Region
#Region "ChangedBy Property Initialization "
        ' Property public ChangedBy as String[]
        Dim ChangedByProp As New CALNENIX.API.Core.StringValuePropertyInfo
        With ChangedByProp
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "This value property displays the user ID of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedByProp)
#End Region
#Region "ConcurrencyId Property Initialization "
        ' Property public ConcurrencyId as Long[]
        Dim ConcurrencyIdProp As New CALNENIX.API.Core.LongValuePropertyInfo
        ' Required number with the same 0 to 999999999999 range as the ID columns, but it has no
        ' KeyPosition and so is not part of the key.
        With ConcurrencyIdProp
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyIdProp)
#End Region

        ' Create the List properties which reference other collections

#Region "AbstractSubmissionInfo Property Initialization "
        ' Property public AbstractSubmissionInfo as AbstractSubmission[]
        Dim AbstractSubmissionInfoProp As New CALNENIX.API.Core.ListPropertyInfo
        ' Lookup to at most one submission, with MinOccurs 0 and MaxOccurs 1, declared as the item
        ' interface while the target is the submissions collection interface.
        With AbstractSubmissionInfoProp
            .Name = "AbstractSubmissionInfo"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmission)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays information about the submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Matches this row's AbstractSubmissionId to the submission's AbstractSubmissionId,
            ' and with ValuePropogationFlags.None no value is pushed between them.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Infosource
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(AbstractSubmissionInfoProp)
#End Region
#Region "ProductInfo Property Initialization "
        ' Property public ProductInfo as Product[]
        Dim ProductInfoProp As New CALNENIX.API.Core.ListPropertyInfo
        ' Mirrors AbstractSubmissionInfo, but for the product: an Infosource lookup of at most one
        ' product joined on ProductId with no propagation.
        With ProductInfoProp
            .Name = "ProductInfo"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays information about the linked product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Infosource
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(ProductInfoProp)
#End Region
#Region "ProductFiles Property Initialization "
        ' Property public ProductFiles as ProductFiles[]
        Dim ProductFilesProp As New CALNENIX.API.Core.ListPropertyInfo
        ' A Child relationship with MaxOccurs 0, unlike the two lookups with MaxOccurs 1, and its
        ' Type is the collection interface rather than an item interface.
        With ProductFilesProp
            .Name = "ProductFiles"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductFiles)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Product Files"
            .Description = "This list property displays information about any files attached to the linked product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductFiles)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' SourceToTarget is set here instead of None, so ProductId is flagged to flow from
            ' this link to its child file rows.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.SourceToTarget))
            .Relationship.RelationshipType = RelationshipTypeEnum.Child
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(ProductFilesProp)
#End Region
#Region "ProductRelatedCustomers Property Initialization "
        ' Property public ProductRelatedCustomers as ProductRelatedCustomers[]
        Dim ProductRelatedCustomersProp As New CALNENIX.API.Core.ListPropertyInfo
        ' Child list keyed on two pairs, so related customers are matched on both ProductId and
        ' AbstractSubmissionId, each flagged SourceToTarget.
        With ProductRelatedCustomersProp
            .Name = "ProductRelatedCustomers"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductRelatedCustomers)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Product Related Customers"
            .Description = "This list property displays customer information of customers related to the product,"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRelatedCustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.SourceToTarget))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, ValuePropogationFlags.SourceToTarget))
            .Relationship.RelationshipType = RelationshipTypeEnum.Child
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(ProductRelatedCustomersProp)
#End Region

        ' Create Transient properties 

#Region "AbstractTitle Property Initialization "
        ' Property public AbstractTitle as String[]
        Dim AbstractTitleProp As New CALNENIX.API.Core.StringValuePropertyInfo
        ' Has no ColumnName, TypeRef or IsRequired, unlike the table-backed values above, so this
        ' schema maps it to no column of ABS_SUBMISSION_PRODUCT_LINK.
        With AbstractTitleProp
            .Name = "AbstractTitle"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "AbstractTitle"
            .Description = "This transient property displays the Abstract's Title."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(AbstractTitleProp)
#End Region


        ' Add this list's schema to the collection of schemas.
        Schemas.Add(Schema)
    End Sub

#End Region

#Region "PropertyDescriptors"
    ''' <summary>
    ''' Shared, so it resolves the item type from the application mapping on every call instead of
    ''' using the instance's _ItemType.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim TypeInfo As Type
        Dim Method As System.Reflection.MethodInfo

        TypeInfo = [Global].App.GetAPITypeForInterface(GetType(IAbstractSubmissionProductLink))
        ' FlattenHierarchy lets a public static PropertyDescriptors on a base type qualify; if the
        ' type has more than one overload with this name, GetMethod throws
        ' AmbiguousMatchException.
        Method = TypeInfo.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' Without a custom method, the standard reflected properties of the item type are
        ' returned; with one, it is invoked with no instance and no arguments, so it must be
        ' parameterless and return a PropertyDescriptorCollection.
        If Method Is Nothing Then
            'no custom descriptors implemented, return the default
            Return System.ComponentModel.TypeDescriptor.GetProperties(TypeInfo)
        Else
            'return the results of the custom PropertyDescriptors function
            Return DirectCast(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region

End Class
End Namespace
