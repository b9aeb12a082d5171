' Defines a bindable, serializable collection of advertising product default rows, each identified
' by organization, org unit and product type, on top of BusinessObjectCollection. InitializeClass
' names the collection and resolves the list and item types from their interfaces through App.
' InitializeSchema then describes the APP_ORG_UNIT_ADV_PROD_DEFAULTS table one property at a time
' and hands the result to Schemas. Callers load rows with the three-key Fill, which rebuilds the
' shared Filter before calling the base Fill. New items come from Add, AddNew or CreateNew. The
' shared PropertyDescriptors gives binding code the item properties without needing an instance.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Interfaces

Namespace ApplicationInfo
    ''' <summary>
    ''' Serializable lets the runtime formatters serialize instances, and ListBindable and Bindable
    ''' mark the collection as usable as a list data source for data binding.
    ''' </summary>
    <System.Serializable()> _
    <ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Application Organization Unit Advertising Prod Defaults objects")> _
    Public Class ApplicationOrganizationUnitAdvertisingProdDefaults
        Inherits BusinessObjectCollection
        Implements IApplicationOrganizationUnitAdvertisingProdDefaults

        ''' <summary>
        ''' Creates an empty collection with no organization scope; only the implicit base
        ''' constructor runs.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Scopes the collection to one organization and org unit by passing both IDs to the base
        ''' constructor; neither value is checked here.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Names the collection and attaches it to a parent business object; a name given here is
        ''' kept, because InitializeClass only fills in a default when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#Region "Collection Scope Methods"

        ''' <summary>
        ''' Deserialization constructor with the signature the serialization runtime calls to
        ''' rebuild an object from SerializationInfo; all restoring is left to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the names and types the base collection works with. InitializeSchema reads
        ''' _ListInterface.FullName, so it depends on the assignments made here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name that is already set, for example through the Name/ParentObject constructor,
            ' is kept; only an empty name is replaced by the class name.
            If Name.Length = 0 Then Name = "ApplicationOrganizationUnitAdvertisingProdDefaults"
            CALNENIXNamespace = NamespaceEnum.ApplicationInfo
            _ListInterface = GetType(IApplicationOrganizationUnitAdvertisingProdDefaults)
            ' The concrete list and item types come from App's lookup for each interface rather
            ' than from this class, so swapping the registered type changes what gets created.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IApplicationOrganizationUnitAdvertisingProdDefault)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer so callers get the typed item interface. An index out of range
        ''' returns Nothing instead of throwing: with three items, indexes 0 to 2 return items while
        ''' -1 or 3 return Nothing, so callers must check the result.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationOrganizationUnitAdvertisingProdDefault
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IApplicationOrganizationUnitAdvertisingProdDefault)

                Else
                    Return Nothing

                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows that match all three key values, which are the properties at key
        ''' positions 1, 2 and 3 in the schema below.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ProductTypeCode As String) Implements IApplicationOrganizationUnitAdvertisingProdDefaults.Fill
            ' Clears any earlier criteria on the shared Filter first, so the Fill call at the end
            ' sees only the values from this call.
            Filter.Reset()
            ' The filter uses schema property names such as OrganizationId, not column names such
            ' as ORG_ID.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("ProductTypeCode", ProductTypeCode)
            ' The parameterless base Fill performs the load using the Filter built above.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing item through the base list, which holds IBusinessObject, so the typed
        ''' item is cast before it is passed on.
        ''' </summary>
        Public Function Add(Item As IApplicationOrganizationUnitAdvertisingProdDefault) As Integer Implements IApplicationOrganizationUnitAdvertisingProdDefaults.Add
            MyBase.Add(CType(Item, IBusinessObject))
            ' Returns the last index. For example, adding to a collection of two items makes Count
            ' 3 and returns 2.
            Return Count - 1
        End Function

        Public Function AddNew() As IApplicationOrganizationUnitAdvertisingProdDefault Implements IApplicationOrganizationUnitAdvertisingProdDefaults.AddNew
            ' Casts Me to BindingList(Of IBusinessObject) so the BindingList AddNew runs; that
            ' call creates the item and adds it to the list, and its result is cast back to the
            ' typed interface.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IApplicationOrganizationUnitAdvertisingProdDefault)
        End Function

        ''' <summary>
        ''' Creates an item through the base factory and marks it as new. Nothing in this method
        ''' adds it to the list; use Add or AddNew for that.
        ''' </summary>
        Public Function CreateNew() As IApplicationOrganizationUnitAdvertisingProdDefault Implements IApplicationOrganizationUnitAdvertisingProdDefaults.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The new-object flag is set before the item is returned, so callers always receive it
            ' already marked as new.
            obj.IsNewObjectFlag = True
            Return CType(obj, IApplicationOrganizationUnitAdvertisingProdDefault)
        End Function

        ''' <summary>
        ''' Removes the item through the base list after casting it to IBusinessObject, the element
        ''' type the base list holds.
        ''' </summary>
        Public Sub Remove(Item As IApplicationOrganizationUnitAdvertisingProdDefault) Implements IApplicationOrganizationUnitAdvertisingProdDefaults.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds one schema for the table, with one property info per column. Each Name is the
        ''' property name that Fill filters on, and ColumnName is the table column it maps to. The
        ''' three KeyPosition values form the composite key. The schema is registered only at the
        ''' very end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema = New Schema()
            ' Uses the list interface's full name as the schema name, so _ListInterface must
            ' already be set by InitializeClass.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Application Organization Unit Advertising Prod Defaults"
            schema.TableName = "APP_ORG_UNIT_ADV_PROD_DEFAULTS"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

            ' First part of the key. It is required, holds up to 8 upper-case characters, and is
            ' read-only on update, so it can be set on a new row but not changed afterwards.
            Dim strOrganizationId As New StringValuePropertyInfo
            With strOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperOnly
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "ORG"

            End With
            schema.Add(strOrganizationId)

            ' Second part of the key, with the same length, capitalization, update and TypeRef
            ' rules as OrganizationId.
            Dim strOrganizationUnitId As New StringValuePropertyInfo
            With strOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperOnly
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "ORG"

            End With
            schema.Add(strOrganizationUnitId)

            ' Every Boolean flag in this schema uses TypeRef YES_NO, is not marked required, and
            ' defaults to False, with DefaultRenewableFlag as the only exception.
            Dim flagPrintAd As New BooleanValuePropertyInfo
            With flagPrintAd
                .Name = "PrintAdFlag"
                .ColumnName = "PRINT_AD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Print Ad"
                .Description = "This value property allows for the setting of the Print Ad flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagPrintAd)

            Dim flagWebAd As New BooleanValuePropertyInfo
            With flagWebAd
                .Name = "WebAdFlag"
                .ColumnName = "WEB_AD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Web Ad"
                .Description = "This value property allows for the setting of the Web Ad flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagWebAd)

            Dim flagDefaultRequiresContract As New BooleanValuePropertyInfo
            With flagDefaultRequiresContract
                .Name = "DefaultRequiresContractFlag"
                .ColumnName = "DEFAULT_REQUIRES_CONTRACT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Default Require Contract"
                .Description = "This value property allows for the setting of the Default Requires Contract flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultRequiresContract)

            Dim flagDefaultFulfillsFreq As New BooleanValuePropertyInfo
            With flagDefaultFulfillsFreq
                .Name = "DefaultFulfillsFreqFlag"
                .ColumnName = "DEFAULT_FULFILLS_FREQ_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Default Fulfill Frequency"
                .Description = "This value property allows for the setting of the Default Included in Percent Fee flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultFulfillsFreq)

            Dim flagDefaultInclInPercentFee As New BooleanValuePropertyInfo
            With flagDefaultInclInPercentFee
                .Name = "DefaultInclInPercentFeeFlag"
                .ColumnName = "DEFAULT_INCL_IN_PCT_FEE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Include in Percentage Surcharge Fee Calculation"
                .Description = "This value property allows for the setting of the Default Included in Percent Fee flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultInclInPercentFee)

            Dim flagDefaultEligForComm As New BooleanValuePropertyInfo
            With flagDefaultEligForComm
                .Name = "DefaultEligForCommissionFlag"
                .ColumnName = "DEFAULT_ELIG_FOR_COMM_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Eligible for Sales Commission"
                .Description = "This value property allows for the setting of the Default Eligible for Communication flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultEligForComm)

            Dim flagDefaultRenewable As New BooleanValuePropertyInfo
            With flagDefaultRenewable
                .Name = "DefaultRenewableFlag"
                .ColumnName = "DEFAULT_RENEWABLE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Renewable"
                .Description = "This value property allows for the setting of the Default Renewable flag."
                .IsValueType = True
                ' The only flag whose DefaultValue is True.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultRenewable)

            Dim flagDefaultInclInPgPlan As New BooleanValuePropertyInfo
            With flagDefaultInclInPgPlan
                .Name = "DefaultInclInPgPlanFlag"
                .ColumnName = "DEFAULT_INCL_IN_PG_PLAN_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Include in Page Plan"
                .Description = "This value property allows for the setting of the Default Included in Page Plan flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultInclInPgPlan)

            ' AddedBy and AddedOn are marked required, while ChangedBy and ChangedOn are not, so a
            ' row passes the required checks even when no modifier is recorded.
            Dim stringAddedBy As New StringValuePropertyInfo
            With stringAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                ' User IDs here allow up to 20 characters, upper-case only, and carry TypeRef
                ' USER_ID, the same as ChangedBy.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperOnly
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "USER_ID"
            End With
            schema.Add(stringAddedBy)

            ' The date columns use TypeRef datetime and set no range or default.
            Dim dateAddedOn As New DateValuePropertyInfo
            With dateAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "datetime"
            End With
            schema.Add(dateAddedOn)

            Dim stringChangedBy As New StringValuePropertyInfo
            With stringChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperOnly
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "USER_ID"
            End With
            schema.Add(stringChangedBy)

            Dim dateChangedOn As New DateValuePropertyInfo
            With dateChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "datetime"
            End With
            schema.Add(dateChangedOn)

            ' Required numeric value that defaults to 0 and is limited to the range 0 through
            ' 999999999999.
            Dim longConcurrencyId As New LongValuePropertyInfo
            With longConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(longConcurrencyId)

            ' The two flags added after the audit columns follow the same YES_NO, default-False
            ' pattern as the earlier flags.
            Dim flagIncludeInDisplayAdPageCount As New BooleanValuePropertyInfo
            With flagIncludeInDisplayAdPageCount
                .Name = "IncludeInDisplayAdPageCountFlag"
                .ColumnName = "INCLUDE_IN_DISPLAY_AD_PAGE_COUNT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Include In Display Ad Page Count"
                .Description = "This value property allows for the setting of the Include in Display Ad Page Count flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagIncludeInDisplayAdPageCount)

            Dim flagDefaultEligibleForAgencyCommission As New BooleanValuePropertyInfo
            With flagDefaultEligibleForAgencyCommission
                .Name = "DefaultEligibleForAgencyCommissionFlag"
                .ColumnName = "DEFAULT_ELIG_FOR_AGY_COMM_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Eligible For Agency Commission"
                .Description = "This value property allows for the setting of the Default Eligible For Agency Commission flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultEligibleForAgencyCommission)

            Dim flagDefaultUseAdvertisingRateCardPricingFlag As New BooleanValuePropertyInfo
            With flagDefaultUseAdvertisingRateCardPricingFlag
                .Name = "DefaultUseAdvertisingRateCardPricingFlag"
                .ColumnName = "DEFAULT_USE_ADV_RATE_CARD_PRICING_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty ' This is a value property
                .Caption = "Use Rate Card Schedule"
                .Description = "This value property let user to specify default value of UseAdvertisingRateCardPricingFlag on Advertising Product"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.READ_ONLY
                .TypeRef = "YES_NO"
            End With
            schema.Add(flagDefaultUseAdvertisingRateCardPricingFlag)


            ' The product type is a code property rather than a plain value: its type is AppCode.
            ' It is the third key part, required, and read-only on update like the other two key
            ' parts.
            Dim codeProductType As New CodePropertyInfo
            With codeProductType
                .Name = "ProductTypeCode"
                .ColumnName = "PRODUCT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty ' This is a code property
                .Type = GetType(AppCode)
                .Caption = "Product Type"
                .Description = "This code property displays the Product Type code."
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.READ_ONLY
                ' The two parameters pass along the code type PRODUCT_TYPE and the subsystem ADV
                ' together with this code property.
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
            End With
            schema.Add(codeProductType)
            ' Registers the finished schema. Every property must already be added to schema before
            ' this call, which is why it is the last step.
            Schemas.Add(schema)
        End Sub

#End Region

        ''' <summary>
        ''' Shared helper that gives the item type's property descriptors without any instance of
        ''' the collection or the item.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim method As System.Reflection.MethodInfo
            ' Resolves the concrete item type through the same App lookup that InitializeClass
            ' uses for _ItemType.
            Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnitAdvertisingProdDefault))
            ' Looks for a public static PropertyDescriptors on the item type; FlattenHierarchy
            ' also finds one declared on a base class of the item type.
            method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, this falls back to the standard
            ' TypeDescriptor properties of the type.
            If method Is Nothing Then
                Return TypeDescriptor.GetProperties(itemType)
            End If
            ' Passes Nothing as the target because the method is static, and Nothing as the
            ' arguments, so the method found must take no parameters; the result is cast to
            ' PropertyDescriptorCollection.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class
End Namespace
