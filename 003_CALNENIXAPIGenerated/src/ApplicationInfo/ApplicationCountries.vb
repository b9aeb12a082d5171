' Wraps a BusinessObjectCollection as a typed list of IApplicationCountry items backed by the
' APP_COUNTRY table. InitializeClass records the collection name, namespace, list interface and
' item interface, and gets their concrete types from App. InitializeSchema reads the list
' interface's full name and builds a schema: 28 properties in all, 19 value columns, 4 coded
' columns and 5 child lists linked to the parent by CountryCode. The typed members cast between
' IApplicationCountry and IBusinessObject and hand the work to the base collection.
' Fill(CountryCode) sets the shared Filter before loading, and the shared PropertyDescriptors gets
' binding metadata from the concrete item type.
Imports [Global]
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace ApplicationInfo
    ''' <summary>
    ''' Serializable goes with the SerializationInfo constructor below, which serialization uses to
    ''' rebuild the collection. ListBindable and Bindable mark the class as a list source for data
    ''' binding and designers.
    ''' </summary>
    <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of ApplicationCountry objects.")> _
    Public Class ApplicationCountries
        Inherits BusinessObjectCollection
        Implements IApplicationCountries

#Region " Class Initialization "
        ''' <summary>
        ''' Parameterless constructor for designers and reflection-based creation; all setup is left
        ''' to the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes OrgId and OrgUnitId unchanged to the base constructor; nothing is checked here.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Takes a name and a parent object. If the name that reaches Me.Name is not empty,
        ''' InitializeClass keeps it instead of replacing it with the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the signature that .NET serialization calls for
        ''' ISerializable types; restoring state is left entirely to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the type identity of the collection. The interfaces are stored before the concrete
        ''' types because each type is looked up from its interface, and InitializeSchema later
        ''' reads _ListInterface.FullName, so these fields must be set before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default is applied only to an empty name. A name of "Countries" stays
            ' "Countries", while an empty name becomes "ApplicationCountries".
            If Me.Name.Length = 0 Then Me.Name = "ApplicationCountries"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
            Me._ListInterface = GetType(IApplicationCountries)
            ' The concrete list and item types come from App.GetAPITypeForInterface, so _ListType
            ' and _ItemType are whatever it returns for IApplicationCountries and
            ' IApplicationCountry, not fixed classes named here.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IApplicationCountry)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub
#End Region
#Region " Public Members "
        ''' <summary>
        ''' Typed indexer over the base items. An index out of range returns Nothing instead of
        ''' throwing, so callers must check for Nothing. With 3 items, indexes 0 to 2 return
        ''' countries, while -1 and 3 return Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationCountry Implements CALNENIX.API.ApplicationInfo.IApplicationCountries.Item
            Get
                ' VB's And does not short-circuit, so both comparisons always run; neither has
                ' side effects, so the result is the same.
                If nIndex >= 0 And nIndex < MyBase.Items.Count Then
                    ' DirectCast does no conversion: a stored item that does not implement
                    ' IApplicationCountry raises InvalidCastException here.
                    Return DirectCast(MyBase.Item(nIndex), IApplicationCountry)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the collection for one country code. The steps run in order on the shared Filter:
        ''' it is reset first, so criteria from an earlier call are not combined with this one, then
        ''' the CountryCode criterion is added, and only then does the parameterless Fill run with
        ''' that filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CountryCode As String) Implements CALNENIX.API.ApplicationInfo.IApplicationCountries.Fill
            Filter.Reset()
            Filter.Add("CountryCode", CountryCode)
            Fill()
        End Sub

        ''' <summary>
        ''' Adds the item through the base as an IBusinessObject and reports Count - 1 as its
        ''' position. Starting from an empty list, Count becomes 1 after the add and the result is
        ''' 0.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IApplicationCountry) As Integer Implements IApplicationCountries.Add
            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return MyBase.Count - 1
        End Function

        ''' <summary>
        ''' Creation is left to the base AddNew. DirectCast throws if the base returns an object
        ''' that does not implement IApplicationCountry.
        ''' </summary>
        Public Overloads Function AddNew() As IApplicationCountry Implements IApplicationCountries.AddNew
            Return DirectCast(MyBase.AddNew, IApplicationCountry)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag to True before returning
        ''' it. Unlike Add and AddNew, it makes no call to the base Add or AddNew.
        ''' </summary>
        Public Overloads Function CreateNew() As IApplicationCountry Implements IApplicationCountries.CreateNew
            Dim bo As IBusinessObject = MyBase.BaseCreateNew
            bo.IsNewObjectFlag = True
            ' bo is declared as IBusinessObject, so returning it as IApplicationCountry depends on
            ' a runtime conversion. That conversion raises InvalidCastException if the created
            ' object does not implement the interface.
            Return bo
        End Function

        ''' <summary>
        ''' Casts the item to IBusinessObject and passes it to the base Remove; the base decides
        ''' what happens to an item that is not in the list.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IApplicationCountry) Implements IApplicationCountries.Remove
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region
#Region " Schema "
        ''' <summary>
        ''' Describes the APP_COUNTRY table to the framework. Each property info maps a property
        ''' name to a column, with its caption, type, length or range and default, and the finished
        ''' schema is added to Schemas. It reads _ListInterface, so if InitializeClass has not set
        ''' that field, FullName fails with a NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim sch As ISchema = New Schema
            sch.Name = Me._ListInterface.FullName
            sch.ItemCaption = "Application Country"
            sch.TableName = "APP_COUNTRY"
            sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' CountryCode is the key. KeyPosition 1 makes it the first key column, and it is the
            ' only property in this schema with a KeyPosition. It is required, limited to 5
            ' characters and declared uppercase, and it is read-only on update so an existing row
            ' keeps its key.
            Dim propCountryCode As New StringValuePropertyInfo
            With propCountryCode
                .Name = "CountryCode"
                .ColumnName = "COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Country"
                .Description = "This value property displays the country code."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 5
                ' Of all the properties in this schema, a capitalization rule is declared only for
                ' CountryCode, ContinentCode, AddedBy and ChangedBy.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "COUNTRY_CODE"
                ' Only CountryCode, CountryDescription and CurrencyCode are marked as available
                ' for advanced search.
                .IsAvailableforAdvancedSearch = True
            End With
            sch.Add(propCountryCode)
            ' The variable is called propCountryName, but the property it defines is
            ' CountryDescription on column COUNTRY_DESCR; the schema knows it only by the Name
            ' string set here.
            Dim propCountryName As New StringValuePropertyInfo
            With propCountryName
                .Name = "CountryDescription"
                .ColumnName = "COUNTRY_DESCR"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the country description."
                .IsValueType = True
                ' IsRequired is set only on CountryCode, CountryDescription and AddedBy; every
                ' other property leaves it unset.
                .IsRequired = True
                .MaxLength = 40
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            sch.Add(propCountryName)
            ' ActiveFlag is the only boolean property that declares a default of True;
            ' ValidateStateFlag, ValidatePostalCodeFlag and EuCountryFlag declare False. All four
            ' share the YES_NO TypeRef.
            Dim propActiveFlag As New BooleanValuePropertyInfo
            With propActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            sch.Add(propActiveFlag)
            Dim propValidateStateFlag As New BooleanValuePropertyInfo
            With propValidateStateFlag
                .Name = "ValidateStateFlag"
                .ColumnName = "VALIDATE_STATE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Validate States"
                .Description = "This value property allows for the setting of the Validate State flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            sch.Add(propValidateStateFlag)

            Dim propValidatePostalCodeFlag As New BooleanValuePropertyInfo
            With propValidatePostalCodeFlag
                .Name = "ValidatePostalCodeFlag"
                .ColumnName = "VALIDATE_POSTAL_CODE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Validate Postal Codes"
                .Description = "This value property allows for the setting of the Validate Postal Code flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            sch.Add(propValidatePostalCodeFlag)
            ' PhoneCountryCode and PhoneFormat are optional strings capped at 5 and 60 characters.
            ' Neither sets IsRequired or a capitalization rule.
            Dim propPhoneCountryCode As New StringValuePropertyInfo
            With propPhoneCountryCode
                .Name = "PhoneCountryCode"
                .ColumnName = "PHONE_COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Phone Country"
                .Description = "This value property displays the phone number's country code."
                .IsValueType = True
                .MaxLength = 5
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            sch.Add(propPhoneCountryCode)
            Dim propPhoneFormat As New StringValuePropertyInfo
            With propPhoneFormat
                .Name = "PhoneFormat"
                .ColumnName = "PHONE_FORMAT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Phone Format"
                .Description = "This value property displays the phone number's format."
                .IsValueType = True
                .MaxLength = 60
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            sch.Add(propPhoneFormat)
            Dim propEuCountryFlag As New BooleanValuePropertyInfo
            With propEuCountryFlag
                .Name = "EuCountryFlag"
                .ColumnName = "EU_COUNTRY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "EU Country"
                .Description = "This value property displays the European Union country flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            sch.Add(propEuCountryFlag)
            ' VATPrefix and CurrencyCode share a limit of 6 characters; CurrencyCode differs by
            ' using the CURRENCY TypeRef and being searchable.
            Dim propVatPrefix As New StringValuePropertyInfo
            With propVatPrefix
                .Name = "VATPrefix"
                .ColumnName = "VAT_PREFIX"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "VAT Prefix"
                .Description = "This value property displays the VAT prefix."
                .IsValueType = True
                .MaxLength = 6
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            sch.Add(propVatPrefix)
            Dim propCurrencyCode As New StringValuePropertyInfo
            With propCurrencyCode
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Currency"
                .Description = "This value property displays the currency code."
                .IsValueType = True
                .MaxLength = 6
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "CURRENCY"
                .IsAvailableforAdvancedSearch = True
            End With
            sch.Add(propCurrencyCode)

            ' Audit columns. AddedBy is required but ChangedBy is not; both are uppercase USER_ID
            ' values of up to 20 characters. The AddedOn and ChangedOn dates declare no range
            ' limits.
            Dim propAddedBy As New StringValuePropertyInfo
            With propAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "USER_ID"
            End With
            sch.Add(propAddedBy)
            Dim propAddedOn As New DateValuePropertyInfo
            With propAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "datetime"
            End With
            sch.Add(propAddedOn)
            Dim propChangedBy As New StringValuePropertyInfo
            With propChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "USER_ID"
            End With
            sch.Add(propChangedBy)
            Dim propChangedOn As New DateValuePropertyInfo
            With propChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "datetime"
            End With
            sch.Add(propChangedOn)
            ' ConcurrencyId is an Int64 because its maximum of 999,999,999,999 is far above the
            ' Int32 limit of 2,147,483,647; its minimum is 0.
            Dim propConcurrencyId As New LongValuePropertyInfo
            With propConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "CONCURRENCY_ID"
            End With
            sch.Add(propConcurrencyId)

            ' ContinentCode uses the same COUNTRY_CODE TypeRef and the same 5-character uppercase
            ' shape as CountryCode, but it is neither required nor a key.
            Dim propContinentCode As New StringValuePropertyInfo
            With propContinentCode
                .Name = "ContinentCode"
                .ColumnName = "CONTINENT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Continent"
                .Description = "This value property displays the continent code"
                .IsValueType = True
                .MaxLength = 5
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "COUNTRY_CODE"
            End With
            sch.Add(propContinentCode)

            Dim propContinentDescription As New StringValuePropertyInfo
            With propContinentDescription
                .Name = "ContinentDescription"
                .ColumnName = "CONTINENT_DESCR"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Continent Description"
                .Description = "This value property displays the continent description"
                .IsValueType = True
                .MaxLength = 40
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            sch.Add(propContinentDescription)

            ' ISO2CountryCode sets no MaxLength, IsRequired or capitalization rule, so here only
            ' its varchar TypeRef describes it.
            Dim propISO2CountryCode As New StringValuePropertyInfo
            With propISO2CountryCode
                .Name = "ISO2CountryCode"
                .ColumnName = "ISO2_COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "ISO2 Country Code"
                .Description = "ISO2 Country Code"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            sch.Add(propISO2CountryCode)

            ' DisplayOrder is an Integer declared to lie between 0 and 999, so values such as -1
            ' or 1000 fall outside the range.
            Dim propDisplayOrder As New IntegerValuePropertyInfo
            With propDisplayOrder
                .Name = "DisplayOrder"
                .ColumnName = "DISPLAY_ORDER"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Display Order"
                .Description = "This value property shows the order in which countries will be displayed."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .TypeRef = "SORT_ORDER"
            End With
            sch.Add(propDisplayOrder)

            ' Coded properties are typed as AppCode or AppLanguage instead of String. Each
            ' CodeParameter added to an AppCode property supplies a subsystem and a code type,
            ' here ADR and ADDRESS_INTERFACE.
            Dim propAddressInterface As New CodePropertyInfo
            With propAddressInterface
                .Name = "AddressInterface"
                .ColumnName = "ADDRESS_INTERFACE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Address Interface"
                .Description = "This code property displays the address interface."
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .Parameters.Add(New CodeParameter("Subsystem", "ADR", False))
                .Parameters.Add(New CodeParameter("Type", "ADDRESS_INTERFACE", False))
            End With
            sch.Add(propAddressInterface)

            ' PrimaryLanguage is typed as AppLanguage, and unlike the three AppCode properties it
            ' adds no CodeParameter.
            Dim propPrimaryLanguage As New CodePropertyInfo
            With propPrimaryLanguage
                .Name = "PrimaryLanguage"
                .ColumnName = "PRIMARY_LANGUAGE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppLanguage)
                .Caption = "Primary Language"
                .Description = "Primary Language"
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
            End With
            sch.Add(propPrimaryLanguage)

            Dim propAuditContinentCode As New CodePropertyInfo
            With propAuditContinentCode
                .Name = "AuditContinentCode"
                .ColumnName = "AUDIT_CONTINENT_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Audit Continent"
                .Description = "This property stores BPA Audit Continent Code"
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "SUB", False))
                .Parameters.Add(New CodeParameter("TYPE", "AUDIT_CONTINENT", False))
            End With
            sch.Add(propAuditContinentCode)

            Dim propWorldBankRegionCode As New CodePropertyInfo
            With propWorldBankRegionCode
                .Name = "WorldBankRegionCode"
                .ColumnName = "WORLD_BANK_REGION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "WorldRegionCode"
                .Description = "This property will decide the World Bank Region"
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "ORD", False))
                .Parameters.Add(New CodeParameter("TYPE", "WORLD_BANK_REG_PRICING", False))
            End With
            sch.Add(propWorldBankRegionCode)

            ' Child lists set no ColumnName and IsValueType is False, so they are not columns of
            ' APP_COUNTRY. States is a composition whose target is IApplicationStates, and its
            ' items are matched to the country through CountryCode.
            Dim propStates As New ListPropertyInfo
            With propStates
                .Name = "States"
                .Type = GetType(IApplicationStates)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "States"
                .Description = "This list property displays the states."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationStates)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The pair links the parent's CountryCode to the child's CountryCode, with
                ' ParentToChild propagation. For example, a country with code "US" passes "US" to
                ' the CountryCode of its states.
                .Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
            End With
            sch.Add(propStates)

            ' CustomerAddresses, ProductWarehouses, PhoneStructures and AddressStructures repeat
            ' the States pattern: the same CountryCode pair, ParentToChild propagation,
            ' Composition type and MinOccurs and MaxOccurs of 0. They differ only in the target
            ' interface, name and captions.
            Dim propCustomerAddresses As New ListPropertyInfo
            With propCustomerAddresses
                .Name = "CustomerAddresses"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddresses)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Customer Addresses"
                .Description = "This list property displays the customer addresses."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddresses)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
            End With
            sch.Add(propCustomerAddresses)

            Dim propProductWarehouses As New ListPropertyInfo
            With propProductWarehouses
                .Name = "ProductWarehouses"
                .Type = GetType(CALNENIX.API.ProductInfo.IProductWarehouses)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Product Warehouses"
                .Description = "This list property displays the product warehouses."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductWarehouses)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
            End With
            sch.Add(propProductWarehouses)

            Dim propPhoneStructures As New ListPropertyInfo
            With propPhoneStructures
                .Name = "PhoneStructures"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerPhoneStructures)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Phone Structures"
                .Description = "This list property displays the phone structures."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerPhoneStructures)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
            End With
            sch.Add(propPhoneStructures)

            Dim propAddressStructures As New ListPropertyInfo
            With propAddressStructures
                .Name = "AddressStructures"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Address Structures"
                .Description = "This list property displays the address structures."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Read_Write
            End With
            sch.Add(propAddressStructures)

            ' The schema is registered only after all 28 properties have been added to it.
            Me.Schemas.Add(sch)
        End Sub
#End Region
#Region " Property Descriptors "

        ''' <summary>
        ''' Shared, so it can be called without an instance, and it describes the item type, not the
        ''' collection. It asks App for the concrete IApplicationCountry type and prefers a public
        ''' static PropertyDescriptors method on it, including one inherited from a base class
        ''' through FlattenHierarchy. If there is none, it falls back to
        ''' TypeDescriptor.GetProperties on that type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim type As System.Type
            type = App.GetAPITypeForInterface(GetType(IApplicationCountry))
            Dim mi As System.Reflection.MethodInfo
            ' The lookup is by name only. If PropertyDescriptors is overloaded on the type,
            ' GetMethod throws AmbiguousMatchException, and if the method it finds takes
            ' parameters, Invoke fails because none are passed.
            mi = type.GetMethod("PropertyDescriptors", _
                 System.Reflection.BindingFlags.Static Or _
                 System.Reflection.BindingFlags.FlattenHierarchy Or _
                 System.Reflection.BindingFlags.Public)
            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(type)
            Else
                ' The target is Nothing because the method is static, and no arguments are passed.
                ' The result must be a PropertyDescriptorCollection, or DirectCast throws.
                Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region
    End Class
End Namespace
