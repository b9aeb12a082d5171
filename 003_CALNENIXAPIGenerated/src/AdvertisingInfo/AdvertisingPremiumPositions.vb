' A typed, data-bindable collection of advertising premium position business objects, built on the
' shared BusinessObjectCollection base. InitializeClass records the list and item interfaces and
' resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then
' describes how each item maps to the ADV_PREMIUM_POSITION table, column by column, plus a
' composite list of related advertising products. The members Item, Add, AddNew, CreateNew and
' Remove wrap base-class calls and cast to the item interface, and Fill narrows the shared Filter
' to one code before loading. InitializeSchema reads _ListInterface, so InitializeClass must have
' set it first.
Imports System.ComponentModel
'--------------------------------------------------------------------------------------------------
Namespace AdvertisingInfo
'--------------------------------------------------------------------------------------------------

<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Advertising Premium Position objects")> _
Public Class AdvertisingPremiumPositions
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions

    '----------------------------------------------------------------------------------------------
    '	Constructors
    '----------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit; both identifiers go
    ''' unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named member of a parent business object, with the name and
    ''' parent passed straight to the base.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the signature the .NET serialization runtime calls for
    ''' ISerializable types; all restoring of state is left to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    '----------------------------------------------------------------------------------------------
    '	InitializeClass
    '----------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()

        ' A name that is already set is kept; only an empty name is replaced with the default
        ' collection name.
        If Me.Name.Length = 0 Then Me.Name = "AdvertisingPremiumPositions"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
        _ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions)
        ' The concrete list type is looked up at run time from the interface through App, so it
        ' comes from whatever App maps to that interface rather than being fixed here.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition)
        ' The item type is resolved the same way, from the single-item interface.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    '----------------------------------------------------------------------------------------------
    '	InitializeSchema
    '----------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        'create a new schema definition for the model
        Dim sc As CALNENIX.API.Core.ISchema
        sc = New CALNENIX.API.Core.Schema()
        ' The schema is identified by the full name of the list interface, not by the table name.
        sc.Name = Me._ListInterface.FullName
        sc.ItemCaption = "Advertising Premium Position"
        sc.TableName = "ADV_PREMIUM_POSITION"
        sc.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' Primary identifier of a premium position, stored as a short uppercase varchar code.
        Dim premiumPositionCodeInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
        With premiumPositionCodeInfo
            .Name = "PremiumPositionCode"
            .ColumnName = "PREMIUM_POSITION_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Premium Position"
            .Description = "This value property displays the premium position code."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' KeyPosition 1 makes this the first key column, and it is the only property in this
            ' schema given a key position.
            .KeyPosition = 1
            .MaxLength = 6
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            ' Accepts 1 to 6 letters, digits, underscores or slashes, matching MaxLength 6:
            ' "AB/12" passes while "AB-12" fails on the hyphen. The pattern also accepts lowercase
            ' letters, even though Capitalization is set to Uppercase.
            .ValidationExpression = "^[a-zA-Z0-9_/]{1,6}$"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "varchar"
            .IsAvailableforAdvancedSearch = True
        End With
        sc.Add(premiumPositionCodeInfo)

        ' Required free-text description of at most 50 characters.
        Dim descriptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
        With descriptionInfo
            .Name = "Description"
            .ColumnName = "DESCR"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        sc.Add(descriptionInfo)

        ' Boolean flags here are typed as YES_NO in the database.
        Dim enableForPrintProductFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With enableForPrintProductFlagInfo
            .Name = "EnableForPrintProductFlag"
            .ColumnName = "ENABLE_FOR_PRINT_PRODUCT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Enable for Print Product"
            .Description = "This value property allows for the setting of the Enable For Print Product flag."
            .IsValueType = True
            ' Print and web flags default to False while the all-products flag defaults to True,
            ' so a new record starts enabled for all products without either specific flag set.
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "YES_NO"
        End With
        sc.Add(enableForPrintProductFlagInfo)

        Dim enableForWebProductFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With enableForWebProductFlagInfo
            .Name = "EnableForWebProductFlag"
            .ColumnName = "ENABLE_FOR_WEB_PRODUCT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Enable for Web Product"
            .Description = "This value property allows for the setting of the Enable For Web Product flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "YES_NO"
        End With
        sc.Add(enableForWebProductFlagInfo)

        Dim enableForAllProductsFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With enableForAllProductsFlagInfo
            .Name = "EnableForAllProductsFlag"
            .ColumnName = "ENABLE_FOR_ALL_PRODUCTS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Enable for All Products"
            .Description = "This value property allows for the setting of the Enable For All Products flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "YES_NO"
        End With
        sc.Add(enableForAllProductsFlagInfo)

        ' Records start active by default.
        Dim activeFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With activeFlagInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "YES_NO"
        End With
        sc.Add(activeFlagInfo)

        ' Maximum share of page space, stored as a PERCENTAGE decimal.
        Dim maxAvailablePagePercentInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo()
        With maxAvailablePagePercentInfo
            .Name = "MaxAvailablePagePercent"
            .ColumnName = "MAX_AVAILABLE_PAGE_PCT"
            .Type = GetType(Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Max Available Page"
            .Description = "This value property displays the maximum percentage of page space available."
            .IsValueType = True
            .IsRequired = True
            ' Defaults to 1 and is required.
            .DefaultValue = 1
            ' Bounds run from -999.999 to 999.999, so negative values are within range while a
            ' value such as 1000 is outside it.
            .MinValue = -999.999D
            .MaxValue = 999.999D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "PERCENTAGE"
        End With
        sc.Add(maxAvailablePagePercentInfo)

        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn further down are not,
        ' which fits a record that has never been modified.
        Dim addedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' User ids are stored uppercase and limited to 20 characters, the same as ChangedBy.
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "USER_ID"
        End With
        sc.Add(addedByInfo)

        Dim addedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo()
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "datetime"
        End With
        sc.Add(addedOnInfo)

        Dim changedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "USER_ID"
        End With
        sc.Add(changedByInfo)

        Dim changedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo()
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "datetime"
        End With
        sc.Add(changedOnInfo)

        ' Concurrency counter, required, defaulting to 0, with bounds of twelve nines either side
        ' of zero.
        Dim concurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo()
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
            .TypeRef = "CONCURRENCY_ID"
        End With
        sc.Add(concurrencyIdInfo)

        ' List property for related advertising products; it has no ColumnName because it is a
        ' relationship to another collection rather than a column of this table.
        Dim productsInfo As New CALNENIX.API.Core.ListPropertyInfo()
        With productsInfo
            .Name = "Products"
            .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays all the products."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Links this position's PremiumPositionCode to each product's AdPremiumPositionCode,
            ' and the propagation flag allows that incoming value to be overwritten after loading.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PremiumPositionCode", "AdPremiumPositionCode", True, CALNENIX.Enumerations.ValuePropogationFlags.AllowIncomingOverwriteAfterLoad))
            ' Composite relationship: the products belong to the position that owns them.
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.AccessOverride
        End With
        sc.Add(productsInfo)

        'add the schema to the schema repository
        MyBase.Schemas.Add(sc)

    End Sub

    '----------------------------------------------------------------------------------------------
    '	Item
    '----------------------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition Implements CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions.Item
        Get
            ' An out-of-range index returns Nothing rather than throwing: with three items,
            ' indexes 0 to 2 return items while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast throws InvalidCastException if the stored object does not implement
                ' the item interface.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition)
            Else
                Return Nothing
            End If
        End Get
    End Property

    '----------------------------------------------------------------------------------------------
    '	Fill
    '----------------------------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal PremiumPositionCode As String) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions.Fill
        ' Clears earlier criteria so that only the code filter applies, then loads through the
        ' parameterless Fill. Nothing here clears the filter afterwards, so it remains set on the
        ' collection.
        Filter.Reset()
        Filter.Add("PremiumPositionCode", PremiumPositionCode)
        Fill()
    End Sub

    '----------------------------------------------------------------------------------------------
    '	Add
    '----------------------------------------------------------------------------------------------
    Public Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions.Add
        ' The returned index is Count - 1, which is the new item's position when the base appends
        ' it at the end: adding to a two-item collection returns 2.
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    '----------------------------------------------------------------------------------------------
    '	AddNew
    '----------------------------------------------------------------------------------------------
    Public Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition Implements CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions.AddNew
        ' Casts whatever the base AddNew returns to the item interface; an object of another type
        ' would throw here.
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition)
    End Function

    '----------------------------------------------------------------------------------------------
    '	CreateNew
    '----------------------------------------------------------------------------------------------
    Public Overloads Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition Implements CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions.CreateNew
        Dim o As CALNENIX.API.Core.IBusinessObject
        ' Unlike Add, this method itself does not place the object into the collection; it only
        ' marks the object returned by BaseCreateNew as new before returning it.
        o = MyBase.BaseCreateNew()
        o.IsNewObjectFlag = True
        Return DirectCast(o, CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition)
    End Function

    '----------------------------------------------------------------------------------------------
    '	Remove
    '----------------------------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPositions.Remove
        MyBase.Remove(Item)
    End Sub


    '----------------------------------------------------------------------------------------------
    '	PropertyDescriptors
    '----------------------------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim type As System.Type
        Dim method As System.Reflection.MethodInfo

        ' Works on the item type, not this collection type, so binding sees the columns of a
        ' single premium position.
        type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition))
        ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
        ' the item type be found as well. GetMethod throws AmbiguousMatchException if more than
        ' one such overload exists.
        method = type.GetMethod("PropertyDescriptors", _
                        System.Reflection.BindingFlags.FlattenHierarchy Or _
                        System.Reflection.BindingFlags.Static Or _
                        System.Reflection.BindingFlags.Public)
        ' When the item type offers no such method, standard TypeDescriptor reflection over its
        ' properties is used instead.
        If method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(type)
        Else
            ' Invoked with no instance because the method is static, and with no arguments; the
            ' result is cast to the descriptor collection type.
            Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function


End Class

End Namespace
