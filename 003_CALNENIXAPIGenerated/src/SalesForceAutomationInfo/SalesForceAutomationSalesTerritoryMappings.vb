' Holds a list of sales territory mapping records and describes how each record maps onto the
' SFA_SALES_TERRITORY_MAPPING table, while loading, storage and item creation stay in the
' BusinessObjectCollection base. InitializeClass names the collection and resolves the concrete
' list and item types from their interfaces. InitializeSchema then builds the column, code-lookup
' and child-relationship definitions and registers them in Schemas; it reads _ListInterface for
' the schema name, so it relies on InitializeClass having run first. Fill by id narrows the shared
' Filter and then calls the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members
' wrap base calls behind the mapping interface.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.SalesForceAutomationInfo

Namespace SalesForceAutomationInfo

  '''<summary>
  ''' A collection of Sales Force Automation Sales Territory Mapping objects
  '''</summary>
  <Serializable(), Description("A collection of Sales Force Automation Sales Territory Mapping objects"), ListBindable(True), Bindable(True)> Public Class SalesForceAutomationSalesTerritoryMappings
    Inherits BusinessObjectCollection
    Implements ISalesForceAutomationSalesTerritoryMappings

    '''<summary>
    ''' Public constructor.
    '''</summary>
    Public Sub New()

      ' All setup is left to the base. If the base leaves Name empty, InitializeClass later
      ' supplies the default collection name.
      MyBase.New()

    End Sub

    '''<summary>
    ''' Public constructor that scopes the collection by Organization Id and Organization Unit Id.
    '''</summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' The organization and unit ids are handed to the base unchanged and are not stored in this
      ' class, so any scoping by them happens in BusinessObjectCollection.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    '''<summary>
    ''' Public constructor.
    '''</summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

      ' A non-empty Name given here survives initialization, because InitializeClass replaces the
      ' name only when it is empty.
      MyBase.New(Name, ParentObject)

    End Sub

    '''<summary>
    ''' Deserialization constructor.
    '''</summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      ' The serialization formatter calls this signature when it restores a serialized collection.
      ' Restoring the state is left entirely to the base.
      MyBase.New(info, context)

    End Sub

    '''<summary>
    ''' Initialize the object.
    '''</summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced, so a caller-supplied name from the Name/ParentObject
      ' constructor is kept as given.
      If Me.Name.Length = 0 Then
        Me.Name = "SalesForceAutomationSalesTerritoryMappings"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.SalesForceAutomationInfo
      ' InitializeSchema reads this interface to name the schema, so this assignment must happen
      ' before the schema is built.
      _ListInterface = GetType(ISalesForceAutomationSalesTerritoryMappings)
      ' The concrete list class is looked up from its interface through App.GetAPITypeForInterface
      ' rather than named directly. The lookup therefore depends on _ListInterface, which is set
      ' on the line above.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ISalesForceAutomationSalesTerritoryMapping)
      ' The item type is resolved the same way as the list type. The shared PropertyDescriptors
      ' repeats this lookup on its own, because it has no instance fields to read.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    '''<summary>
    ''' .NET calls this to get an indexed item in the collection
    '''</summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ISalesForceAutomationSalesTerritoryMapping Implements ISalesForceAutomationSalesTerritoryMappings.Item
      Get
        ' An out-of-range index returns Nothing instead of raising an error. For example, with
        ' three items, indexes 0 to 2 return items, while -1 or 3 return Nothing. Callers must
        ' therefore check the result for Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return Me.Items(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property

    '''<summary> 
    ''' Fill the collection based on a specific Sales Territory Mapping Id.
    '''</summary>
    Public Overridable Overloads Sub Fill(ByVal SalesTerritoryMappingId As Long) Implements ISalesForceAutomationSalesTerritoryMappings.Fill

      ' Reset clears any criteria left from earlier fills, so the id becomes the only condition
      ' and does not combine with older filters.
      Filter.Reset()
      ' The filter key is the schema property name, not the column name
      ' SFA_SALES_TERRITORY_MAPPING_ID. Because SalesTerritoryMappingId is the only property with
      ' a key position in the schema, this fill targets a single mapping.
      Filter.Add("SalesTerritoryMappingId", SalesTerritoryMappingId)
      ' The parameterless base Fill performs the load using the Filter that was just prepared.
      Fill()

    End Sub

    '''<summary>
    ''' Add an object to the collection.
    ''' Returns the index position of the new object.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ISalesForceAutomationSalesTerritoryMapping) As Integer Implements ISalesForceAutomationSalesTerritoryMappings.Add

      ' The base collection stores the item. No check for duplicates is made here.
      MyBase.Add(Item)

      ' The returned index assumes that the base appended the item at the end. For example, adding
      ' to a collection of four items makes Count 5 and returns 4.
      Return Me.Count - 1

    End Function

    '''<summary>
    ''' Create a new object and add it to the collection
    ''' </summary>
    Public Overloads Function AddNew() As ISalesForceAutomationSalesTerritoryMapping Implements ISalesForceAutomationSalesTerritoryMappings.AddNew

      ' Creation and insertion both happen in the base. The result is handed back typed as the
      ' mapping interface.
      Return MyBase.AddNew

    End Function


    '''<summary>
    ''' Create a new object. Set defaults if any and return the object. 
    ''' </summary>
    '''  <remarks>
    ''' This will not add the object to the collection. 
    ''' </remarks>
    Public Overloads Function CreateNew() As ISalesForceAutomationSalesTerritoryMapping Implements ISalesForceAutomationSalesTerritoryMappings.CreateNew

      ' Unlike AddNew, the created item is not placed in this collection. A caller must pass it to
      ' Add to include it.
      Dim Item As IBusinessObject = Me.BaseCreateNew()

      ' The flag marks the item as not yet stored, so later persistence treats it as a new record.
      Item.IsNewObjectFlag = True
      Return Item

    End Function

    '''<summary>
    ''' Remove an object from the collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ISalesForceAutomationSalesTerritoryMapping) Implements ISalesForceAutomationSalesTerritoryMappings.Remove

      ' Removal is delegated to the base. The typed signature only restricts which objects callers
      ' can pass.
      MyBase.Remove(Item)

    End Sub

    '''<summary>
    ''' Collection-specific schema definitions
    '''</summary>
    Protected Overrides Sub InitializeSchema()

      ' Builds a new schema on each call and appends it to Schemas at the end.
      Dim CollectionSchema As ISchema = New Schema

      ' The schema is named after the list interface's full name, which requires _ListInterface
      ' from InitializeClass.
      CollectionSchema.Name = _ListInterface.FullName
      CollectionSchema.ItemCaption = "Sales Force Automation Sales Territory Mapping"
      ' The base persistence reads and writes through this table name, and DatabaseObjectType
      ' marks it as a table rather than another database object.
      CollectionSchema.TableName = "SFA_SALES_TERRITORY_MAPPING"
      CollectionSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      With CollectionSchema

        ' This is the record key: auto-numbered, required, and read-only on update, with values
        ' limited to 0 through 999999999999. It is the only property given a KeyPosition, and Fill
        ' by id filters on it.
        Dim SalesTerritoryMappingId As New LongValuePropertyInfo
        With SalesTerritoryMappingId
          .Name = "SalesTerritoryMappingId"
          .ColumnName = "SFA_SALES_TERRITORY_MAPPING_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Sales Territory Mapping Id"
          .Description = "Sales Territory Mapping Id"
          .IsValueType = True
          .IsAutoNumbered = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 1
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(SalesTerritoryMappingId)

        ' OrganizationId, OrganizationUnitId and SalesTerritory are each required and read-only on
        ' update. The relationships below reuse them as join fields, so each territory link stays
        ' fixed once the record is stored.
        Dim OrganizationId As New StringValuePropertyInfo
        With OrganizationId
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Organization Id"
          .Description = "Organization Id"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          ' The organization id allows up to 8 characters and uses the Upper capitalization rule.
          ' The organization unit id uses the same limits.
          .MaxLength = 8
          .Capitalization = CapitalizationRuleEnum.Upper
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ORG"
        End With
        .Add(OrganizationId)

        Dim OrganizationUnitId As New StringValuePropertyInfo
        With OrganizationUnitId
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Organization Unit Id"
          .Description = "Organization Unit Id"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .MaxLength = 8
          .Capitalization = CapitalizationRuleEnum.Upper
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ORG"
        End With
        .Add(OrganizationUnitId)

        ' The territory code allows 24 characters. Unlike the organization ids, it has no
        ' capitalization rule.
        Dim SalesTerritory As New StringValuePropertyInfo
        With SalesTerritory
          .Name = "SalesTerritory"
          .ColumnName = "SALES_TERRITORY"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Sales Territory"
          .Description = "Sales Territory"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .MaxLength = 24
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PRODUCT_CODE"
        End With
        .Add(SalesTerritory)

        ' The mapping status date is required. Its default comes from App.ServerDateTime with the
        ' time part dropped. The default is read when InitializeSchema runs, not each time a
        ' record is created.
        Dim MappingStatusDate As New DateValuePropertyInfo
        With MappingStatusDate
          .Name = "MappingStatusDate"
          .ColumnName = "MAPPING_STATUS_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Status Date"
          .Description = "Mapping Status Date"
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = App.ServerDateTime.Date
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        .Add(MappingStatusDate)

        ' Of the three mapping flags, only MapToAddressFlag defaults to True; the customer class
        ' and demographic flags default to False. None of the three is marked required.
        Dim MapToAddressFlag As New BooleanValuePropertyInfo
        With MapToAddressFlag
          .Name = "MapToAddressFlag"
          .ColumnName = "MAP_TO_ADDRESS_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Map To Address"
          .Description = "Map To Address Flag"
          .IsValueType = True
          .DefaultValue = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "YES_NO"
        End With
        .Add(MapToAddressFlag)

        Dim MapToCustomerClassFlag As New BooleanValuePropertyInfo
        With MapToCustomerClassFlag
          .Name = "MapToCustomerClassFlag"
          .ColumnName = "MAP_TO_CUSTOMER_CLASS_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Map To Customer Class"
          .Description = "Map To Customer Class Flag"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "YES_NO"
        End With
        .Add(MapToCustomerClassFlag)

        Dim MapToCustomerDemographicFlag As New BooleanValuePropertyInfo
        With MapToCustomerDemographicFlag
          .Name = "MapToCustomerDemographicFlag"
          .ColumnName = "MAP_TO_CUSTOMER_DEMOGRAPHIC_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Map To Customer Demographic"
          .Description = "Map To Customer Demographic Flag"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "YES_NO"
        End With
        .Add(MapToCustomerDemographicFlag)

        ' The continent and country codes allow up to 5 characters and use upper case. Neither is
        ' required.
        Dim ContinentCode As New StringValuePropertyInfo
        With ContinentCode
          .Name = "ContinentCode"
          .ColumnName = "CONTINENT_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Continent"
          .Description = "Continent Code"
          .IsValueType = True
          .MaxLength = 5
          .Capitalization = CapitalizationRuleEnum.Upper
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "COUNTRY_CODE"
        End With
        .Add(ContinentCode)

        Dim CountryCode As New StringValuePropertyInfo
        With CountryCode
          .Name = "CountryCode"
          .ColumnName = "COUNTRY_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Country"
          .Description = "Country Code"
          .IsValueType = True
          .MaxLength = 5
          .Capitalization = CapitalizationRuleEnum.Upper
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "COUNTRY_CODE"
        End With
        .Add(CountryCode)

        ' The state code allows 40 characters in upper case. It uses the STATE_CODE type reference
        ' rather than the country code's reference.
        Dim StateCode As New StringValuePropertyInfo
        With StateCode
          .Name = "StateCode"
          .ColumnName = "STATE_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "State"
          .Description = "State Code"
          .IsValueType = True
          .MaxLength = 40
          .Capitalization = CapitalizationRuleEnum.Upper
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "STATE_CODE"
        End With
        .Add(StateCode)

        ' MainCity, City and County each allow 40 characters and use the Pascal capitalization
        ' rule rather than upper case.
        Dim MainCity As New StringValuePropertyInfo
        With MainCity
          .Name = "MainCity"
          .ColumnName = "MAIN_CITY"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Main City"
          .Description = "Main City"
          .IsValueType = True
          .MaxLength = 40
          .Capitalization = CapitalizationRuleEnum.Pascal
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ADDRESS_CITY"
        End With
        .Add(MainCity)

        Dim City As New StringValuePropertyInfo
        With City
          .Name = "City"
          .ColumnName = "CITY"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "City"
          .Description = "City"
          .IsValueType = True
          .MaxLength = 40
          .Capitalization = CapitalizationRuleEnum.Pascal
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ADDRESS_CITY"
        End With
        .Add(City)

        Dim County As New StringValuePropertyInfo
        With County
          .Name = "County"
          .ColumnName = "COUNTY"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "County"
          .Description = "County"
          .IsValueType = True
          .MaxLength = 40
          .Capitalization = CapitalizationRuleEnum.Pascal
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ADDRESS_CITY"
        End With
        .Add(County)

        ' The five district fields share the same shape: 12-character plain varchar columns, not
        ' required, with no capitalization rule.
        Dim CongressionalDistrict As New StringValuePropertyInfo
        With CongressionalDistrict
          .Name = "CongressionalDistrict"
          .ColumnName = "CONGRESSIONAL_DISTRICT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Congressional District"
          .Description = "Congressional District"
          .IsValueType = True
          .MaxLength = 12
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "varchar"
        End With
        .Add(CongressionalDistrict)

        Dim SchoolDistrict As New StringValuePropertyInfo
        With SchoolDistrict
          .Name = "SchoolDistrict"
          .ColumnName = "SCHOOL_DISTRICT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "School District"
          .Description = "School District"
          .IsValueType = True
          .MaxLength = 12
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "varchar"
        End With
        .Add(SchoolDistrict)

        Dim CommissionDistrict As New StringValuePropertyInfo
        With CommissionDistrict
          .Name = "CommissionDistrict"
          .ColumnName = "COMMISSION_DISTRICT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Commission District"
          .Description = "Commission District"
          .IsValueType = True
          .MaxLength = 12
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "varchar"
        End With
        .Add(CommissionDistrict)

        Dim WardDistrict As New StringValuePropertyInfo
        With WardDistrict
          .Name = "WardDistrict"
          .ColumnName = "WARD_DISTRICT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Ward District"
          .Description = "Ward District"
          .IsValueType = True
          .MaxLength = 12
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "varchar"
        End With
        .Add(WardDistrict)

        Dim AssemblyDistrict As New StringValuePropertyInfo
        With AssemblyDistrict
          .Name = "AssemblyDistrict"
          .ColumnName = "ASSEMBLY_DISTRICT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Assembly District"
          .Description = "Assembly District"
          .IsValueType = True
          .MaxLength = 12
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "varchar"
        End With
        .Add(AssemblyDistrict)

        ' The postal code range is held as two 15-character strings. The schema limits only their
        ' length and applies no capitalization rule.
        Dim BeginPostalCode As New StringValuePropertyInfo
        With BeginPostalCode
          .Name = "BeginPostalCode"
          .ColumnName = "BEGIN_POSTAL_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Begin Postal Code"
          .Description = "Begin Postal Code"
          .IsValueType = True
          .MaxLength = 15
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "POSTAL_CODE"
        End With
        .Add(BeginPostalCode)

        Dim EndPostalCode As New StringValuePropertyInfo
        With EndPostalCode
          .Name = "EndPostalCode"
          .ColumnName = "END_POSTAL_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "End Postal Code"
          .Description = "End Postal Code"
          .IsValueType = True
          .MaxLength = 15
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "POSTAL_CODE"
        End With
        .Add(EndPostalCode)

        ' Comments is the longest text column here, at 255 characters.
        Dim Comments As New StringValuePropertyInfo
        With Comments
          .Name = "Comments"
          .ColumnName = "COMMENTS"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Comments"
          .Description = "Comments"
          .IsValueType = True
          .MaxLength = 255
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "COMMENTS_MEDIUM"
        End With
        .Add(Comments)

        ' AddedBy is required, allows 20 characters and uses upper case. Its counterpart ChangedBy
        ' has the same shape but is optional.
        Dim AddedBy As New StringValuePropertyInfo
        With AddedBy
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Added By"
          .Description = "Added By"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.Upper
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "USER_ID"
        End With
        .Add(AddedBy)

        Dim AddedOn As New DateValuePropertyInfo
        With AddedOn
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Added On"
          .Description = "Added On"
          .IsValueType = True
          .IsRequired = True
          ' The default comes from Date.Today on the local machine. This differs from
          ' MappingStatusDate, which defaults from App.ServerDateTime. The value is read once,
          ' when the schema is built.
          .DefaultValue = Date.Today.Date
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        .Add(AddedOn)

        Dim ChangedBy As New StringValuePropertyInfo
        With ChangedBy
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Changed By"
          .Description = "Changed By"
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.Upper
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "USER_ID"
        End With
        .Add(ChangedBy)

        ' ChangedOn has no default and is not required, so a record that was never modified can
        ' leave it empty.
        Dim ChangedOn As New DateValuePropertyInfo
        With ChangedOn
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Changed On"
          .Description = "Changed On"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        .Add(ChangedOn)

        ' The concurrency id is required and defaults to 0. Its range runs from -999999999999 to
        ' 999999999999, so unlike the record key it accepts negative values.
        Dim ConcurrencyId As New LongValuePropertyInfo
        With ConcurrencyId
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataElement
          .Caption = "Concurrency Id"
          .Description = "Concurrency Id"
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(ConcurrencyId)

        ' Code properties take their values from a code table selected by the Type and Subsystem
        ' parameters. MappingStatusCode is the only required code property in this schema.
        Dim MappingStatusCode As New CodePropertyInfo
        With MappingStatusCode
          .Name = "MappingStatusCode"
          .ColumnName = "MAPPING_STATUS_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppCode)
          .Caption = "Status"
          .Description = "Mapping Status Code"
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "MAPPING_STATUS"))
          .Parameters.Add(New CodeParameter("Subsystem", "SFA"))
        End With
        .Add(MappingStatusCode)

        ' Address level mapping codes come from the SFA subsystem, while the census codes below
        ' come from ADR.
        Dim AddressLevelMappingCode As New CodePropertyInfo
        With AddressLevelMappingCode
          .Name = "AddressLevelMappingCode"
          .ColumnName = "ADDRESS_LEVEL_MAPPING_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppCode)
          .Caption = "Address Level Mapping"
          .Description = "Address Level Mapping Code"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "ADDRESS_LEVEL_MAPPING"))
          .Parameters.Add(New CodeParameter("Subsystem", "SFA"))
        End With
        .Add(AddressLevelMappingCode)

        Dim CensusRegionCode As New CodePropertyInfo
        With CensusRegionCode
          .Name = "CensusRegionCode"
          .ColumnName = "CENSUS_REGION_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppCode)
          .Caption = "Census Region"
          .Description = "Census Region Code"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "CENSUS_REGION"))
          .Parameters.Add(New CodeParameter("Subsystem", "ADR"))
        End With
        .Add(CensusRegionCode)

        ' This is a subcode property of type AppSubcode. Its Code parameter names the
        ' CENSUS_REGION_CODE column, which links it to CensusRegionCode, so the available
        ' divisions follow the region that is set. The Type parameter repeats CENSUS_REGION.
        Dim CensusDivisionCode As New CodePropertyInfo
        With CensusDivisionCode
          .Name = "CensusDivisionCode"
          .ColumnName = "CENSUS_DIVISION_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppSubcode)
          .Caption = "Census Division"
          .Description = "Census Division Code"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "CENSUS_REGION"))
          .Parameters.Add(New CodeParameter("Code", "CENSUS_REGION_CODE", True))
          .Parameters.Add(New CodeParameter("Subsystem", "ADR"))
        End With
        .Add(CensusDivisionCode)

        ' Customer class and demographic codes come from the CUS subsystem.
        Dim CustomerClassCode As New CodePropertyInfo
        With CustomerClassCode
          .Name = "CustomerClassCode"
          .ColumnName = "CUSTOMER_CLASS_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppCode)
          .Caption = "Customer Class"
          .Description = "Customer Class Code"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS"))
          .Parameters.Add(New CodeParameter("Subsystem", "CUS"))
        End With
        .Add(CustomerClassCode)

        Dim CustomerDemographicCode As New CodePropertyInfo
        With CustomerDemographicCode
          .Name = "CustomerDemographicCode"
          .ColumnName = "CUS_DEMOGRAPHIC_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppCode)
          .Caption = "Customer Demographic"
          .Description = "Customer Demographic Code"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "DEMOGRAPHIC"))
          .Parameters.Add(New CodeParameter("Subsystem", "CUS"))
        End With
        .Add(CustomerDemographicCode)

        ' This works like CensusDivisionCode: the Code parameter names the CUS_DEMOGRAPHIC_CODE
        ' column, so the subcode follows the demographic code that is set.
        Dim CustomerDemographicSubcode As New CodePropertyInfo
        With CustomerDemographicSubcode
          .Name = "CustomerDemographicSubcode"
          .ColumnName = "CUS_DEMOGRAPHIC_SUBCODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppSubcode)
          .Caption = "Customer Demographic Subcode"
          .Description = "Customer Demographic Subcode"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "DEMOGRAPHIC"))
          .Parameters.Add(New CodeParameter("Code", "CUS_DEMOGRAPHIC_CODE", True))
          .Parameters.Add(New CodeParameter("Subsystem", "CUS"))
        End With
        .Add(CustomerDemographicSubcode)

        ' Links the mapping to its sales territory by matching all three fields: organization id,
        ' unit id and SalesTerritory. MaxOccurs is 1 and every pair uses
        ' ValuePropogationFlags.None, unlike the order and assignment links below, which use Get.
        Dim SalesTerritoryInfo As New ListPropertyInfo
        With SalesTerritoryInfo
          .Name = "SalesTerritoryInfo"
          .Type = GetType(ISalesForceAutomationSalesTerritory)
          .PropertyType = PropertyTypeEnum.Child
          .Caption = "SalesTerritoryInfo"
          .Description = ""
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(ISalesForceAutomationSalesTerritories)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("SalesTerritory", "SalesTerritory", True, ValuePropogationFlags.None))
          .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(SalesTerritoryInfo)

        ' Customer sales assignments are matched by organization, unit and this mapping's key. The
        ' key is paired with the target's SalesForceAutomationSalesTerritoryMappingId field.
        ' MaxOccurs is 0 here, while the other child links set it to 1.
        Dim CustomerSalesAssignments As New ListPropertyInfo
        With CustomerSalesAssignments
          .Name = "CustomerSalesAssignments"
          .Type = GetType(API.CustomerInfo.ICustomerSalesAssignments)
          .PropertyType = PropertyTypeEnum.Child
          .Caption = "Customer Sales Assignments"
          .Description = "Customer Sales Assignments"
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerSalesAssignments)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("SalesTerritoryMappingId", "SalesForceAutomationSalesTerritoryMappingId", True, ValuePropogationFlags.Get))
          .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(CustomerSalesAssignments)

        ' Orders are matched on BillSalesTerritory. The Type is the single-order interface, while
        ' TargetCollectionInterface is the plural collection interface.
        Dim OrderMasterBillSalesTerritory As New ListPropertyInfo
        With OrderMasterBillSalesTerritory
          .Name = "OrderMasterBillSalesTerritory"
          .Type = GetType(API.OrderInfo.IOrderMaster)
          .PropertyType = PropertyTypeEnum.Child
          .Caption = "Bill Sales Territory"
          .Description = "Order that references this Bill Sales Territory"
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMasters)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("SalesTerritory", "BillSalesTerritory", True, ValuePropogationFlags.Get))
          .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(OrderMasterBillSalesTerritory)

        ' This link uses the same organization and unit pairs as the bill link, but matches the
        ' territory against the order's ShipSalesTerritory field instead.
        Dim OrderMasterShipSalesTerritory As New ListPropertyInfo
        With OrderMasterShipSalesTerritory
          .Name = "OrderMasterShipSalesTerritory"
          .Type = GetType(API.OrderInfo.IOrderMaster)
          .PropertyType = PropertyTypeEnum.Child
          .Caption = "Ship Sales Territory"
          .Description = "Order that references this Ship Sales Territory"
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMasters)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("SalesTerritory", "ShipSalesTerritory", True, ValuePropogationFlags.Get))
          .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(OrderMasterShipSalesTerritory)

        ' Order details are matched on their own ShipSalesTerritory field. Their organization and
        ' unit pairs are the same as for the order links.
        Dim OrderDetailShipSalesTerritory As New ListPropertyInfo
        With OrderDetailShipSalesTerritory
          .Name = "OrderDetailShipSalesTerritory"
          .Type = GetType(API.OrderInfo.IOrderDetail)
          .PropertyType = PropertyTypeEnum.Child
          .Caption = "Ship Sales Territory"
          .Description = "Order detail object that references this Ship Sales Territory"
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Get))
          .Relationship.Add(New RelationshipPair("SalesTerritory", "ShipSalesTerritory", True, ValuePropogationFlags.Get))
          .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(OrderDetailShipSalesTerritory)

      End With

      ' Registers the finished schema with the collection. The schema is added only after all
      ' properties have been defined.
      Schemas.Add(CollectionSchema)

    End Sub

    '''<summary>
    ''' Return the collection of property descriptors for this object
    '''</summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Resolves the concrete item class through the same interface mapping that InitializeClass
      ' uses, so the descriptors describe the items rather than the collection.
      Dim Type As Type = App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesTerritoryMapping))
      ' FlattenHierarchy is needed because reflection does not return shared members declared on
      ' base classes without it. A static PropertyDescriptors inherited by the item type is
      ' therefore found as well, and Invoke with Nothing calls it without an instance.
      Dim [Method] As MethodInfo = Type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

      'attempt to call shared PropertyDescriptors on the deduced type
      If [Method] Is Nothing Then
        'method not implemented in subclass, return base set
        Return TypeDescriptor.GetProperties(Type)
      Else
        'method implemented in subclass, call it
        Return CType([Method].Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace
