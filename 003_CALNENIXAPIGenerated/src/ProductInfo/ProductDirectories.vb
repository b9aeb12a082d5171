' Provides a serializable, data-bindable collection of product directory items built on the shared
' business object collection base. InitializeClass names the collection and resolves the concrete
' list and item types from their interfaces through the application's type lookup.
' InitializeSchema then maps each item property to a column of the PRODUCT_DIRECTORY table and
' adds a list relationship to a web product listing. The typed Item, Fill, Add, AddNew, CreateNew
' and Remove members cast between the item interface and IBusinessObject around the base calls.
' The shared PropertyDescriptors method hands binding metadata off to the resolved item type when
' it can.
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports RO = CALNENIX.API.ProductInfo

Namespace ProductInfo
<Serializable()>
<System.ComponentModel.Description("A collection of Product Directory objects")>
<System.ComponentModel.ListBindableAttribute(True), _
System.ComponentModel.BindableAttribute(True)>
Public Class ProductDirectories : Inherits BusinessObjectCollection
    Implements RO.IProductDirectories


    ''' <summary>
    ''' The constructors add no logic of their own and pass their arguments straight to the base
    ''' collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This has the standard serialization constructor signature, so the runtime can rebuild a
    ''' serialized collection; the restoring itself is left entirely to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up the identity and type information that the rest of the class relies on:
    ''' InitializeSchema reads _ListInterface.FullName, so that field must already be set when the
    ''' schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept, and only an empty name falls back to the default, so
        ' a collection created with an explicit Name keeps it.
        If Me.Name.Length = 0 Then
            Me.Name = "ProductDirectories"
        End If
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
        ' Each interface is stored first and then passed to GetAPITypeForInterface, so the
        ' concrete list and item classes are whatever that lookup returns for the interface rather
        ' than fixed here.
        _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductDirectories)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductDirectory)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Unlike a plain list indexer, an out-of-range index returns Nothing instead of throwing; with
    ''' 3 items, nIndex 0 to 2 returns an item, while -1 or 3 returns Nothing, so callers must check
    ''' the result.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As RO.IProductDirectory Implements RO.IProductDirectories.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                ' DirectCast throws InvalidCastException if the stored object does not implement
                ' IProductDirectory, rather than returning Nothing.
                Return DirectCast(MyBase.Item(nIndex), RO.IProductDirectory)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads by a single id: the filter is cleared, one condition on ProductDirectoryId is added,
    ''' and the parameterless base Fill does the load, e.g. Fill(42) filters ProductDirectoryId on
    ''' the string "42".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductDirectoryId As Long) Implements RO.IProductDirectories.Fill
        ' Reset runs first so that the load uses only the id condition and not conditions left in
        ' Filter from an earlier call.
        Filter.Reset()
        Filter.Add("ProductDirectoryId", CStr(ProductDirectoryId))
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns the index of the last item after the base add, which is the new item's position when
    ''' the base appends; with 2 items beforehand it returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As RO.IProductDirectory) As Integer Implements RO.IProductDirectories.Add
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Delegates creation and adding to the base AddNew and only narrows the result to the item
    ''' interface; the cast fails with an exception if the base yields an object of another type.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductDirectory Implements RO.IProductDirectories.AddNew
        Return DirectCast(MyBase.AddNew(), RO.IProductDirectory)
    End Function

    ''' <summary>
    ''' Creates the item through BaseCreateNew instead of AddNew and sets IsNewObjectFlag itself
    ''' before returning it as the item interface.
    ''' </summary>
    Overloads Function CreateNew() As CALNENIX.API.ProductInfo.IProductDirectory Implements RO.IProductDirectories.CreateNew
        Dim o As IBusinessObject = MyBase.BaseCreateNew()
        o.IsNewObjectFlag = True
        Return DirectCast(o, RO.IProductDirectory)
    End Function
    Public Overloads Sub Remove(ByVal Item As RO.IProductDirectory) Implements RO.IProductDirectories.Remove
        ' The item is only cast to IBusinessObject here; any lookup or removal logic is in the
        ' base Remove.
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds one schema, named after the list interface's full name and bound to the
    ''' PRODUCT_DIRECTORY table, then fills it with one property description per item property
    ''' before registering it.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim mSchema As ISchema
        mSchema = New Schema()
        mSchema.Name = _ListInterface.FullName
        mSchema.ItemCaption = "Product Directory"
        mSchema.TableName = "PRODUCT_DIRECTORY"
        mSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

' One local per schema property; each is created, configured in a With block and added to mSchema
' below.
Dim mAddedByProperty as StringValuePropertyInfo
Dim mAddedOnProperty as DateValuePropertyInfo
Dim mChangedByProperty as StringValuePropertyInfo
Dim mChangedOnProperty as DateValuePropertyInfo
Dim mConcurrencyIdProperty as DecimalValuePropertyInfo
Dim mDescriptionProperty as StringValuePropertyInfo
Dim mProductDirectoryIdProperty as LongValuePropertyInfo
Dim mSearchTerm1Property as StringValuePropertyInfo
Dim mSearchTerm1typeCodeProperty as CodePropertyInfo
Dim mSearchTerm2Property as StringValuePropertyInfo
Dim mSearchTerm2typeCodeProperty as CodePropertyInfo


Dim mProductListingProperty As ListPropertyInfo

                    '-----------------------
                    'ProductDirectoryId
                    '-----------------------
                    mProductDirectoryIdProperty = New LongValuePropertyInfo
                    ' The id is the key at position 1, required and auto-numbered, with a 12-digit
                    ' range of -999999999999 to 999999999999, far narrower than Int64's own
                    ' limits.
                    With mProductDirectoryIdProperty
                        .Name = "ProductDirectoryId"
                        .ColumnName = "PRODUCT_DIRECTORY_ID"
                        .Type = GetType(System.Int64)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Product Directory Id"
                        .Description = "Product Directory Id"
                        .IsValueType = true
                        .IsAutoNumbered = true
                        .IsRequired = true
        .KeyPosition = 1
                        .MinValue = -999999999999
                        .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "NUMERIC_ID"
                    End With
        mSchema.Add(mProductDirectoryIdProperty)


                    '-----------------------
                    'SearchTerm1
                    '-----------------------
                    mSearchTerm1Property = New StringValuePropertyInfo
                    ' SearchTerm1 is required and offered for advanced search, with a maximum
                    ' length of 8000 characters.
                    With mSearchTerm1Property
                        .Name = "SearchTerm1"
                        .ColumnName = "SEARCH_TERM1"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Search Term1"
                        .Description = "Search Term1"
                        .IsValueType = true
                        .IsRequired = true
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = true
                    End With
        mSchema.Add(mSearchTerm1Property)

                    '-----------------------
                    'SearchTerm2
                    '-----------------------
                    mSearchTerm2Property = New StringValuePropertyInfo
                    ' SearchTerm2 matches SearchTerm1 except that it is not marked required.
                    With mSearchTerm2Property
                        .Name = "SearchTerm2"
                        .ColumnName = "SEARCH_TERM2"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Search Term2"
                        .Description = "Search Term2"
                        .IsValueType = true
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = true
                    End With
        mSchema.Add(mSearchTerm2Property)

                    '-----------------------
                    'Description
                    '-----------------------
                    mDescriptionProperty = New StringValuePropertyInfo
                    ' Description is required but, unlike the search terms, is not offered for
                    ' advanced search.
                    With mDescriptionProperty
                        .Name = "Description"
                        .ColumnName = "DESCRIPTION"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Description"
                        .Description = "Description"
                        .IsValueType = true
                        .IsRequired = true
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "varchar"
                    End With
        mSchema.Add(mDescriptionProperty)

                    '-----------------------
                    'AddedBy
                    '-----------------------
                    mAddedByProperty = New StringValuePropertyInfo
                    ' The audit columns ADDOPER and ADDDATE are both marked required, while their
                    ' change counterparts MODOPER and MODDATE below are not.
                    With mAddedByProperty
                        .Name = "AddedBy"
                        .ColumnName = "ADDOPER"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Added By"
                        .Description = "Added By"
                        .IsValueType = true
                        .IsRequired = true
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "varchar"
                    End With
        mSchema.Add(mAddedByProperty)

                    '-----------------------
                    'AddedOn
                    '-----------------------
                    mAddedOnProperty = New DateValuePropertyInfo
                    With mAddedOnProperty
                        .Name = "AddedOn"
                        .ColumnName = "ADDDATE"
                        .Type = GetType(System.DateTime)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Added On"
                        .Description = "Added On"
                        .IsValueType = true
                        .IsRequired = true
            ' DateTime.Today.Date is evaluated once, when this schema is built, so the default is
            ' that day's date and not the date on which a later item is created.
            .DefaultValue = DateTime.Today.Date
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "datetime"
                    End With
        mSchema.Add(mAddedOnProperty)

                    '-----------------------
                    'ChangedBy
                    '-----------------------
                    mChangedByProperty = New StringValuePropertyInfo
                    With mChangedByProperty
                        .Name = "ChangedBy"
                        .ColumnName = "MODOPER"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Changed By"
                        .Description = "Changed By"
                        .IsValueType = true
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "varchar"
                    End With
        mSchema.Add(mChangedByProperty)

                    '-----------------------
                    'ChangedOn
                    '-----------------------
                    mChangedOnProperty = New DateValuePropertyInfo
                    With mChangedOnProperty
                        .Name = "ChangedOn"
                        .ColumnName = "MODDATE"
                        .Type = GetType(System.DateTime)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Changed On"
                        .Description = "Changed On"
                        .IsValueType = true
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "datetime"
                    End With
        mSchema.Add(mChangedOnProperty)

                    '-----------------------
                    'ConcurrencyId
                    '-----------------------
                    mConcurrencyIdProperty = New DecimalValuePropertyInfo
                    ' ConcurrencyId is a required decimal with the same 12-digit range as the id.
                    With mConcurrencyIdProperty
                        .Name = "ConcurrencyId"
                        .ColumnName = "CONCURRENCY_ID"
                        .Type = GetType(System.Decimal)
                        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                        .Caption = "Concurrency Id"
                        .Description = "Concurrency Id"
                        .IsValueType = true
                        .IsRequired = true
                        .MinValue = -999999999999
                        .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .TypeRef = "numeric"
                    End With
        mSchema.Add(mConcurrencyIdProperty)

                    '-----------------------
                    'SearchTerm1typeCode
                    '-----------------------
                    mSearchTerm1typeCodeProperty = New CodePropertyInfo
                    ' Both type-code properties are code lookups of type AppCode that pass the
                    ' same "Type" parameter, "SEARCH_TERM_TYPE"; the first is required and the
                    ' second is not, mirroring the two search terms.
                    With mSearchTerm1typeCodeProperty
                        .Name = "SearchTerm1typeCode"
                        .ColumnName = "SEARCH_TERM1TYPE_CODE"
                        .IsValueType = true
                        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                        .Type = GetType(AppCode)
                        .Caption = "Search Term1type Code"
                        .Description = "Search Term1type Code"
                        .IsRequired = true
        .IsAvailableforAdvancedSearch = true
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .Parameters.Add(New CodeParameter("Type", "SEARCH_TERM_TYPE", False))
                    End With
        mSchema.Add(mSearchTerm1typeCodeProperty)

                    '-----------------------
                    'SearchTerm2typeCode
                    '-----------------------
                    mSearchTerm2typeCodeProperty = New CodePropertyInfo
                    With mSearchTerm2typeCodeProperty
                        .Name = "SearchTerm2typeCode"
                        .ColumnName = "SEARCH_TERM2TYPE_CODE"
                        .IsValueType = true
                        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                        .Type = GetType(AppCode)
                        .Caption = "Search Term2type Code"
                        .Description = "Search Term2type Code"
        .IsAvailableforAdvancedSearch = true
                    .AccessModifier = Enumerations.AccessModifiers.Public
                        .Parameters.Add(New CodeParameter("Type", "SEARCH_TERM_TYPE", False))
                    End With
        mSchema.Add(mSearchTerm2typeCodeProperty)

                    '-----------------------
                    'ProductListing
                    '-----------------------
                    mProductListingProperty = New ListPropertyInfo
                    ' ProductListing has no column name: it is a list property linking each
                    ' directory, through a unidirectional master-detail relationship, to a
                    ' collection of the web product view list interface.
                    With mProductListingProperty
                        .Name = "ProductListing"
                        .Type = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
                        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                        .Caption = "Web Enabled Product Listing"
                        .Description = "Web Enabled Product Listing"
                        .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.UnidirectionalMasterDetail
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    End With
        mSchema.Add(mProductListingProperty)

        ' The schema becomes part of the collection only once it is added here, so every property
        ' must be added to mSchema before this line.
        Schemas.Add(mSchema)
    End Sub

        ''' <summary>
        ''' Returns binding metadata for the item type: it resolves the concrete item type, calls
        ''' that type's own public shared PropertyDescriptors if it has one, and otherwise falls
        ''' back to TypeDescriptor.GetProperties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim mi As System.Reflection.MethodInfo
        Dim APIType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductDirectory))
        ' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors declared
        ' on a base class of the resolved type.
        mi = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
            ' The target is Nothing because the method is shared, and there are no arguments; if
            ' the resolved type is ProductDirectory, this returns its sorted descriptor list.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class
End Namespace
