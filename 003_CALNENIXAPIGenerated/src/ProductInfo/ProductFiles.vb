' Keeps a typed, bindable collection of product file records stored in the PRODUCT_FILE table,
' built on BusinessObjectCollection. InitializeClass sets the collection name and namespace and
' looks up the concrete list and item types for the IProductFiles and IProductFile interfaces
' through App. InitializeSchema then describes each item property, its column, limits and key
' position, and a Product association. The typed members Item, Add, AddNew, CreateNew and Remove
' cast to and from IProductFile and hand the work to the base class. The Fill overload sets a
' filter on the three key columns before the inherited Fill runs.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo
''' <summary>
''' Serializable goes with the serialization constructor below, and Bindable and ListBindable let
''' the collection act as a data-binding list source.
''' </summary>
<Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of ProductFile objects.")> _
<System.ComponentModel.ListBindable(True)> _
Public Class ProductFiles
    Inherits BusinessObjectCollection
    Implements IProductFiles

#Region " New() "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A collection created with a non-empty name keeps that name, because InitializeClass only
    ''' supplies a default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' The formatter calls this constructor when it deserializes a ProductFiles, and the stored
    ''' state is handed to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Order matters here: each interface field is set before it is passed to
    ''' App.GetAPITypeForInterface, and InitializeSchema later reads _ListInterface.FullName, so
    ''' that field must already be set when the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then
            Name = "ProductFiles"
        End If
        CALNENIXNamespace = NamespaceEnum.ProductInfo
        _ListInterface = GetType(IProductFiles)
        ' The concrete list type comes from App's mapping for the interface and is not fixed in
        ' this class, so the class App returns is the one used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IProductFile)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Public Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This property returns a ProductFile based on its index.
    ''' </summary>
    ''' <value>Use this property to reference a ProductFile by its index.</value>
    ''' <remarks>Index values are zero-based.</remarks>
    ''' -----------------------------------------------------------------------------
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IProductFile Implements IProductFiles.Item
        Get
            ' An index outside the range gives Nothing and does not throw. With three items,
            ' indexes 0 to 2 return items, while 3 or -1 return Nothing, so callers must check for
            ' Nothing.
            If (nIndex >= 0) And (nIndex < (Items.Count)) Then
                Return CType(MyBase.Item(nIndex), IProductFile)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The filter is reset first so that criteria from an earlier fill do not carry over. The three
    ''' values match the three key columns of the schema (ProductId, FileTypeCode, FileSpec).
    ''' ProductId goes in as text, so 42 becomes "42", and the two strings are added exactly as
    ''' given.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Int64, ByVal FileTypeCode As String, ByVal FileSpec As String)
        Filter.Reset()
        Filter.Add("ProductId", CStr(ProductId))
        Filter.Add("FileTypeCode", FileTypeCode)
        Filter.Add("FileSpec", FileSpec)
        Fill()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Adds a ProductFile to the collection.
    ''' </summary>
    ''' <param name="Item">The ProductFile to add.</param>
    ''' <remarks>
    ''' The Add method adds the child object to the Items collection and 
    ''' establishes a parent reference to this object.   
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function Add(ByVal Item As IProductFile) As Integer Implements IProductFiles.Add
        ' The returned index is Count - 1, the last position. If the collection held two items
        ' before the call, Add returns 2.
        MyBase.Add(Item)
        Return Count - 1
    End Function

    Public Function AddNew() As IProductFile Implements IProductFiles.AddNew
        ' The cast throws InvalidCastException if the base AddNew returns an object that does not
        ' implement IProductFile.
        Return CType(MyBase.AddNew(), IProductFile)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag on the result itself
    ''' before returning it typed as IProductFile. The cast at the end throws InvalidCastException
    ''' if the object does not implement that interface.
    ''' </summary>
    Public Function CreateNew() As IProductFile Implements IProductFiles.CreateNew
        Dim newObj As IBusinessObject
        newObj = BaseCreateNew()
        newObj.IsNewObjectFlag = True
        Return CType(newObj, IProductFile)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Removes a ProductFile from the collection.
    ''' </summary>
    ''' <param name="Item">The ProductFile to remove.</param>
    ''' <remarks>
    ''' The Remove method marks the child object for deletion but does not
    ''' remove the object from the collection.
    ''' The object is removed from the database and 
    ''' the collection when the containing
    ''' object is saved.   
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Shadows Sub Remove(ByVal Item As IProductFile) Implements IProductFiles.Remove
        ' Shadows hides the base Remove only for callers typed as ProductFiles or IProductFiles.
        ' Code holding the base type calls the base Remove directly, and both paths end in the
        ' same base call.
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Help Methods "

    ''' <summary>
    ''' One Schema is built for the whole collection and is named after the list interface, so
    ''' _ListInterface must already be set by InitializeClass. If it were Nothing, reading FullName
    ''' would throw NullReferenceException.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim cSchema As ISchema
        cSchema = New Schema
        cSchema.Name = _ListInterface.FullName
        cSchema.ItemCaption = "Product File"
        cSchema.TableName = "PRODUCT_FILE"
        cSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' The same variable is reused, but every block creates a new PropertyInfo before filling
        ' it in, so no two schema entries share an object.
        Dim pi As PropertyInfo
        'Add the PropertyInfo for the ProductId property
        pi = New LongValuePropertyInfo
        With CType(pi, LongValuePropertyInfo)
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            ' ProductId, FileTypeCode (position 2) and FileSpec (position 3) make up a three-part
            ' key. These are the same three values the Fill overload filters on.
            .KeyPosition = 1
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .MinValue = 0
            ' The allowed range is 0 to 999999999999, twelve nines, which fits easily in Int64.
            ' ConcurrencyId and AbstractSubmissionFileId use the same bounds.
            .MaxValue = 999999999999
            .TypeRef = "NUMERIC_ID"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the Description property
        pi = New StringValuePropertyInfo
        With CType(pi, StringValuePropertyInfo)
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays a description of the product."
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "LONG_DESCRIPTION"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the ActiveFlag property
        pi = New BooleanValuePropertyInfo
        With CType(pi, BooleanValuePropertyInfo)
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            ' A new record's ActiveFlag defaults to True, the same default WebEnabledFlag uses
            ' further down.
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "YES_NO"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the AddedBy property
        pi = New StringValuePropertyInfo
        With CType(pi, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' AddedBy and ChangedBy are capitalized to upper case and limited to 20 characters.
            ' Only AddedBy is required.
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "USER_ID"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the AddedOn property
        pi = New DateValuePropertyInfo
        With CType(pi, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the ChangedBy property
        pi = New StringValuePropertyInfo
        With CType(pi, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "USER_ID"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the ChangedOn property
        pi = New DateValuePropertyInfo
        With CType(pi, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the ConcurrencyId property
        pi = New LongValuePropertyInfo
        With CType(pi, LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .MinValue = 0
            .MaxValue = 999999999999
            .TypeRef = "CONCURRENCY_ID"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the FileSpec property
        pi = New StringValuePropertyInfo
        With CType(pi, StringValuePropertyInfo)
            .Name = "FileSpec"
            .ColumnName = "FILE_SPEC"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "File Spec"
            .Description = "This value property displays the file specifications."
            .IsValueType = True
            .IsRequired = True
            ' FileSpec is part of the key and can be set when a record is inserted but not changed
            ' on update. FileTypeCode carries the same OnUpdate flag.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            ' At 8000 characters, FileSpec allows far more than the other strings here: UNCPath
            ' allows 200, DisplayName 40 and Description 255.
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the UNCPath property
        pi = New StringValuePropertyInfo
        With CType(pi, StringValuePropertyInfo)
            .Name = "UNCPath"
            .ColumnName = "UNC_PATH"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "UNC Path"
            .Description = "This value property displays UNC path."
            .IsValueType = True
            .MaxLength = 200
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "FILE_PATH"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the AbstractSubmissionFileId property
        pi = New LongValuePropertyInfo
        With CType(pi, LongValuePropertyInfo)
            .Name = "AbstractSubmissionFileId"
            .ColumnName = "ABS_SUBMISSION_FILE_ID"
            .Type = GetType(Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Abstract Submission FileId"
            .Description = "Abstract Submission FileId"
            .IsValueType = True
            ' This property is read-only on both insert and update, so the object only reads its
            ' column and never writes it.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .MinValue = 0
            .MaxValue = 999999999999
            .TypeRef = "NUMERIC_ID"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the SortOrder property
        pi = New IntegerValuePropertyInfo
        With CType(pi, IntegerValuePropertyInfo)
            .Name = "SortOrder"
            .ColumnName = "SORT_ORDER"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = ""
            .Description = "This value property displays a sort order of the product."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
            ' SortOrder is required and defaults to 1, which keeps new records valid without an
            ' explicit value. MaxValue caps it at 99999, and no MinValue is set.
            .DefaultValue = 1
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .MaxValue = 99999
            .TypeRef = "int"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the DisplayName property
        pi = New StringValuePropertyInfo
        With CType(pi, StringValuePropertyInfo)
            .Name = "DisplayName"
            .ColumnName = "DISPLAY_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Display Name"
            .Description = "This value property displays a web name of the product."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the WebEnabledFlag property
        pi = New BooleanValuePropertyInfo
        With CType(pi, BooleanValuePropertyInfo)
            .Name = "WebEnabledFlag"
            .ColumnName = "WEB_ENABLED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Web Enabled"
            .Description = "This value property determines if product is web enabled."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .TypeRef = "YES_NO"
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the FileTypeCode property
        pi = New CodePropertyInfo
        With CType(pi, CodePropertyInfo)
            .Name = "FileTypeCode"
            .ColumnName = "FILE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            ' FileTypeCode is typed as AppCode, not String, and is described by a
            ' CodePropertyInfo. The two CodeParameters added below narrow which codes it is looked
            ' up against.
            .Type = GetType(AppCode)
            .Caption = "File Type"
            .Description = "This code property displays the File Type code."
            .KeyPosition = 2
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CodeParameter("Type", "FILE_TYPE_CODE", False))
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the Product property
        pi = New ListPropertyInfo
        With CType(pi, ListPropertyInfo)
            .Name = "Product"
            .Type = GetType(IProduct)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Product"
            .Description = "This list property displays the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = Enumerations.AccessModifiers.Protected
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the IsFileUploadRequired property
        pi = New BooleanValuePropertyInfo
        With CType(pi, BooleanValuePropertyInfo)
            ' No ColumnName is set here, unlike the stored fields above, so IsFileUploadRequired
            ' has no column in PRODUCT_FILE.
            .Name = "IsFileUploadRequired"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Is File Upload Required"
            .Description = "This transient property determines if a file upload is required."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
        End With
        cSchema.Add(pi)

        'Add the PropertyInfo for the FilePath property
        pi = New StringValuePropertyInfo
        With CType(pi, StringValuePropertyInfo)
            ' FilePath also has no ColumnName, so, like IsFileUploadRequired, it is not mapped to
            ' a table column.
            .Name = "FilePath"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "File Path"
            .Description = "This transient property displays the file name with the full file path."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Protected
        End With
        cSchema.Add(pi)

        ' The schema is registered only after every property has been added, so it is never
        ' exposed half-built.
        Schemas.Add(cSchema)
    End Sub

    ''' <summary>
    ''' Returns the item type's property descriptors without creating an instance. It prefers a
    ''' public static PropertyDescriptors method on the concrete item type and otherwise falls back
    ''' to TypeDescriptor.GetProperties on that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim mi As System.Reflection.MethodInfo
        Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(IProductFile))
        ' FlattenHierarchy together with Static also finds public static methods declared on base
        ' classes of the item type. If several overloads share the name, GetMethod throws
        ' AmbiguousMatchException.
        mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        End If
        ' The method is static, so it is invoked with Nothing as the target, and with Nothing as
        ' arguments, which suits a parameterless method. A method that needs parameters would make
        ' Invoke throw TargetParameterCountException.
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

End Class
End Namespace
