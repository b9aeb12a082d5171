' Holds MarketingMarketDetail items as a typed collection over BusinessObjectCollection and
' describes how they map to the MKT_MARKET_DETAIL table. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema builds one ISchema giving each property's column, type, limits and key; its
' property names are the ones the item class passes to Getter and Setter. The typed Item, Add,
' AddNew, CreateNew and Remove members cast between IMarketingMarketDetail and the base
' IBusinessObject. Fill by ID narrows the base filter to one key before loading.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Global
Imports System.ComponentModel
Imports CALNENIX.API.MarketingInfo

Namespace MarketingInfo
<Serializable()> _
<Bindable(True), ListBindable(True)> _
<Description("A collection of MarketingMarketDetail objects.")>
Public Class MarketingMarketDetails
    Inherits BusinessObjectCollection
    Implements IMarketingMarketDetails

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Name and ParentObject go to the base; InitializeClass keeps a non-empty Name and fills in a
    ''' default only when it is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Fills the list and item interface and type fields. Each concrete type is resolved from the
    ''' interface assigned on the line before it, so every interface must be set before its type.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name given to a constructor is kept; only an empty name is replaced with the default.
        If Name.Length = 0 Then
            Name = "MarketingMarketDetails"
        End If
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo
        _ListInterface = GetType(IMarketingMarketDetails)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IMarketingMarketDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows the base Item with a typed, bounds-checked version. For a list of 3 items, indexes 0
    ''' to 2 return items, while -1 or 3 return Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As IMarketingMarketDetail Implements IMarketingMarketDetails.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), IMarketingMarketDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the record whose key matches. Reset clears any earlier conditions so they do not
    ''' combine with the key, and the ID is added as a string, e.g. 42 becomes "42". The base's
    ''' parameterless Fill is then called with that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(MarketingMarketDetailId As Long) Implements IMarketingMarketDetails.Fill
        Filter.Reset()
        Filter.Add("MarketingMarketDetailId", CStr(MarketingMarketDetailId))
        Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IMarketingMarketDetail) As Integer Implements IMarketingMarketDetails.Add
        MyBase.Add(CType(Item, IBusinessObject))
        ' Count - 1 is the index of the last item after the base Add; with 4 items before the
        ' call, the result is 4.
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As IMarketingMarketDetail Implements IMarketingMarketDetails.AddNew
        Return DirectCast(MyBase.AddNew(), IMarketingMarketDetail)
    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag on it before returning.
    ''' AddNew, by contrast, returns whatever the base AddNew gives without touching that flag.
    ''' </summary>
    Public Shadows Function CreateNew() As IMarketingMarketDetail Implements IMarketingMarketDetails.CreateNew
        Dim item As IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return DirectCast(item, IMarketingMarketDetail)
    End Function

    Public Overloads Sub Remove(ByVal Item As IMarketingMarketDetail) Implements IMarketingMarketDetails.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the single schema for this list. Each PropertyInfo names a property, its column and
    ''' its limits, and the schema is registered with Schemas.Add only after every property has been
    ''' added to it.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objInfo As ISchema = New CALNENIX.API.Core.Schema
        ' The schema is named after the list interface's full name, so it depends on
        ' InitializeClass having set _ListInterface first.
        objInfo.Name = Me._ListInterface.FullName
        objInfo.ItemCaption = "Marketing Market Detail"
        objInfo.TableName = "MKT_MARKET_DETAIL"
        objInfo.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        Dim objMarketingMarketDetailId As New LongValuePropertyInfo
        With objMarketingMarketDetailId
            .Name = "MarketingMarketDetailId"
            .ColumnName = "MKT_MARKET_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Marketing Detail ID"
            .Description = "This value property displays the marketing detail ID."
            .IsValueType = True
            ' The ID is auto-numbered and is the only property in this schema given a KeyPosition.
            .IsAutoNumbered = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            ' Allowed range is 0 to 999999999999 (twelve nines), well inside Long.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "NUMERIC_ID"
        End With
        objInfo.Add(objMarketingMarketDetailId)

        Dim objOrganizationId As New StringValuePropertyInfo
        With objOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Organization and unit IDs are required, limited to 8 characters and marked upper
            ' case; both use the ORG type reference.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "ORG"
        End With
        objInfo.Add(objOrganizationId)

        Dim objOrganizationUnitId As New StringValuePropertyInfo
        With objOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "ORG"
        End With
        objInfo.Add(objOrganizationUnitId)

        Dim objParentProduct As New StringValuePropertyInfo
        With objParentProduct
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Parent Product"
            .Description = "This value property displays the parent product."
            .IsValueType = True
            ' ParentProduct and ProductCode allow up to 24 characters and, unlike the organization
            ' fields, are not marked required.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "PRODUCT_CODE"
        End With
        objInfo.Add(objParentProduct)

        Dim objProductCode As New StringValuePropertyInfo
        With objProductCode
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Product Code"
            .Description = "This value property displays the product code."
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "PRODUCT_CODE"
        End With
        objInfo.Add(objProductCode)

        Dim objAddedBy As New StringValuePropertyInfo
        With objAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is the only audit field marked required; AddedOn, ChangedBy and ChangedOn
            ' are not.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "USER_ID"
        End With
        objInfo.Add(objAddedBy)

        Dim objAddedOn As New DateValuePropertyInfo
        With objAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "datetime"
        End With
        objInfo.Add(objAddedOn)

        Dim objChangedBy As New StringValuePropertyInfo
        With objChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "USER_ID"
        End With
        objInfo.Add(objChangedBy)

        Dim objChangedOn As New DateValuePropertyInfo
        With objChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "datetime"
        End With
        objInfo.Add(objChangedOn)

        Dim objConcurrencyId As New LongValuePropertyInfo
        With objConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            ' ConcurrencyId shares the key's 0 to 999999999999 range but is neither auto-numbered
            ' nor required.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "CONCURRENCY_ID"
        End With
        objInfo.Add(objConcurrencyId)

        Dim objMarketCode As New StringValuePropertyInfo
        With objMarketCode
            .Name = "MarketCode"
            .ColumnName = "MARKET_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Market Code"
            .Description = "This value property displays the market code."
            .IsValueType = True
            ' MarketCode is required, limited to 24 characters and marked upper case.
            .IsRequired = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Fixed
            .TypeRef = "varchar"
        End With
        objInfo.Add(objMarketCode)

        ' Subsystem is declared as a code property of type AppSubsystem rather than a plain value
        ' property. It carries one CodeParameter, Product_Flag with value Y.
        Dim objSubsystem As New CodePropertyInfo
        With objSubsystem
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppSubsystem)
            .Caption = "Subsystem"
            .Description = "Subsystem"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Fixed
            .Parameters.Add(New CodeParameter("Product_Flag", "Y", False))
        End With
        objInfo.Add(objSubsystem)

        ' ProductInfo has no column; it is a base-to-lookup relationship to at most one item of an
        ' IProducts collection (MinOccurs 0, MaxOccurs 1). It pairs ProductCode, Subsystem and
        ' ParentProduct with the same-named product properties, and none of the pairs propagates
        ' values.
        Dim objProductInfo As New ListPropertyInfo
        With objProductInfo
            .Name = "ProductInfo"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Product Information"
            .Description = "This list property displays information about the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductCode", "ProductCode", True, ValuePropogationFlags.DoNotPropogate))
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.DoNotPropogate))
            .Relationship.Add(New RelationshipPair("ParentProduct", "ParentProduct", True, ValuePropogationFlags.DoNotPropogate))
            .Relationship.RelationshipType = RelationshipTypeEnum.BaseToLookup
            .AccessModifier = AccessModifiers.Fixed
        End With
        objInfo.Add(objProductInfo)

        ' ProductDescription has no ColumnName. This matches the item class, which serves it from
        ' its Friend field instead of through Getter.
        Dim objProductDescription As New ObjectValuePropertyInfo
        With objProductDescription
            .Name = "ProductDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Product Code Description"
            .Description = "This transient property displays the product description."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Fixed
        End With
        objInfo.Add(objProductDescription)

        Schemas.Add(objInfo)
    End Sub

    ''' <summary>
    ''' Resolves the concrete item type for IMarketingMarketDetail at run time and returns that
    ''' type's own descriptor list when it declares one.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim dataType As Type
        Dim method As System.Reflection.MethodInfo

        dataType = App.GetAPITypeForInterface(GetType(IMarketingMarketDetail))

        ' FlattenHierarchy lets GetMethod also find a public shared PropertyDescriptors declared
        ' on a base class of the resolved type.
        method = dataType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' Without such a method, falls back to TypeDescriptor's default properties for the
            ' type, without the Bindable filter or fixed order that the item class applies.
            Return TypeDescriptor.GetProperties(dataType)
        Else
            ' Invokes with Nothing as the target and no arguments because the method found is
            ' shared and parameterless, then casts the result to PropertyDescriptorCollection.
            Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
