' Holds a list of ProductEducationCE items, and InitializeSchema describes how each item property
' maps to a column of the PRODUCT_EDUCATION_CE table, including the two-part key, the credit-type
' code lookup and the link to the related product. InitializeClass sets the name and resolves the
' list and item interfaces to concrete types. InitializeSchema then reads _ListInterface to name
' the schema, so it relies on that field already being set. Fill(ProductId, CECreditTypeCode)
' rebuilds the filter and hands loading to the base Fill, while the indexer, Add, AddNew,
' CreateNew and Remove wrap base members with typed casts. The shared PropertyDescriptors forwards
' to the item type's own static method when one exists.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations

Namespace ProductInfo
''' <summary>
''' A collection of ProductEducationCE objects.
''' </summary>
<Serializable(),
    Bindable(True),
    ListBindable(True),
    Description("A collection of ProductEducationCE objects.")>
Public Class ProductEducationCEs
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProductEducationCEs


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initialize a new collection.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' A name passed to a constructor is kept, and only an empty one gets the default. Name
        ' must not be Nothing here, because .Length would throw.
        If Me.Name.Length = 0 Then
            Me.Name = "ProductEducationCEs"
        End If

        ' The base class receives its namespace as an enum value converted from an integer.
        Me.CALNENIXNamespace = CType(21, NamespaceEnum)
        ' The interface must be assigned before the next line reads it to look up the concrete
        ' list type. The same order holds for the item interface and item type below.
        Me._ListInterface = GetType(CALNENIX.API.ProductInfo.IProductEducationCEs)
        Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductEducationCE)
        Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Public Properties  "

    Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IProductEducationCE Implements CALNENIX.API.ProductInfo.IProductEducationCEs.Item
        Get
            ' Out-of-range indexes return Nothing rather than throwing: with 3 items, indexes 0 to
            ' 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductEducationCE)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public Functions "


    ''' <summary>
    ''' Fill the collection using the specified filter input.
    ''' </summary>
    ''' <param name="ProductId">Product ID.</param>
    ''' <param name="CECreditTypeCode">CE Credit Type.</param>
    Public Overridable Overloads Sub Fill(ProductId As Long, CECreditTypeCode As String) Implements CALNENIX.API.ProductInfo.IProductEducationCEs.Fill
        ' Resetting first stops criteria from an earlier Fill from piling up. The two entries
        ' added next are exactly the two key properties, KeyPosition 1 and 2, in the schema below.
        Me.Filter.Reset()
        ' The filter takes strings, so the Long is converted (42 becomes "42"); the code value is
        ' passed unchanged.
        Me.Filter.Add("ProductId", CStr(ProductId))
        Me.Filter.Add("CECreditTypeCode", CECreditTypeCode)
        ' The parameterless base Fill performs the load using the filter just built.
        Fill()
    End Sub

    ''' <summary>
    ''' Add a ProductEducationCE item to the collection.
    ''' </summary>
    ''' <param name="Item">The ProductEducationCE item.</param>
    ''' <returns>The index of the added item.</returns>
    Public Function Add(Item As CALNENIX.API.ProductInfo.IProductEducationCE) As Integer Implements CALNENIX.API.ProductInfo.IProductEducationCEs.Add
        MyBase.Add(Item)
        ' Returns Count - 1 after the base Add, which is 0 when the collection was empty
        ' beforehand.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Add a new ProductEducationCE item to the collection.
    ''' </summary>
    ''' <returns>The ProductEducationCE item.</returns>
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductEducationCE Implements CALNENIX.API.ProductInfo.IProductEducationCEs.AddNew
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductEducationCE)
    End Function

    ''' <summary>
    ''' Create a new ProductEducationCE but do not add it to the collection.
    ''' </summary>
    ''' <returns>The ProductEducationCE item.</returns>
    Overloads Function CreateNew() As CALNENIX.API.ProductInfo.IProductEducationCE Implements CALNENIX.API.ProductInfo.IProductEducationCEs.CreateNew
        ' The item is built by the base class but never inserted into this collection. Setting
        ' IsNewObjectFlag marks it as a new object.
        Dim NewBO As API.Core.IBusinessObject = MyBase.BaseCreateNew
        NewBO.IsNewObjectFlag = True
        Return DirectCast(NewBO, CALNENIX.API.ProductInfo.IProductEducationCE)
    End Function

    ''' <summary>
    ''' Remove a ProductEducationCE item from the collection.
    ''' </summary>
    ''' <param name="Item">The ProductEducationCE item.</param>
    Public Shadows Sub Remove(Item As CALNENIX.API.ProductInfo.IProductEducationCE) Implements CALNENIX.API.ProductInfo.IProductEducationCEs.Remove
        ' Shadows hides the base Remove by name, so callers holding this type get the typed
        ' signature; the base class does the removal.
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "

    Protected Overrides Sub InitializeSchema()

        ' Builds the single schema for this collection, named after the list interface's full
        ' name. Each property info's Name must match the string ProductEducationCE passes to
        ' Getter and Setter.
        Dim newSchema As New CALNENIX.API.Core.Schema()
        newSchema.Name = Me._ListInterface.FullName
        newSchema.ItemCaption = "Product Education CE"
        newSchema.TableName = "PRODUCT_EDUCATION_CE"
        newSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        Dim piProductId As New CALNENIX.API.Core.LongValuePropertyInfo()
        With piProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            ' ProductId together with CECreditTypeCode, at KeyPosition 2 below, forms the record
            ' key.
            .KeyPosition = 1
            .MinValue = 0
            ' Twelve nines, so the accepted range is 0 to 999999999999; ConcurrencyId uses the
            ' same bounds.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        newSchema.Add(piProductId)


        Dim piCECredits As New CALNENIX.API.Core.DecimalValuePropertyInfo()
        With piCECredits
            .Name = "CECredits"
            .ColumnName = "CE_CREDITS"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "CE Credits"
            .Description = "This value property displays the CE credits."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            ' Allows eight integer digits and two decimals, and a new record starts at the default
            ' of 0.
            .MaxValue = 99999999.99D
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CE_CREDIT"
        End With
        newSchema.Add(piCECredits)

        Dim piAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
        With piAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' AddedBy and ChangedBy both allow up to 20 characters.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.None
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(piAddedBy)

        Dim piAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
        With piAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        newSchema.Add(piAddedOn)

        ' Unlike AddedBy and AddedOn, ChangedBy and ChangedOn are not marked IsRequired.
        Dim piChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
        With piChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.None
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(piChangedBy)

        Dim piChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
        With piChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        newSchema.Add(piChangedOn)

        Dim piConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo()
        With piConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        newSchema.Add(piConcurrencyId)

        Dim piCECreditTypeCode As New API.Core.CodePropertyInfo()
        With piCECreditTypeCode
            .Name = "CECreditTypeCode"
            .ColumnName = "CE_CREDIT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "CE Credit Type"
            .Description = "This code property displays the CE Credit Type code."
            .KeyPosition = 2
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            ' These two parameters choose the code list for this property: subsystem TRN and type
            ' CE_CREDIT_TYPE.
            .Parameters.Add(New Core.CodeParameter("Subsystem", "TRN", False))
            .Parameters.Add(New Core.CodeParameter("Type", "CE_CREDIT_TYPE", False))
        End With
        newSchema.Add(piCECreditTypeCode)

        ' Product has no ColumnName. It is a relationship to IProducts with at most one target
        ' (MinOccurs 0, MaxOccurs 1), matched on ProductId on both sides, with values flowing from
        ' parent to child.
        Dim piProduct As New API.Core.ListPropertyInfo()
        With piProduct
            .Name = "Product"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Product"
            .Description = "This list property displays the product information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New API.Core.RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        newSchema.Add(piProduct)


        ' Also has no ColumnName. Its description calls it transient, and its schema default is
        ' True.
        Dim piIsCreditTypeValid As New API.Core.BooleanValuePropertyInfo()
        With piIsCreditTypeValid
            .Name = "IsCreditTypeValid"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Is Credit Type Valid"
            .Description = "This transient property is true if the credit type is valid."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .DefaultValue = True
        End With
        newSchema.Add(piIsCreditTypeValid)

        ' The schema is registered only after all nine property infos have been added to it.
        Me.Schemas.Add(newSchema)


    End Sub

#End Region

#Region " PropertyDescriptors Method "

    ''' <summary>
    ''' Returns the PropertyDescriptorCollection of the item type of this collection.
    ''' </summary>
    Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim descriptorsMethod As System.Reflection.MethodInfo
        ' Resolves the concrete item type the same way InitializeClass does, so a substituted
        ' type's own descriptors are used.
        Dim itemType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductEducationCE))
        ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors inherited
        ' from a base type.
        descriptorsMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If descriptorsMethod Is Nothing Then
            ' Without such a method, the properties TypeDescriptor reports for the item type are
            ' returned, with no Bindable filter or name order applied here.
            Return TypeDescriptor.GetProperties(itemType)
        End If
        ' Invoked with no instance and no arguments because the method is shared. For
        ' ProductEducationCE, it yields the bindable descriptors sorted by that class's name list.
        Return CType(descriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region

End Class
End Namespace
