' Defines the typed collection of product image records and the schema that maps them to the
' PRODUCT_IMAGE table. InitializeClass resolves the concrete list and item types from their
' interfaces through [Global].App. InitializeSchema describes each property's column, key
' position, limits and relationships, then registers the schema with the collection. The typed
' members mostly delegate to the base collection and cast results to IProductImage, while Fill
' narrows loading to one product and resource by rebuilding the filter. The shared
' PropertyDescriptors defers to the resolved item type for binding metadata.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo
#Region "Product Image List Object"
<Serializable()> _
<System.ComponentModel.Description("A collection of Product Image objects")> _
<ComponentModel.ListBindable(True)> _
<ComponentModel.Bindable(True)> _
Public Class ProductImages
Inherits BusinessObjectCollection
Implements CALNENIX.API.ProductInfo.IProductImages


#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Methods "
    Protected Overrides Sub InitializeClass()
        ' Sets a default name only when the name is empty, so a name set earlier is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "ProductImages"
        End If

        MyBase.CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
        _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductImages)
        ' The concrete list and item types are looked up from the interfaces rather than fixed, so
        ' the application can map them to other classes. The casts elsewhere in this class assume
        ' the resolved item type implements IProductImage.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductImage)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductImage Implements IProductImages.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0 to
            ' 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductImage)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal ResourceId As Long)
        ' Clears any earlier criteria first, so repeated calls do not stack filters. For example,
        ' Fill(42, 7) leaves exactly ProductId "42" and ResourceId "7" in place before the
        ' parameterless Fill loads.
        Filter.Reset()
        Filter.Add("ProductId", CStr(ProductId))
        Filter.Add("ResourceId", CStr(ResourceId))
        Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IProductImage) As Integer Implements IProductImages.Add
        MyBase.Add(Item)
        ' Reports Count - 1 after the base add, which is the index of the last item. With two
        ' items before the call, it returns 2 when the base appends.
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As IProductImage Implements IProductImages.AddNew
        ' Shadows rather than overrides the base AddNew, so the typed version applies only when
        ' the call is made through this class or the interface. CType throws InvalidCastException
        ' if the created object is not an IProductImage.
        Return CType(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductImage)
    End Function

    Public Function CreateNew() As IProductImage Implements IProductImages.CreateNew
        ' Takes the object from BaseCreateNew and sets IsNewObjectFlag on it before returning it
        ' typed as IProductImage.
        Dim oBaseObj As IBusinessObject = MyBase.BaseCreateNew()
        oBaseObj.IsNewObjectFlag = True
        Return CType(oBaseObj, CALNENIX.API.ProductInfo.IProductImage)
    End Function


    Public Overloads Sub Remove(ByVal Item As IProductImage) Implements IProductImages.Remove
        MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' Builds one schema describing each product image property and registers it through
    ''' Schemas.Add at the end. Property infos enter the schema in the order of these oSchema.Add
    ''' calls.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema, oDateValPropInfo As DateValuePropertyInfo
        Dim oCodePropInfo As CodePropertyInfo, oStringValPropInfo As StringValuePropertyInfo
        Dim oLongValPropInfo As LongValuePropertyInfo, oIntValPropInfo As IntegerValuePropertyInfo, oListPropInfo As ListPropertyInfo

        oSchema = New Schema
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Product Image"
        oSchema.TableName = "PRODUCT_IMAGE"
        ' CType("False", Boolean) converts the string to False, so the primary search group is not
        ' used.
        oSchema.UsePrimarySearchGroup = CType("False", Boolean)
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        '**** Begin Property Infos ***

        '**** PropertyInfo starts: ProductId ****
        oLongValPropInfo = New LongValuePropertyInfo
        ' ProductId and ResourceId take key positions 1 and 2, forming a two-part key. Both are
        ' required, read-only on update, and limited to 0 through 999999999999.
        With oLongValPropInfo
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"

        End With
        oSchema.Add(oLongValPropInfo)
        '**** PropertyInfo ends: ProductId ****

        '**** PropertyInfo starts: ResourceId ****
        oLongValPropInfo = New LongValuePropertyInfo
        With oLongValPropInfo
            .Name = "ResourceId"
            .ColumnName = "RESOURCE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Resource Id"
            .Description = "Resource Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"

        End With
        oSchema.Add(oLongValPropInfo)
        '**** PropertyInfo ends: ResourceId ****

        '**** PropertyInfo starts: AddedBy ****
        oStringValPropInfo = New StringValuePropertyInfo
        ' AddedBy and ChangedBy share the same rules: at most 20 characters, capitalized all
        ' upper, and typed as USER_ID. Only AddedBy is required.
        With oStringValPropInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllUpper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"

        End With
        oSchema.Add(oStringValPropInfo)
        '**** PropertyInfo ends: AddedBy ****

        '**** PropertyInfo starts: AddedOn ****
        oDateValPropInfo = New DateValuePropertyInfo
        With oDateValPropInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated once, when this schema is built. The default is
            ' therefore that day's date at midnight, not the date each record is added.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"

        End With
        oSchema.Add(oDateValPropInfo)
        '**** PropertyInfo ends: AddedOn ****

        '**** PropertyInfo starts: ChangedBy ****
        oStringValPropInfo = New StringValuePropertyInfo
        With oStringValPropInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllUpper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"

        End With
        oSchema.Add(oStringValPropInfo)
        '**** PropertyInfo ends: ChangedBy ****

        '**** PropertyInfo starts: ChangedOn ****
        oDateValPropInfo = New DateValuePropertyInfo
        With oDateValPropInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"

        End With
        oSchema.Add(oDateValPropInfo)
        '**** PropertyInfo ends: ChangedOn ****

        '**** PropertyInfo starts: ConcurrencyId ****
        oLongValPropInfo = New LongValuePropertyInfo
        ' Unlike the ids, ConcurrencyId allows negatives, ranging from -999999999999 to
        ' 999999999999, and defaults to 0.
        With oLongValPropInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"

        End With
        oSchema.Add(oLongValPropInfo)
        '**** PropertyInfo ends: ConcurrencyId ****

        '**** PropertyInfo starts: DisplayOrder ****
        oIntValPropInfo = New IntegerValuePropertyInfo
        ' DisplayOrder is an Integer limited to 0 through 999, with a default of 0.
        With oIntValPropInfo
            .Name = "DisplayOrder"
            .ColumnName = "DISPLAY_ORDER"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Display Order"
            .Description = ""
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"

        End With
        oSchema.Add(oIntValPropInfo)
        '**** PropertyInfo ends: DisplayOrder ****

        '**** PropertyInfo starts: ProductImageTypeCode ****
        oCodePropInfo = New CodePropertyInfo
        ' The code's allowed values are selected by the two parameters, subsystem APP and type
        ' PRODUCT_IMAGE_TYPE.
        With oCodePropInfo
            .Name = "ProductImageTypeCode"
            .ColumnName = "PRODUCT_IMAGE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AppCode)
            .Caption = "Image Type"
            .Description = ""
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_IMAGE_TYPE", False))

        End With
        oSchema.Add(oCodePropInfo)
        '**** PropertyInfo ends: ProductImageTypeCode ****

        '**** PropertyInfo starts: ResourceInfo ****
        oListPropInfo = New ListPropertyInfo
        ' ResourceInfo has no column. It links to at most one application resource by matching
        ' this record's ResourceId to the resource's ResourceId, with AutoDelete set on the
        ' relationship and the type marked one-to-one.
        With oListPropInfo
            .Name = "ResourceInfo"
            .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationResource)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Resource"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationResources)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ResourceId", "ResourceId", True, ValuePropogationFlags.None))
            .Relationship.AutoDelete = True
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.ReadWrite

        End With
        oSchema.Add(oListPropInfo)
        '**** PropertyInfo ends: ResourceInfo ****

        '**** PropertyInfo starts: FileName ****
        oStringValPropInfo = New StringValuePropertyInfo
        ' Unlike the stored properties above, FileName and ToolTip set no ColumnName, so the
        ' schema maps neither to a table column.
        With oStringValPropInfo
            .Name = "FileName"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "File Name"
            .Description = "This tranient property returns product image file name."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite

        End With
        oSchema.Add(oStringValPropInfo)
        '**** PropertyInfo ends: FileName ****

        '**** PropertyInfo starts: ToolTip ****
        oStringValPropInfo = New StringValuePropertyInfo
        With oStringValPropInfo
            .Name = "ToolTip"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "ToolTip"
            .Description = "This tranient property returns product image tooltip."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite

        End With
        oSchema.Add(oStringValPropInfo)
        '**** PropertyInfo ends: ToolTip ****

        '**** End Property Infos ***

        Schemas.Add(oSchema)

    End Sub

#End Region

#Region " Shared "

    ''' <summary>
    ''' Looks up a public static PropertyDescriptors method on the resolved item type;
    ''' FlattenHierarchy lets it find one declared on a base class. It then invokes that method with
    ''' no target and no arguments, so the method found must take no parameters.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oBaseType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductImage))
        Dim oMethodInfo As System.Reflection.MethodInfo

        oMethodInfo = oBaseType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, it falls back to TypeDescriptor.GetProperties,
        ' which lists the type's properties without any bindable filter or custom order.
        If oMethodInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oBaseType)
        Else
            Return CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region
End Class
#End Region


End Namespace
