Namespace ApplicationInfo
  ''' <summary>
  ''' ListBindable and Bindable let designers and data-binding code treat the collection as a
  ''' bindable list.
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("A collection of Application Organization Unit Advertising Prod Defaults Base objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
  Public Class ApplicationOrganizationUnitAdvertisingProdDefaultsBases
    Inherits Core.BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBases

#Region "Constructors"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="ApplicationOrganizationUnitAdvertisingProdDefaultsBases"/> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Overloaded constructor that take some keys to load upon creation.
    ''' </summary>
    ''' <param name="OrgId">Org id.</param>
    ''' <param name="OrgUnitId">Org unit id.</param>
    ''' <remarks>Added the two constructors below so that we can read in app level settings from the app info table.  
    ''' These tables were created by the new tool in Enterprise vs. CALNENIX and thus needed to follow 
    ''' the new generated classes for enterprise so qa table names were changed when custom code was added.</remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' This load keys on org id and org unit id, which the base constructor receives.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Overloaded constructor that takes some objects to load upon creation (when nesting collections).
    ''' </summary>
    ''' <param name="Name">Collection name.</param>
    ''' <param name="ParentObject">Collection parent.</param>
    ''' <remarks>Added the two constructors below so that we can read in app level settings from the app info table.  
    ''' These tables were created by the new tool in Enterprise vs. CALNENIX and thus needed to follow 
    ''' the new generated classes for enterprise so qa table names were changed when custom code was added.</remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      ' The name and parent are handed to the base. The name then survives InitializeClass because
      ' it is no longer empty.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor.
    ''' </summary>
    ''' <param name="info">Serialization info.</param>
    ''' <param name="context">Streaming context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' The serialization data is passed on so the base class can restore its state.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' InitializeClass better be called from the constructor of every class so that it's values can be initialized.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      'Making sure that names are the same between C# and VB classes when renaming due to collection name changes...
      If Me.Name.Length = 0 Then Me.Name = "ApplicationOrganizationUnitAdvertisingProdDefaultsBases"
      CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
      _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBases)
      ' _ListInterface must be assigned before this lookup, and the same holds for _ItemInterface
      ' before the item lookup. Reordering these lines would resolve Nothing.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "Public Properties/Methods"

    ''' <summary>
    ''' Returns a reference to the collection's item as a IApplicationOrganizationUnitAdvertisingProdDefaultsBase.
    ''' </summary>
    ''' <param name="nIndex">The item number you are referencing zero-based.</param>
    ''' <value>Zero-based index of the element to return.</value>
    ''' <returns>IApplicationOrganizationUnitAdvertisingProdDefaultsBase at the specified index; null otherwise.</returns>
    ''' <remarks>Item is the default Property of the Collection.</remarks>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase Implements CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBases.Item
      Get
        ' An index out of range gives Nothing instead of throwing, so callers must check for
        ' Nothing. With 3 items, indexes 0 to 2 return items, while -1 and 3 return Nothing. Both
        ' checks are plain comparisons, so evaluating both with And is harmless.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase)
        Else
          Return Nothing
        End If
      End Get
    End Property


    ''' <summary>
    ''' This public overload method will load/reload the collection from the user.
    ''' </summary>
    ''' <remarks>This fill method will filter by Product Type code which is one of the keys
    ''' that includes org unit id and org id (both from app context). </remarks>
    Public Overridable Overloads Sub Fill(ByVal ProductTypeCode As String)
      ' Reset comes first so that criteria left from an earlier Fill are dropped. Only the product
      ' type code is then added as a filter before the reload.
      Filter.Reset()
      Filter.Add("ProductTypeCode", ProductTypeCode)
      ' The reload runs with just the filter built above. Per the remarks, the org and org unit
      ' key parts come from the app context, not from this filter.
      Fill()
    End Sub

    ''' <summary>
    ''' List interface to add a new item added at the end and returns its index.
    ''' </summary>
    ''' <param name="Item">Item to add</param>
    ''' <returns>Zero-based index of the newly added item</returns>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase) As Integer
      MyBase.Add(Item)
      ' This assumes the base Add appends at the end. With 4 items before the call, Count becomes
      ' 5 and 4 is returned.
      Return (Me.Count - 1)
    End Function


    ''' <summary>
    ''' Creates a new item in the BindingList and returns a reference to it.  The new item is added to the list and is not marked as IsNew and will be persisted one updated.
    ''' </summary>
    ''' <returns>IApplicationOrganizationUnitAdvertisingProdDefaultsBase</returns>
    Public Shadows Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase Implements CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBases.AddNew
      ' The item from the base AddNew is returned as it is. IsNewObjectFlag is not set here,
      ' unlike CreateNew.
      Return CType(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase)
    End Function

    ''' <summary>
    ''' This new interface will create a new item set to IsNew and add the new item to the list.
    ''' </summary>
    ''' <returns>IApplicationOrganizationUnitAdvertisingProdDefaultsBase</returns>
    Public Shadows Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase Implements CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBases.CreateNew
      ' Unlike AddNew, this path sets IsNewObjectFlag on the created object, which is how callers
      ' tell the two apart.
      Dim obj As Core.IBusinessObject = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return CType(obj, CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase)
    End Function

    ''' <summary>
    ''' This method will remove an existing business object from the list.
    ''' </summary>
    ''' <param name="Item">IApplicationOrganizationUnitAdvertisingProdDefaultsBase</param>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase)
      ' The base handles removal, and the typed parameter only narrows what callers can pass.
      MyBase.Remove(Item)     'Let the base class do the default functionality
    End Sub


#End Region

#Region " Custom Schema Definitions "
    ''' <summary>
    ''' InitializeSchema better be called from every collection's constructor otherwise DataAccess will Fail.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim schema As Core.ISchema = New Core.Schema
      ' The schema is named after _ListInterface, so InitializeClass must already have set it. If
      ' it is Nothing, FullName throws.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Application Organization Unit Advertising Prod Defaults Base"
      schema.TableName = "App_Org_Unit_Adv_Prod_Defaults_Base"
      schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
      
      'Table: APP_ORG_UNIT_ADV_PROD_DEFAULTS_BASE
      '-------------------------------------------------------------------------------
      'Column                          Datatype                           Nullable
      '-------------------------------------------------------------------------------
      ' PRODUCT_TYPE_CODE                VARCHAR2(24 CHAR) PRIMARY (0)       No
      ' ORG_UNIT_ID                     VARCHAR2(5) PRIMARY (1)             No
      ' ORG_ID                          VARCHAR2(4 CHAR) PRIMARY (2)        No
      ' DEFAULT_USE_ADV_RATE_CARD_PRICING_FLAG 	 NUMBER(1) 	               Yes
      ' PRINT_AD_FLAG                   NUMBER(1)                          Yes  
      ' WEB_AD_FLAG                     NUMBER(1)                          Yes  
      ' DEFAULT_REQUIRES_CONTRACT_FLAG  NUMBER(1)                          Yes  
      ' DEFAULT_FULFILLS_FREQ_FLAG      NUMBER(1)                          Yes  
      ' DEFAULT_INCL_IN_PCT_FEE_FLAG    NUMBER(1)                          Yes  
      ' DEFAULT_ELIG_FOR_COMM_FLAG      NUMBER(1)                          Yes  
      ' DEFAULT_RENEWABLE_FLAG          NUMBER(1)                          Yes  
      ' DEFAULT_INCL_IN_PG_PLAN_FLAG    NUMBER(1)                          Yes  
      ' ADDOPER                         VARCHAR(20)                        Yes  
      ' ADDDATE                         DATE                               Yes  
      ' MODOPER                         VARCHAR(20)                        Yes  
      ' MODDATE                         DATE                               Yes  
      ' CONCURRENCY_ID                  NUMBER(12,0)                       Yes  

      Dim theBooleanValPropertyInfo As Core.BooleanValuePropertyInfo


      'PRINT_AD_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "PrintAdFlag"
        .ColumnName = "PRINT_AD_FLAG"
        ' Each flag is stored as NUMBER(1) in the table but exposed as Boolean, with TypeRef
        ' YES_NO. The other flag properties below follow the same pattern.
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Print Ad Flag"
        .Description = "This value property allows for the setting of the Print Ad flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      ' Every property must be added to the schema before the schema is registered at the end.
      schema.Add(theBooleanValPropertyInfo)


      'WEB_AD_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "WebAdFlag"
        .ColumnName = "WEB_AD_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Web Ad Flag"
        .Description = "This value property allows for the setting of the Web Ad flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)

      'DEFAULT_REQUIRES_CONTRACT_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "DefaultRequiresContractFlag"
        .ColumnName = "DEFAULT_REQUIRES_CONTRACT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Default Requires Contract Flag"
        .Description = "This value property allows for the setting of the Default Requires Contract flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)

      'DEFAULT_FULFILLS_FREQ_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "DefaultFulfillsFreqFlag"
        .ColumnName = "DEFAULT_FULFILLS_FREQ_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Default Fulfills Freq Flag"
        .Description = "This value property allows for the setting of the Default Fulfills Freq flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)

      'DEFAULT_INCL_IN_PCT_FEE_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "DefaultInclInPercentFeeFlag"
        .ColumnName = "DEFAULT_INCL_IN_PCT_FEE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Default Incl In Percent Fee Flag"
        .Description = "This value property allows for the setting of the Default Incl In Percent Fee flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)

      'DEFAULT_ELIG_FOR_COMM_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "DefaultEligForCommissionFlag"
        .ColumnName = "DEFAULT_ELIG_FOR_COMM_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Default Elig For Commission Flag"
        .Description = "This value property allows for the setting of the Default Elig For Communication flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)

      'DEFAULT_RENEWABLE_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "DefaultRenewableFlag"
        .ColumnName = "DEFAULT_RENEWABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Default Renewable Flag"
        .Description = "This value property allows for the setting of the Default Renewable flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)

      'DEFAULT_INCL_IN_PG_PLAN_FLAG 	 NUMBER(1) 	Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "DefaultInclInPgPlanFlag"
        .ColumnName = "DEFAULT_INCL_IN_PG_PLAN_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Default Incl In Pg Plan Flag"
        .Description = "This value property allows for the setting of the Default Incl In Pg Plan flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)


      Dim theStringValPropertyInfo As Core.StringValuePropertyInfo
      Dim theDateValPropertyInfo As Core.DateValuePropertyInfo
      Dim theLongValPropertyInfo As Core.LongValuePropertyInfo

      'ADDOPER 	 VARCHAR2(20) 	Yes 	 
      theStringValPropertyInfo = New Core.StringValuePropertyInfo
      With theStringValPropertyInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        ' The limit of 20 matches the 20-character ADDOPER column. Values are uppercased, as they
        ' are for MODOPER.
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(theStringValPropertyInfo)

      'ADDDATE 	 DATE 	Yes 	 
      theDateValPropertyInfo = New Core.DateValuePropertyInfo
      With theDateValPropertyInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(theDateValPropertyInfo)

      'MODOPER 	 VARCHAR2(20) 	Yes 	 
      theStringValPropertyInfo = New Core.StringValuePropertyInfo
      With theStringValPropertyInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        ' ChangedBy is not required, so a record that was never modified can leave it empty.
        ' ChangedOn is treated the same way.
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(theStringValPropertyInfo)

      'MODDATE 	 DATE 	Yes 	 
      theDateValPropertyInfo = New Core.DateValuePropertyInfo
      With theDateValPropertyInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(theDateValPropertyInfo)

      'CONCURRENCY_ID 	 NUMBER(12,0) 	Yes 	 
      theLongValPropertyInfo = New Core.LongValuePropertyInfo
      With theLongValPropertyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' This is required at the object level even though the column comment marks it nullable.
        ' AddedBy and AddedOn are treated the same way.
        .IsRequired = True
        ' These bounds hold 12 digits, matching NUMBER(12,0). For example, 999999999999 is
        ' accepted, but 1000000000000 is out of range.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(theLongValPropertyInfo)


      'Override some defaults
      'PRODUCT_TYPE_CODE                VARCHAR2(24 CHAR) PRIMARY (0)       No
      theStringValPropertyInfo = New Core.StringValuePropertyInfo
      With theStringValPropertyInfo
        .Name = "ProductTypeCode"
        .ColumnName = "PRODUCT_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Product Type"
        .Description = "This value property displays the Product Type code."
        .IsValueType = True
        .IsRequired = True
        ' ProductTypeCode is the only property in this schema given a KeyPosition. The table
        ' comment above lists it as the first of three primary key columns.
        .KeyPosition = 1
        ' The limit of 24 matches the VARCHAR2(24 CHAR) column, and uppercasing keeps codes in one
        ' case for the filter used by Fill.
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      schema.Add(theStringValPropertyInfo)

      ' 	 DEFAULT_USE_ADV_RATE_CARD_PRICING_FLAG 	 NUMBER(1) 	            Yes 	 
      theBooleanValPropertyInfo = New Core.BooleanValuePropertyInfo
      With theBooleanValPropertyInfo
        .Name = "DefaultUseAdvertisingRateCardPricingFlag"
        .ColumnName = "DEFAULT_USE_ADV_RATE_CARD_PRICING_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        ' This caption is shorter than the property name and is the text shown for this column.
        .Caption = "Use Rate Card Price"
        .Description = "This value property allows for the setting of the Default Use Advertising Rate Card Pricing flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(theBooleanValPropertyInfo)

      ' The schema is registered only after every property has been added to it.
      Schemas.Add(schema)
    End Sub

#End Region

#Region "Static Methods"
    ''' <summary>
    ''' Gets a collection of component model property descriptors associated with the type. 
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection.</returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The descriptors come from the concrete type registered for the item interface, not from
      ' the interface itself.
      Dim service As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase))
      ' FlattenHierarchy picks up a public shared PropertyDescriptors method declared on a base
      ' class of the item type. The service type must not be Nothing, or GetMethod throws.
      Dim descriptorMethod As System.Reflection.MethodInfo = service.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public)
      If descriptorMethod Is Nothing Then
        ' When the item type defines no such method, this falls back to the standard
        ' component-model properties of the type.
        Return System.ComponentModel.TypeDescriptor.GetProperties(service)
      Else
        ' The method is shared and takes no arguments, so it is invoked with no target and no
        ' parameters.
        Return CType(descriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region


  End Class
End Namespace
