' Holds a list of advertising ad type objects and describes the ADV_AD_TYPE table behind them.
' InitializeClass gives the list a default name and resolves the list and item types from their
' interfaces through App.GetAPITypeForInterface. InitializeSchema then builds one Schema from
' those settings: it maps each property to its column with rules and defaults, and links Products
' by AdTypeCode. The typed members wrap the base collection's Add, AddNew, Remove and Item with
' casts to IAdvertisingAdType, and Fill narrows loading to one code through the shared Filter.
' InitializeSchema reads _ListInterface, so it depends on InitializeClass having run first.
Namespace AdvertisingInfo

  <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Advertising Ad Type objects")> _
      Public Class AdvertisingAdTypes
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdTypes

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the list hangs off a parent object under a given name; a non-empty Name survives
    ''' InitializeClass, which only fills in an empty one.
    ''' </summary>
    Public Sub New(Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                     ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' Keeps any name already supplied by a constructor and replaces only an empty Name with the
      ' default.
      If (MyBase.Name.Length = 0) Then
        MyBase.Name = "AdvertisingAdTypes"
      End If
      MyBase.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
      MyBase._ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAdTypes)
      ' The list and item types are resolved from the interfaces at run time rather than fixed to
      ' these classes, so they follow whatever App maps to each interface.
      MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
      MyBase._ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAdType)
      MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)
    End Sub

    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType _
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdTypes.Item
      Get
        ' Indexes out of range, negative or at or past Count, return Nothing instead of throwing;
        ' with 3 items, index 3 gives Nothing.
        If (nIndex >= 0 And nIndex < Me.Items.Count) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingAdType)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Resets the filter so no earlier condition survives, then calls the parameterless Fill, which
    ''' runs with the single AdTypeCode condition.
    ''' </summary>
    Public Overridable Overloads Sub Fill(AdTypeCode As String)
      Filter.Reset()
      Filter.Add("AdTypeCode", AdTypeCode)
      Fill()
    End Sub
    Public Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType) As Integer _
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdTypes.Add
      MyBase.Add(Item)
      ' Returns Count - 1, the index of the last item, which is the new item's position when the
      ' base appends it; adding to a list of 4 returns 4.
      Return Me.Count - 1
    End Function

    Public Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType _
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdTypes.AddNew
      Return CType(MyBase.AddNew(), CALNENIX.API.AdvertisingInfo.IAdvertisingAdType)
    End Function

    ''' <summary>
    ''' Differs from AddNew in going through BaseCreateNew and setting IsNewObjectFlag on the result
    ''' itself; the final cast throws InvalidCastException if the created object does not implement
    ''' IAdvertisingAdType.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType _
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdTypes.CreateNew
      Dim oBusObj As CALNENIX.API.Core.IBusinessObject
      oBusObj = MyBase.BaseCreateNew
      oBusObj.IsNewObjectFlag = True
      Return CType(oBusObj, CALNENIX.API.AdvertisingInfo.IAdvertisingAdType)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType) _
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdTypes.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Each property info maps an API property name to an ADV_AD_TYPE column with its type, caption
    ''' and rules, and the finished schema is registered with the base only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oActiveFlag As Core.BooleanValuePropertyInfo
      Dim oAddedBy As Core.StringValuePropertyInfo
      Dim oAddedOn As Core.DateValuePropertyInfo
      Dim oAdTypeCode As Core.StringValuePropertyInfo
      Dim oChangedBy As Core.StringValuePropertyInfo
      Dim oChangedOn As Core.DateValuePropertyInfo
      Dim oConcurrencyId As Core.LongValuePropertyInfo
      Dim oDescription As Core.StringValuePropertyInfo
      Dim oEnableForAllProductsFlag As Core.BooleanValuePropertyInfo
      Dim oEnableForPrintProductFlag As Core.BooleanValuePropertyInfo
      Dim oEnableForWebProductFlag As Core.BooleanValuePropertyInfo
      Dim oIncludeInDisplayAdPageCountFlag As Core.BooleanValuePropertyInfo
      Dim oSchema As CALNENIX.API.Core.ISchema

      oSchema = New Core.Schema
      ' Named after the list interface set in InitializeClass; if _ListInterface were still
      ' Nothing here, FullName would throw a NullReferenceException.
      oSchema.Name = MyBase._ListInterface.FullName
      oSchema.ItemCaption = "Advertising Ad Type"
      oSchema.TableName = "ADV_AD_TYPE"
      oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
      oAdTypeCode = New Core.StringValuePropertyInfo
      Dim oProducts As Core.ListPropertyInfo
      With oAdTypeCode
        .Name = "AdTypeCode"
        .ColumnName = "AD_TYPE_CODE"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Ad Type"
        .Description = "This value property displays the advertisement type."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        ' KeyPosition 1 makes AdTypeCode the first key column, and together with
        ' IsReadOnly.OnUpdate the code is flagged as not changeable after the record is first
        ' saved.
        .KeyPosition = 1
        .MaxLength = 6
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        ' The pattern allows one to six letters, digits, underscores or slashes, which agrees with
        ' MaxLength 6; for example "DSP/1" passes, while "AB-1" fails on the hyphen. Uppercase
        ' capitalization is a separate rule, so the pattern itself accepts lowercase letters.
        .ValidationExpression = "^[a-zA-Z0-9_/]{1,6}$"
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(CType(oAdTypeCode, Core.IPropertyInfo))
      oDescription = New Core.StringValuePropertyInfo
      With oDescription
        .Name = "Description"
        .ColumnName = "DESCR"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Description"
        .Description = "This value property displays the advertisement description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(CType(oDescription, Core.IPropertyInfo))
      oEnableForPrintProductFlag = New Core.BooleanValuePropertyInfo
      With oEnableForPrintProductFlag
        .Name = "EnableForPrintProductFlag"
        .ColumnName = "ENABLE_FOR_PRINT_PRODUCT_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Enable for Print Product"
        .Description = "This value property allows for the setting of the Enable For Print Product flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(CType(oEnableForPrintProductFlag, Core.IPropertyInfo))
      oEnableForWebProductFlag = New Core.BooleanValuePropertyInfo
      With oEnableForWebProductFlag
        .Name = "EnableForWebProductFlag"
        .ColumnName = "ENABLE_FOR_WEB_PRODUCT_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Enable for Web Product"
        .Description = "This value property allows for the setting of the Enable For Web Product flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(CType(oEnableForWebProductFlag, Core.IPropertyInfo))
      oEnableForAllProductsFlag = New Core.BooleanValuePropertyInfo
      With oEnableForAllProductsFlag
        .Name = "EnableForAllProductsFlag"
        .ColumnName = "ENABLE_FOR_ALL_PRODUCTS_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Enable for All Products"
        .Description = "This value property allows for the setting of the Enable For All Products flag."
        .IsValueType = True
        ' The print and web flags default to False, while this flag and ActiveFlag default to
        ' True, so a fresh ad type starts active and enabled for all products.
        .DefaultValue = True
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(CType(oEnableForAllProductsFlag, Core.IPropertyInfo))
      oActiveFlag = New Core.BooleanValuePropertyInfo
      With oActiveFlag
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Active"
        .Description = "This value property allows for the setting of the Active flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(CType(oActiveFlag, Core.IPropertyInfo))
      oAddedBy = New Core.StringValuePropertyInfo
      With oAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy and AddedOn are required while ChangedBy and ChangedOn are not, so a record
        ' never modified may leave the change fields empty.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(CType(oAddedBy, Core.IPropertyInfo))
      oAddedOn = New Core.DateValuePropertyInfo
      With oAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "datetime"
      End With
      oSchema.Add(CType(oAddedOn, Core.IPropertyInfo))
      oChangedBy = New Core.StringValuePropertyInfo
      With oChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(CType(oChangedBy, Core.IPropertyInfo))
      oChangedOn = New Core.DateValuePropertyInfo
      With oChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "datetime"
      End With
      oSchema.Add(CType(oChangedOn, Core.IPropertyInfo))
      oConcurrencyId = New Core.LongValuePropertyInfo
      With oConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        ' The twelve-digit bounds lie well inside the Int64 range of the Long property, and the
        ' default of 0 sits within them.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(CType(oConcurrencyId, Core.IPropertyInfo))
      oIncludeInDisplayAdPageCountFlag = New Core.BooleanValuePropertyInfo
      With oIncludeInDisplayAdPageCountFlag
        .Name = "IncludeInDisplayAdPageCountFlag"
        .ColumnName = "INCLUDE_IN_DISPLAY_AD_PAGE_COUNT_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Include In Display Ad Page Count"
        .Description = "This value property allows for the setting of the Include In Display Ad Page Count flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(CType(oIncludeInDisplayAdPageCountFlag, Core.IPropertyInfo))
      oProducts = New Core.ListPropertyInfo
      With oProducts
        .Name = "Products"
        .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
        ' No ColumnName is set, since Products stands for a related list of products rather than a
        ' column of this table.
        .PropertyType = Enumerations.PropertyTypeEnum.ListPlaceHolder
        .Caption = ""
        .Description = "This list property displays the different advertising products."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Pairs this type's AdTypeCode with AdTypeCode on each product and marks it for
        ' foreign-key propagation; with OneToMany, one ad type relates to any number of products.
        .Relationship.Add(New Core.RelationshipPair("AdTypeCode", "AdTypeCode", True, Enumerations.ValuePropogationFlags.ForeignKey))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
      End With
      oSchema.Add(CType(oProducts, Core.IPropertyInfo))

      ' Runs only after all twelve value properties and the Products list have been added to
      ' oSchema.
      MyBase.Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Describes the item type's properties rather than the list's: it resolves the class mapped to
    ''' IAdvertisingAdType and uses that class's own shared PropertyDescriptors when one exists.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

      Dim objType As System.Type
      Dim methodInfo As System.Reflection.MethodInfo

      objType = App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAdType))
      ' Adding FlattenHierarchy to Static lets a public shared PropertyDescriptors declared on a
      ' base class of the item type be found as well.
      methodInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If (methodInfo Is Nothing) Then
        ' Falls back to plain TypeDescriptor properties when the item class has no such method, so
        ' the Bindable filter and fixed ordering such a method may apply are not used.
        Return ComponentModel.TypeDescriptor.GetProperties(objType)
      Else
        ' Invoked with no target and no arguments, which works only for a parameterless shared
        ' method; the result is then cast back to a PropertyDescriptorCollection.
        Return CType(methodInfo.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace
